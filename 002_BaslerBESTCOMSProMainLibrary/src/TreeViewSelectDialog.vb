''' <summary>
''' Lets the user pick printable views from a copy of a caller's tree, pruned to nodes whose
''' collection entry has PrintScreen set. Check state cascades: checking a node checks its
''' descendants and ancestors, and unchecking a node clears only its descendants. InitTreeView must
''' run before the dialog is shown. OK collects the names of all checked nodes into CheckedItems,
''' while Cancel leaves the list empty.
''' </summary>
Public Class TreeViewSelectDialog
    Private _checkedItems As New Generic.List(Of String)
    Private _collectionData As TreeViewCollection

    Public ReadOnly Property CheckedItems() As String()
        Get
            Return _checkedItems.ToArray
        End Get
    End Property

    Public Sub InitTreeView(ByVal tree As System.Windows.Forms.TreeView, ByVal collectionData As TreeViewCollection, ByVal checkedItems() As String)
        _collectionData = collectionData

        ' Only the first root of the source tree is cloned, so the caller's own nodes stay
        ' untouched.
        Dim copy As Windows.Forms.TreeNode = DirectCast(tree.Nodes(0).Clone, Windows.Forms.TreeNode)
        uiTreeView.Nodes.Add(copy)
        ' The root itself is never filtered; only its descendants are tested.
        RemoveNonPrintableViews(copy)
        If checkedItems IsNot Nothing Then
            For Each checkedItem In checkedItems
                ' Find searches all levels by node Name, and the first match is checked, so every
                ' name passed in must exist in the pruned tree.
                uiTreeView.Nodes.Find(checkedItem, True)(0).Checked = True
            Next
        Else
            ' Passing Nothing means that every node starts checked.
            copy.Checked = True
            CheckChildren(copy, True)
        End If
        ' The handler is attached only after the initial checks, so restored selections do not
        ' cascade to parents or children.
        AddHandler uiTreeView.AfterCheck, AddressOf uiTreeView_AfterCheck
        uiTreeView.ExpandAll()
    End Sub

    Private Sub RemoveNonPrintableViews(ByVal node As System.Windows.Forms.TreeNode)
        Dim i As Integer = 0
        ' The index advances only when a child is kept, because Remove shifts the later children
        ' down.
        While i < node.Nodes.Count
            Dim child As Windows.Forms.TreeNode = node.Nodes(i)
            ' A child's Tag string keys the collection, and removing a non-printable child drops
            ' its whole subtree.
            If Not _collectionData(child.Tag.ToString()).PrintScreen Then
                child.Remove()
            Else
                i += 1
                RemoveNonPrintableViews(child)
            End If
        End While
    End Sub

    Private Sub CheckChildren(ByVal node As System.Windows.Forms.TreeNode, ByVal check As Boolean)
        For Each childNode As System.Windows.Forms.TreeNode In node.Nodes
            childNode.Checked() = check
            CheckChildren(childNode, check)
        Next
    End Sub

    ''' <summary>
    ''' Walks up to the root checking each ancestor; unchecking a node never clears its parents.
    ''' </summary>
    Private Sub CheckParent(ByVal node As System.Windows.Forms.TreeNode)
        If node IsNot Nothing Then
            node.Checked = True
            CheckParent(node.Parent)
        End If
    End Sub

    ''' <summary>
    ''' Visits the roots here, and the overload recurses depth-first, so a parent's name precedes
    ''' its children's.
    ''' </summary>
    Private Sub FillCheckedItems()
        For Each childNode As Windows.Forms.TreeNode In uiTreeView.Nodes
            If childNode.Checked Then
                _checkedItems.Add(childNode.Name)
            End If
            FillCheckedItems(childNode)
        Next
    End Sub

    Private Sub FillCheckedItems(ByVal node As Windows.Forms.TreeNode)
        For Each childNode As Windows.Forms.TreeNode In node.Nodes
            If childNode.Checked Then
                _checkedItems.Add(childNode.Name)
            End If
            FillCheckedItems(childNode)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOkButton.Click
        FillCheckedItems()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCloseButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiTreeView_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Detaching the handler stops the Checked changes below from raising AfterCheck again
        ' recursively.
        RemoveHandler uiTreeView.AfterCheck, AddressOf uiTreeView_AfterCheck
        CheckChildren(e.Node, e.Node.Checked)
        If e.Node.Checked Then
            CheckParent(e.Node.Parent)
        End If
        AddHandler uiTreeView.AfterCheck, AddressOf uiTreeView_AfterCheck
    End Sub

End Class
