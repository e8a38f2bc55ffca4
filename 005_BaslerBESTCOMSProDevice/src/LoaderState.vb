''' <summary>
''' Stages of loading tables, paired as start and complete; the terminal outcomes Complete,
''' Cancelled, BootMode and Err sit apart at 50, 60, 70 and 80.
''' </summary>
Public Enum LoaderState
    Connecting
    ConnectionComplete
    UploadTableOfTables
    UploadTableOfTablesComplete
    UploadBlockDefinitions
    UploadBlockDefinitionsComplete
    UploadAlarmDefinitions
    UploadAlarmDefinitionsComplete
    ReadRAMConfiguration
    ReadRAMConfigurationComplete
    ReadFlashConfiguration
    ReadFlashConfigurationComplete
    ValidatingController
    ValidatingControllerComplete
    ReadConfigFile
    ReadConfigFileComplete
    Complete = 50
    Cancelled = 60
    BootMode = 70
    [Err] = 80
End Enum
