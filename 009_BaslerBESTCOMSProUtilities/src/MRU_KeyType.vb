''' <summary>
''' SettingFiles is 0, and the rest follow as 1, 2 and 3.
''' </summary>
Public Enum MRU_KeyType
    [SettingFiles] = 0
    [LogicFiles]
    [PackageFiles]
    [MiscellaneousFiles]
    ' MainLibrary (002): IApplication.UpdateDeviceMRU's default key, and settings files opened
    ' from the shell's open dialog.
    UserFolder
    Device
End Enum
