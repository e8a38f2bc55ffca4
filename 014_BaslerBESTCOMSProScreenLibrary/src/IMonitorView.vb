''' <summary>
''' Monitor view contract: binds one DataTable and returns one from GetData.
''' </summary>
Public Interface IMonitorView
    Sub BindMonitorViewList(ByVal table As DataTable)

    Function GetData() As DataTable

End Interface
