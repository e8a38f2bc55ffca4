' Lets the user reorder a list of block names in a flat DevExpress TreeList and hands the final
' order to the controller. ShowDialog binds the names as root-level LocalBlock rows. The move
' buttons, drag-and-drop and the order editor all reposition nodes with SetNodeIndex, and
' UpdateBlockSequence then copies each node's position into its LocalBlock.Order. OK reads the
' names in their current node order and passes each with its position to UpdateBlockRowIndices. A
' case-insensitive prefix search that wraps around focuses matching rows and drives whether Next
' and Previous are enabled.
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Basler.BESTCOMSPro.ccTool.App

Friend Class ReorderDialog

    ''' <summary>
    ''' Set only by the ShowDialog overload; it supplies the owner window and receives the new order
    ''' in btnOK_Click.
    ''' </summary>
    Private _controller As ExecutionController
    ''' <summary>
    ''' ReadOnly, so the same list instance stays bound as the DataSource and is refilled in place
    ''' on each rebind.
    ''' </summary>
    Private ReadOnly _localBlockList As List(Of LocalBlock) = New List(Of LocalBlock)()

    ''' <summary>
    ''' Binds before showing; Next and Previous stay disabled until a search finds a match.
    ''' </summary>
    Public Overloads Function ShowDialog(controller As ExecutionController, blockList As List(Of String)) As DialogResult
        _controller = controller
        BindBlockList(blockList)
        btnNext.Enabled = False
        btnPrevious.Enabled = False
        Return MyBase.ShowDialog(_controller.View)
    End Function

    Protected Sub BindBlockList(blockList As List(Of String))
        _localBlockList.Clear()
        ' Input {"A","B"} gives Id 1/Order 0 and Id 2/Order 1; Ids start at 1 and every ParentId
        ' is 0, so no row can be another's parent and the tree stays flat.
        _localBlockList.AddRange(blockList.Select(Function(blkName, indx) New LocalBlock() With
                                  {
                                  .ParentId = 0,
                                  .Id = indx + 1,
                                   .Order = indx,
                                  .BlockName = blkName
                                 }))
        ' The key and parent field names are set before DataSource so the tree builds its node
        ' hierarchy from Id and ParentId.
        lstBlockOrder.KeyFieldName = "Id"
        lstBlockOrder.ParentFieldName = "ParentId"
        lstBlockOrder.Nodes.Clear()
        lstBlockOrder.DataSource = _localBlockList
        lstBlockOrder.ExpandAll()
        lstBlockOrder.MoveFirst()
    End Sub

    ''' <summary>
    ''' Matches each node to its LocalBlock through the Id column and stores the node's position as
    ''' Order; blockOrder advances even when no match is found, so Order always equals the node
    ''' index.
    ''' </summary>
    Private Sub UpdateBlockSequence()
        lstBlockOrder.BeginUpdate()
        Try
            Dim blockOrder = 0
            For nodeIndx = 0 To lstBlockOrder.Nodes.Count - 1
                Dim localBlock = (From blk In _localBlockList
                                 Where blk.Id = CInt(lstBlockOrder.Nodes(nodeIndx)(colId))
                                 Select blk).FirstOrDefault
                If localBlock IsNot Nothing Then
                    localBlock.Order = blockOrder
                End If
                blockOrder = blockOrder + 1
            Next
        Finally
            lstBlockOrder.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Handled on MouseDown rather than Click so that holding the button keeps moving the item; see
    ''' MoveSelectedItemOnMouseDown.
    ''' </summary>
    Private Sub btnMoveUp_MouseDown(sender As Object, e As EventArgs) Handles btnMoveUp.MouseDown
        MoveSelectedItemOnMouseDown(-1)
    End Sub

    Private Sub btnMoveDown_MouseDown(sender As Object, e As EventArgs) Handles btnMoveDown.MouseDown
        MoveSelectedItemOnMouseDown(1)
    End Sub

    Private Sub btnMoveTop_Click(sender As Object, e As EventArgs) Handles btnMoveTop.Click
        Dim selectedNode As TreeListNode = lstBlockOrder.Selection(0)
        ' Index 0 puts the selected node first; Order is refreshed afterwards by the shared
        ' MouseUp handler.
        lstBlockOrder.SetNodeIndex(lstBlockOrder.Selection(0), 0)
        lstBlockOrder.MakeNodeVisible(selectedNode)
    End Sub

    Private Sub btnMoveBottom_Click(sender As Object, e As EventArgs) Handles btnMoveBottom.Click
        Dim selectedNode As TreeListNode = lstBlockOrder.Selection(0)
        ' Passing Count, one past the last index, places the node at the end of the list.
        lstBlockOrder.SetNodeIndex(lstBlockOrder.Selection(0), lstBlockOrder.Nodes.Count())
        lstBlockOrder.MakeNodeVisible(selectedNode)
    End Sub


    ''' <summary>
    ''' One handler for all four move buttons, so Order is rewritten once after a move finishes
    ''' rather than on every repeated step.
    ''' </summary>
    Private Sub btnMoveUp_MouseUp(sender As Object, e As MouseEventArgs) Handles btnMoveUp.MouseUp, btnMoveDown.MouseUp,
            btnMoveBottom.MouseUp, btnMoveTop.MouseUp
        UpdateBlockSequence()
    End Sub

    ''' <summary>
    ''' Do...Loop While moves once right away, so a short click still moves one step; while the left
    ''' button stays down it repeats every 250 ms, and DoEvents lets the list repaint and
    ''' MouseButtons update between steps.
    ''' </summary>
    Private Sub MoveSelectedItemOnMouseDown(offset As Integer)
        Do
            MoveSelectedItem(offset)
            Application.DoEvents()
            Thread.Sleep(250)
            Application.DoEvents()
        Loop While MouseButtons = MouseButtons.Left
    End Sub

    Private Sub MoveSelectedItem(offset As Integer)
        Dim selectedNode As TreeListNode = lstBlockOrder.Selection(0)
        Dim currIndex As Integer = lstBlockOrder.GetNodeIndex(selectedNode)
        ' Bounds check: with 5 nodes, moving down from index 4 or up from index 0 does nothing.
        If (offset > 0 AndAlso currIndex < lstBlockOrder.Nodes.Count - 1) _
                                Or (offset < 0 AndAlso currIndex > 0) Then
            lstBlockOrder.SetNodeIndex(lstBlockOrder.Selection(0), currIndex + offset)
            lstBlockOrder.MakeNodeVisible(selectedNode)
        End If
    End Sub

    ''' <summary>
    ''' A drop is allowed only onto a different node under the same parent, which in this flat list
    ''' means any other row.
    ''' </summary>
    Private Function GetDragDropEffect(tl As TreeList, dragNode As TreeListNode) As DragDropEffects
        Dim ptClient As Point = tl.PointToClient(MousePosition)
        Dim tlNode As TreeListNode = tl.CalcHitInfo(ptClient).Node
        If dragNode IsNot Nothing AndAlso tlNode IsNot Nothing AndAlso dragNode IsNot tlNode AndAlso
                        dragNode.ParentNode Is tlNode.ParentNode Then
            Return DragDropEffects.Move
        End If
        Return DragDropEffects.None
    End Function

    Private Sub lstBlockOrder_DragOver(sender As Object, e As DragEventArgs) Handles lstBlockOrder.DragOver
        Dim dragNode = TryCast(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
        e.Effect = Me.GetDragDropEffect(TryCast(sender, TreeList), dragNode)
    End Sub

    Private Sub lstBlockOrder_DragDrop(sender As Object, e As DragEventArgs) Handles lstBlockOrder.DragDrop
        Dim tl As TreeList = TryCast(sender, TreeList)
        Dim ptClient As Point = tl.PointToClient(New Point(e.X, e.Y))
        Dim dragNode = TryCast(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
        Dim dropNode = tl.CalcHitInfo(ptClient).Node
        ' The dragged node takes the drop target's index, and the nodes from there onward shift
        ' along by one.
        tl.SetNodeIndex(dragNode, tl.GetNodeIndex(dropNode))
        e.Effect = DragDropEffects.None
        UpdateBlockSequence()
    End Sub

    Private Sub lstBlockOrder_CalcNodeDragImageIndex(sender As Object, e As CalcNodeDragImageIndexEventArgs) Handles lstBlockOrder.CalcNodeDragImageIndex
        Dim tl = TryCast(sender, TreeList)
        ' ImageIndex -1 hides the drag indicator over positions where a drop would be refused.
        If GetDragDropEffect(tl, tl.FocusedNode) = DragDropEffects.None Then
            e.ImageIndex = -1
        Else
            e.ImageIndex = 1
        End If
    End Sub

    Private Sub uiOrderEdit2_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles uiOrderEdit.ButtonClick
        Dim editor = DirectCast(sender, ButtonEdit)
        Dim selectedNode As TreeListNode = lstBlockOrder.Selection(0)
        ' The editor's value is used directly as the zero-based target index, so 0 moves the
        ' selected row to the top.
        lstBlockOrder.SetNodeIndex(selectedNode, CInt(editor.EditValue))
        UpdateBlockSequence()
    End Sub

    Private Sub uiOrderEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles uiOrderEdit.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim editor = DirectCast(sender, ButtonEdit)
            ' Enter applies the value only if it was edited; PerformClick sends it through the
            ' ButtonClick handler, which moves the node and updates Order.
            If editor.IsModified Then
                editor.PerformClick(uiOrderEdit.Buttons(0))
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Cursor = Cursors.WaitCursor
        Dim blockIndices As New List(Of BlockRowIndex)
        For nodeIndx = 0 To lstBlockOrder.Nodes.Count - 1
            ' Each block name is paired with its zero-based position in the list as shown.
            blockIndices.Add(New BlockRowIndex(lstBlockOrder.Nodes(nodeIndx)(colBlock).ToString, nodeIndx))
        Next
        _controller.UpdateBlockRowIndices(blockIndices)
        Cursor = Cursors.Default
    End Sub

    Private Sub uiFind_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiFind.EditValueChanging
        Dim found As Boolean
        ' Empty or whitespace text leaves found False, which disables both Next and Previous.
        If Not String.IsNullOrWhiteSpace(e.NewValue.ToString()) Then
            'Search forward for the first item whose name begins with the search string
            'and then highlight it.
            found = FindNextItem(e.NewValue.ToString(), SearchDirectionHint.Down)
        End If
        btnNext.Enabled = found
        btnPrevious.Enabled = found
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Only Next is updated here; Previous keeps its state until it is clicked.
        Dim found As Boolean = Me.FindNextItem(uiFind.EditValue.ToString(), SearchDirectionHint.Down)
        btnNext.Enabled = found
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        Dim found As Boolean = Me.FindNextItem(uiFind.EditValue.ToString(), SearchDirectionHint.Up)
        btnPrevious.Enabled = found
    End Sub

    Private Function FindNextItem(searchText As String, direction As SearchDirectionHint) As Boolean
        Dim found As Boolean
        Select Case direction
            Case SearchDirectionHint.Left, SearchDirectionHint.Up
                'Check above current position first
                Dim startIdx As Integer = lstBlockOrder.GetNodeIndex(lstBlockOrder.Selection(0)) - 1
                Dim endIdx = 0

                found = FindNextItem(searchText, startIdx, endIdx, -1)
                'if not found, wrap around to bottom of list
                If Not found Then
                    startIdx = lstBlockOrder.Nodes.Count - 1
                    endIdx = lstBlockOrder.GetNodeIndex(lstBlockOrder.Selection(0))
                    found = FindNextItem(searchText, startIdx, endIdx, -1)
                End If
            Case SearchDirectionHint.Right, SearchDirectionHint.Down
                'Check below current position first
                Dim startIdx As Integer = lstBlockOrder.GetNodeIndex(lstBlockOrder.Selection(0)) + 1
                Dim endIdx = lstBlockOrder.Nodes.Count - 1

                found = FindNextItem(searchText, startIdx, endIdx, 1)
                'if not found, wrap around to top of list
                If Not found Then
                    startIdx = 0
                    endIdx = lstBlockOrder.GetNodeIndex(lstBlockOrder.Selection(0))
                    found = FindNextItem(searchText, startIdx, endIdx, 1)
                End If
        End Select

        Return found
    End Function

    ''' <summary>
    ''' Walks the inclusive range by stepValue and stops at the first name that starts with
    ''' searchText, ignoring case under the current culture; a range that runs against the step
    ''' direction is empty and returns False.
    ''' </summary>
    Private Function FindNextItem(searchText As String, startIdx As Integer, endIdx As Integer,
                                  stepValue As Integer) As Boolean
        Dim found As Boolean
        For indx = startIdx To endIdx Step stepValue
            If lstBlockOrder.Nodes(indx)(colBlock).ToString().StartsWith(searchText, StringComparison.CurrentCultureIgnoreCase) Then
                ' The match gets focus by looking its node up through the Id key column.
                lstBlockOrder.SetFocusedNode(lstBlockOrder.FindNodeByKeyID(lstBlockOrder.Nodes(indx)(colId)))
                found = True
                Exit For
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' Row type bound to the tree; its ParentId value of 0 keeps every row at root level.
    ''' </summary>
    Private Class LocalBlock
        Public Property ParentId As Integer
        Public Property Id As Integer
        Public Property Order As Integer
        Public Property BlockName As String
    End Class
End Class
