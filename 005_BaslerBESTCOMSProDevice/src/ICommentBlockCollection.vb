'***************************************************************
' ICommentBlockCollection.vb - Exposes the comment blocks in a device
'***************************************************************
Public Interface ICommentBlockCollection
    Inherits IEnumerable(Of ICommentBlock)

    Function Count() As Integer

    ''' <summary>
    ''' Comments are keyed by an integer id; test it here before GetComment.
    ''' </summary>
    Function Exists(id As Integer) As Boolean

    Function GetComment(id As Integer) As ICommentBlock
End Interface
