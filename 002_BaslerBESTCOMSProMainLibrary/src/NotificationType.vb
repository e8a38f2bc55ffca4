''' <summary>
''' The values are explicit, so reordering the members leaves 0 and 1 unchanged.
''' </summary>
Public Enum NotificationType As Integer
    FullRamRefresh = 0
    SelectedRamRefresh = 1
    ' ScreenLibrary (014): the RAM refresh task's automatic changes and the diagram's refresh timer.
    AutoChange = 2
    RamRefreshTimer = 3
End Enum
