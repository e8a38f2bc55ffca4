''' <summary>
''' Open is an alias for LoadWorkspace, so both equal zero.
''' </summary>
Friend Enum WorkspaceAction As Integer
    LoadWorkspace = 0
    SaveWorkspace = 1
    Open = LoadWorkspace
End Enum
