Public Interface ISSEDocument
   Inherits IEventDocument 'Should be IDocument


   ''' <summary>
   ''' The handler takes sender and EventArgs; handlers must match this signature exactly.
   ''' </summary>
   Event NewEventData(ByVal sender As Object, ByVal e As EventArgs)
End Interface
