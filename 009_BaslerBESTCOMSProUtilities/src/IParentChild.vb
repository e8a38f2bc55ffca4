''' <summary>
''' Interface used to determine if the object has a parent child relationship.
''' </summary>
''' <remarks></remarks>
Public Interface IParentChild
    ''' <summary>
    ''' The interface sets no range or uniqueness rule for Order.
    ''' </summary>
    Property Order() As Integer
    Property ObjectParentName() As String
    Property ObjectName() As String

End Interface
