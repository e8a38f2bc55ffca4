Public Enum ActivationKeyType As Byte
    None = 0
    SiteLicense

    PcLicense

    ''' <summary>
    ''' Purchase block 
    ''' </summary>
    ''' <remarks></remarks>
    PurchaseBlock

    ''' <summary>
    ''' Names the shell library (013) uses: a corporate key is a site license, a PC or workstation
    ''' key a PC license.
    ''' </summary>
    Corporate = SiteLicense
    PC = PcLicense
    Workstation = PcLicense
    ' ScreenLibrary (014) purchase dialogs: a key that buys a block.
    Purchase = PurchaseBlock
End Enum

''' <summary>
''' Byte storage keeps each level in one byte, counting up from None = 0.
''' </summary>
Public Enum ActivationSecurityLevels As Byte
    None = 0
    ViewOnly
    TuneConfiguration 'Tune
    ChangeConfiguration 'Change
    COE
    Admin
End Enum
