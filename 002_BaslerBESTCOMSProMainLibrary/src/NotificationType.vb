''' <summary>
''' The values are explicit, so reordering the members leaves 0 and 1 unchanged.
''' </summary>
Public Enum NotificationType As Integer
    FullRamRefresh = 0
    SelectedRamRefresh = 1
End Enum
