''' <summary>
''' Adds editable comments and a new-data notification to an event document.
''' </summary>
Public Interface ISSEDocument
   Inherits IEventDocument 'Should be IDocument

   Property Comments() As String
   Sub OnNewData()


   Event NewEventData(ByVal sender As Object, ByVal e As EventArgs)
End Interface
