' The screen library's graph views use this part's GphChannelHeaderUC and SelEdit.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Basler.BESTCOMSPro.ScreenLibrary")>

''' <summary>
''' What GphChannelHeaderUC calls on the graph it heads: this part's GphChannelUC and the screen
''' library's both give it.
''' </summary>
Friend Interface IGphChannel
    Function Lines() As IGphLines
    Sub ProcessAction(ByVal id As GphChannelUCActionEnum, Optional ByVal val As Object = Nothing)
    Sub SetOption(ByVal id As GraphOption, ByVal val As Object, Optional ByVal processImmediately As Boolean = False)
End Interface

''' <summary>
''' The graph's lines as the header reads and edits them (ExportTable's ID, Name, Visible, Color,
''' C1, C2 table).
''' </summary>
Friend Interface IGphLines
    Function ExportTable(Optional ByVal idInc As Integer = 0) As DataTable
    Sub ImportTable(ByVal tbl As DataTable, Optional ByVal idInc As Integer = 0)
    Function HasSelectedItem() As Boolean
    Function GetSelectedLineId() As Integer
    Function GetZoomVal(ByVal id As Integer) As String
End Interface
