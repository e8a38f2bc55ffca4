Public Enum ActivationKeyType As Byte
    None = 0
    SiteLicense

    PcLicense

    ''' <summary>
    ''' Purchase block 
    ''' </summary>
    ''' <remarks></remarks>
    PurchaseBlock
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
