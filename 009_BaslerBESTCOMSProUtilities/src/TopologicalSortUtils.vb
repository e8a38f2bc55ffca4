Namespace TopologicalSortUtils

    ''' <summary>
    ''' An item of a dependency graph; Add makes an edge to a vertex that must come after it.
    ''' </summary>
    Public Class Vertex(Of T)

        Public Sub New(ByVal item As T)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As T
        ''' <summary>Set for vertices the sort starts from (nothing they depend on).</summary>
        Public Property isSource As Boolean
        Public ReadOnly Property Successors As New List(Of Vertex(Of T))

        Public Sub Add(ByVal successor As Vertex(Of T))
            Successors.Add(successor)
        End Sub

    End Class

    ''' <summary>
    ''' Vertices by key. TSort orders them so that every vertex comes before its successors,
    ''' searching from the sources first (in the order added), then from any vertex not reached.
    ''' An edge closing a loop is ignored.
    ''' </summary>
    Public Class Graph(Of TKey, T)
        Inherits Dictionary(Of TKey, Vertex(Of T))

        Public Function TSort() As List(Of Vertex(Of T))
            Dim order As New List(Of Vertex(Of T))
            Dim visited As New HashSet(Of Vertex(Of T))
            For Each v As Vertex(Of T) In Values.Where(Function(x) x.isSource).Concat(Values)
                Visit(v, visited, order)
            Next
            order.Reverse()
            Return order
        End Function

        Private Shared Sub Visit(ByVal v As Vertex(Of T), ByVal visited As HashSet(Of Vertex(Of T)), ByVal order As List(Of Vertex(Of T)))
            If Not visited.Add(v) Then Return
            For Each s As Vertex(Of T) In v.Successors
                Visit(s, visited, order)
            Next
            order.Add(v)
        End Sub

    End Class

End Namespace
