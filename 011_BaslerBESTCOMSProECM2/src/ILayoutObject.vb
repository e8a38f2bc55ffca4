''' <summary>
''' Layout item contract: id-tagged messages go in through ProcessObjectMessage and out through
''' EvtObjectMsg, plus close requests, drag-over and a validity check.
''' </summary>
Friend Interface ILayoutObject

    Event EvtObjectMsg(ByVal sender As Object, ByVal id As Integer, ByVal obj As Object)
    Event EvtCloseWin(ByVal winName As String)
    Event EvtDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

    Sub ProcessObjectMessage(ByVal id As Integer, ByVal Obj As Object)
    Function IsValid() As Boolean
End Interface
