''' <summary>
''' Screen definition property kinds, explicitly numbered 1 through 5.
''' </summary>
Public Enum DXSceenDefPropertyTypeEnum
    GroupBox = 1
    Height = 2
    Width = 3
    IgnoreAutoFit = 4
    IgnoreFill = 5
End Enum
