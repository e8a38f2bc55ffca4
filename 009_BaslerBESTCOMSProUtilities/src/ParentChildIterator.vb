''' <summary>
''' Iterearore over the list of objects that implelments an interface Parent Child
''' </summary>
''' <exclude />
Public Class ParentChildIterator
    ''' <summary>
    ''' When True, the first GetNext call returns the root itself instead of its first child.
    ''' </summary>
    Private _returnRootObj As Boolean = False
    Private _rootSet As Boolean = False
    Private _pc As List(Of IParentChild)
    Private _stack As New Stack(Of IParentChild)
    ''' <summary>
    ''' Records every item that has been found to have a child, that is, the inner nodes of the
    ''' tree.
    ''' </summary>
    Private _nodes As New List(Of IParentChild)
    Private _rootName As String
    ''' <summary>
    ''' Items whose children are all visited. They are excluded from GetChild so a finished branch
    ''' is never entered again.
    ''' </summary>
    Private _processed As New List(Of IParentChild)

    ''' <summary>
    ''' The root is the item with an empty ObjectParentName whose ObjectName equals rootName. When
    ''' returnRootobject is False it is pushed at once, so traversal starts with its children. If no
    ''' item matches, the stack stays empty and GetNext's Peek throws InvalidOperationException.
    ''' </summary>
    Public Sub New(lstPC As List(Of IParentChild), rootName As String, Optional returnRootobject As Boolean = True)
        _pc = lstPC
        _rootName = rootName  'Vendor or class name
        If Not returnRootobject Then
            SetRoot()
        End If
        _returnRootObj = returnRootobject
    End Sub

    ''' <summary>
    ''' Walks the tree depth first and returns each parent before its children, setting node True
    ''' when a child is returned. For example, root R with children A (Order 1) and B (Order 2), and
    ''' A with child C, yields R, A, C, B and then Nothing.
    ''' </summary>
    Public Function GetNext(ByRef node As Boolean) As IParentChild
        If _returnRootObj And Not _rootSet Then
            Return SetRoot()
        End If
        Dim lastItem As IParentChild = _stack.Peek
        Dim cld As IParentChild = GetChild(lastItem)
        If cld IsNot Nothing Then
            AddNode(lastItem)
            _stack.Push(cld)
            node = True
            Return cld
        End If
        node = False
        ' The finished item must be marked processed before it is popped, or its parent's GetChild
        ' would return it again.
        AddProcessed(lastItem)
        _stack.Pop()
        If _stack.Count = 0 Then Return Nothing
        Return GetNext(node)
    End Function

    Private Sub AddNode(pc As IParentChild)
        If Not _nodes.Contains(pc) Then _nodes.Add(pc)
    End Sub

    Private Function IsNode(pc As IParentChild) As Boolean
        Return _nodes.Contains(pc)
    End Function

    Private Sub AddProcessed(pc As IParentChild)
        If Not _processed.Contains(pc) Then _processed.Add(pc)
    End Sub

    Private Function IsProcessed(pc As IParentChild) As Boolean
        Return _processed.Contains(pc)
    End Function

    Private Function GetChild(item As IParentChild) As IParentChild
        ' Children are matched by name, not by reference, and ordered by ascending Order, so the
        ' unprocessed child with the lowest Order is visited first.
        Dim lstChildren As List(Of IParentChild) = ((From s In _pc Where s.ObjectParentName = item.ObjectName And IsProcessed(s) = False Order By s.Order Select s)).ToList
        If lstChildren.Count = 0 Then Return Nothing
        Return lstChildren(0)
    End Function

    Private Function SetRoot() As IParentChild
        _rootSet = True
        For Each p As IParentChild In _pc
            If String.IsNullOrEmpty(p.ObjectParentName) Then
                If p.ObjectName = _rootName Then
                    _stack.Push(p)
                    Return p
                End If
            End If
        Next
        Return Nothing
    End Function
End Class
