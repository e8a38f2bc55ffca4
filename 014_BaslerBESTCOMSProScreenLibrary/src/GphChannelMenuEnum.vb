''' <summary>
''' Graph menu command IDs grouped by value: file and monitoring commands below 100 (2 is unused),
''' view items from 100, and the axis option at 200.
''' </summary>
Friend Enum GphChannelMenuEnum
    FileSave
    FileSaveAs
    StopMonitoring = 3
    StartMonitoring
    ClearGraph
    FormClose
    View = 100
    ViewChannelDataProperties
    ViewTimeInformation
    XAxisShowDates = 200
End Enum
