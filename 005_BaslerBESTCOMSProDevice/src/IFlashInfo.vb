''' <summary>
''' Read-only details of a flash save: machine, user, file path, time, initials.
''' </summary>
Public Interface IFlashInfo

    ReadOnly Property ComputerName As String
    ReadOnly Property Username As String
    ReadOnly Property FilePath As String

    ReadOnly Property FlashSaveTime As String
    ReadOnly Property UserInitials As String
End Interface
