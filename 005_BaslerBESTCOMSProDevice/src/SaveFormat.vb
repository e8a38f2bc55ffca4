''' <summary>
''' Two save formats: BESTCOMSPro and legacy.
''' </summary>
Friend Enum SaveFormat
    BESTCOMSPro
    Legacy
End Enum
