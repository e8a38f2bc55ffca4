''' <summary>
''' SettingFiles is 0, and the rest follow as 1, 2 and 3.
''' </summary>
Public Enum MRU_KeyType
    [SettingFiles] = 0
    [LogicFiles]
    [PackageFiles]
    [MiscellaneousFiles]
End Enum
