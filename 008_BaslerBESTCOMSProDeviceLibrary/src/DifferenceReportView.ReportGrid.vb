' Grid, menu and tooltip handlers for a form that shows left and right configurations side by
' side: a master grid of block rows (uiReportData) and a port detail grid (uiPortData). Editing
' works in two steps. CustomRowCellEdit asks _controller whether a cell may be copied and, if not,
' swaps in a read-only or question editor. ShownEditor then stores a CopyInfo holding the copy
' direction on the editor control that opened. The tooltip explains why a copy is refused,
' RowCellStyle paints mismatched left/right values red, and CustomColumnSort orders number columns
' numerically. _isPrinting limits the detail relations shown.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils

Partial Class DifferenceReportView
    Inherits System.Windows.Forms.Form

#Region " Members "

#End Region

#Region " NestedView Events "

    ''' <summary>
    ''' Runs for both grids whenever an in-place editor opens. It records the focused view, column
    ''' and row in a CopyInfo and stores it in the editor control's Tag. Columns not listed below
    ''' still get a CopyInfo, but with Valid left False and no direction chosen.
    ''' </summary>
    Private Sub uiReport_ShownEditor(sender As Object, _
                                     e As EventArgs) _
    Handles uiPortData.ShownEditor, uiReportData.ShownEditor

        Using log.VerboseCall()

            ' CType throws if the sender is some other type instead of returning Nothing, so the
            ' check below only guards against a Nothing sender.
            Dim view As BandedGridView = CType(sender, BandedGridView)
            If view IsNot Nothing Then
                Dim activeEditor As BaseEdit = view.ActiveEditor
                If activeEditor IsNot Nothing Then

                    ' Get the info about the cell we're trying to copy.
                    Dim copyInfo As New CopyInfo With {
                        .View = view,
                        .FromColumnFieldName = view.FocusedColumn.FieldName,
                        .RowHandle = view.FocusedRowHandle,
                        .Valid = False
                    }

                    ' See which column we're on.
                    Select Case copyInfo.FromColumnFieldName
                        ' The left-side columns of both grids (block description, port
                        ' description, port assignment) copy their value toward the right side.
                        Case colLeftUserDescription.FieldName, _
                            colLeftUserDescription1.FieldName, _
                            colLeftAssignment.FieldName

                            ' Left to right.
                            copyInfo.CopyDirection = DifferenceReportController.CopyDirection.CopyRight
                            copyInfo.Valid = True


                        ' These are the mirror-image right-side columns, which copy toward the
                        ' left.
                        Case colRightUserDescription.FieldName, _
                            colRightUserDescription1.FieldName, _
                            colRightAssignment.FieldName

                            ' Right to left.
                            copyInfo.CopyDirection = DifferenceReportController.CopyDirection.CopyLeft
                            copyInfo.Valid = True

                    End Select

                    ' Put info in place.
                    CType(view.ActiveEditor, System.Windows.Forms.Control).Tag = copyInfo
                End If

            End If

        End Using

    End Sub

#End Region

#Region " Menu Events "

    ''' <summary>
    ''' Report generation is left entirely to the controller; the form only forwards the menu click.
    ''' </summary>
    Private Sub uiTextReport_ItemClick(ByVal sender As System.Object, _
                                       ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles uiTextReport.ItemClick

        _controller.GenerateTextReport()

    End Sub

#End Region

#Region " ToolTip Events "

    ''' <summary>
    ''' Supplies a tooltip only when the mouse is over an assignment cell of a port difference row
    ''' in a detail view. The text is the controller's reason for refusing the copy, so the tooltip
    ''' shows only where copying is blocked.
    ''' </summary>
    Private Sub uiToolTipController_GetActiveObjectInfo(ByVal sender As Object, _
                                                        ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) _
    Handles uiToolTipController.GetActiveObjectInfo

        ' Find out what view
        Dim gridView As GridView = TryCast(uiReportControl.GetViewAt(e.ControlMousePosition), GridView)
        ' IsDetailView limits the tooltip to the child grids, so hovering over master block rows
        ' never produces one.
        If gridView IsNot Nothing AndAlso gridView.IsDetailView Then

            ' Find out the info at that position.
            Dim hitInfo As GridHitInfo = gridView.CalcHitInfo(e.ControlMousePosition)
            If hitInfo.Column IsNot Nothing Then
                Dim canAssign As Boolean = False
                ' This default is only a placeholder; it is used only after one of the two
                ' assignment cases below has set both values.
                Dim direction As DifferenceReportController.CopyDirection = DifferenceReportController.CopyDirection.CopyLeft
                Select Case hitInfo.Column.FieldName

                    Case colLeftAssignment.FieldName
                        direction = DifferenceReportController.CopyDirection.CopyRight
                        canAssign = True

                    Case colRightAssignment.FieldName
                        direction = DifferenceReportController.CopyDirection.CopyLeft
                        canAssign = True

                End Select

                ' Can we copy in this case?
                If canAssign AndAlso TypeOf gridView.GetDataRow(hitInfo.RowHandle) Is ConfigDifferences.PortDifferencesRow Then

                    ' Get reason (if any) for not allowing this.
                    Dim reason As String = _controller.GetDisallowedReason(direction, gridView.GetDataRow(hitInfo.RowHandle), gridView)
                    ' An empty or Nothing reason means the copy is allowed, so e.Info is left
                    ' unset and no tooltip appears. The cell value is used as the tooltip's
                    ' object, so moving to another cell counts as a new item.
                    If Not String.IsNullOrEmpty(reason) Then
                        e.Info = New ToolTipControlInfo(gridView.GetRowCellValue(hitInfo.RowHandle, hitInfo.Column),
                                                        reason)

                    End If
                End If
            End If

        End If

    End Sub

#End Region

#Region " Grid Events "

    ''' <summary>
    ''' Sorts the block number and order columns as integers rather than strings, so "10" follows
    ''' "9". Any other column keeps the grid's default sort, because e.Handled stays False for it.
    ''' </summary>
    Private Sub uiReportData_CustomColumnSort(ByVal sender As Object, _
                                              ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) _
    Handles uiReportData.CustomColumnSort

        Select Case e.Column.FieldName
            Case "LeftBlockNumber", "RightBlockNumber"
                ' Get the values.  If no values, use the other since they're "equal".
                Dim value1 As String = CType(e.Value1, String)
                Dim value2 As String = CType(e.Value2, String)
                ' A blank block number means the block exists on one side only. Its row borrows
                ' the number from the opposite side, so one-sided blocks sort next to their
                ' counterparts. Example: when sorting LeftBlockNumber, with row 1 Left=""
                ' Right="12" and row 2 Left="5", row 1 compares as 12 against 5 and sorts after
                ' row 2.
                If String.IsNullOrWhiteSpace(value1) OrElse String.IsNullOrWhiteSpace(value2) Then

                    ' first see if there are numbers in the other set
                    If String.IsNullOrWhiteSpace(value1) AndAlso String.IsNullOrWhiteSpace(value2) Then
                        ' Both rows are blank on the sorted side, so both are compared on the
                        ' opposite side's number.
                        If e.Column.FieldName = "LeftBlockNumber" Then
                            value1 = CType(CType(e.RowObject1, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).RightBlockNumber
                            value2 = CType(CType(e.RowObject2, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).RightBlockNumber
                        Else
                            value1 = CType(CType(e.RowObject1, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).LeftBlockNumber
                            value2 = CType(CType(e.RowObject2, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).LeftBlockNumber
                        End If

                    ElseIf e.Column.FieldName = "LeftBlockNumber" Then
                        ' Only one row is blank on the sorted side, so only that row's value is
                        ' replaced with its opposite-side number.
                        If String.IsNullOrWhiteSpace(value1) Then
                            value1 = CType(CType(e.RowObject1, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).RightBlockNumber
                        Else
                            value2 = CType(CType(e.RowObject2, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).RightBlockNumber
                        End If
                    Else
                        If String.IsNullOrWhiteSpace(value1) Then
                            value1 = CType(CType(e.RowObject1, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).LeftBlockNumber
                        Else
                            value2 = CType(CType(e.RowObject2, DataRowView).Row, ConfigDifferences.BlockDifferencesRow).LeftBlockNumber
                        End If
                    End If

                End If

                ' Compare the values
                If CType(value1, Integer) < CType(value2, Integer) Then
                    ' Every branch sets Handled, so the grid uses this result and skips its own
                    ' string comparison.
                    e.Result = -1
                    e.Handled = True

                ElseIf CType(value1, Integer) > CType(value2, Integer) Then
                    e.Result = 1
                    e.Handled = True

                Else
                    ' equal
                    e.Result = 0
                    e.Handled = True

                End If


            ' A blank order becomes 99999 before the comparison. Ascending order for "", "3", "10"
            ' is therefore 3, 10, blank, and a blank ties with a real 99999.
            Case "LeftOrder", "RightOrder"
                ' Make them use the int version so we get 10 after 9
                Dim value1 As Integer = 99999  ' Max value is 99999
                Dim value2 As Integer = 99999
                If Not String.IsNullOrWhiteSpace(CType(e.Value1, String)) Then
                    value1 = CType(CType(e.Value1, String), Integer)
                End If
                If Not String.IsNullOrWhiteSpace(CType(e.Value2, String)) Then
                    value2 = CType(CType(e.Value2, String), Integer)
                End If

                ' Compare the values
                If value1 < value2 Then
                    e.Result = -1
                    e.Handled = True

                ElseIf value1 > value2 Then
                    e.Result = 1
                    e.Handled = True

                Else
                    ' equal
                    e.Result = 0
                    e.Handled = True

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Shared by both grids. It draws a black line along the right edge of the left
    ''' user-description column, visually dividing the left half of the row from the right half.
    ''' </summary>
    Private Sub uiReportData_CustomDrawCell(sender As Object, _
                                            e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) _
    Handles uiReportData.CustomDrawCell, uiPortData.CustomDrawCell


        ' See if the column is the left block user description, then draw a vertical line if it is.
        If e.Column.FieldName = Me.colLeftUserDescription.FieldName Then
            ' This is a real ugly way to do this, but the ability to draw in the cell is a little limited
            e.Graphics.DrawLine(Pens.Black, _
                                e.Bounds.Right, e.Bounds.Top, _
                                e.Bounds.Right, e.Bounds.Bottom)
        End If

    End Sub

    ''' <summary>
    ''' Decides the editor for each master-grid cell once _controller exists. Only the two block
    ''' user-description columns can keep their normal editor, and only when the controller's
    ''' AllowCopy approves the copy in that direction. Every other column, and every refused copy,
    ''' gets uiReadonlyButtonEdit.
    ''' </summary>
    Private Sub uiReportData_CustomRowCellEdit(sender As Object, _
                                               e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) _
    Handles uiReportData.CustomRowCellEdit

        If Me._controller IsNot Nothing Then
            Dim handled As Boolean = False
            Dim direction As DifferenceReportController.CopyDirection = DifferenceReportController.CopyDirection.CopyLeft
            ' The flag starts True and Case Else clears it, so after the Select it means "this is
            ' a copyable column". It is then reused to hold the AllowCopy result.
            handled = True
            Select Case e.Column.FieldName
                Case colLeftUserDescription.FieldName
                    direction = DifferenceReportController.CopyDirection.CopyRight

                Case colRightUserDescription.FieldName
                    direction = DifferenceReportController.CopyDirection.CopyLeft

                Case Else
                    ' Not in this view
                    handled = False
            End Select

            If handled Then
                Dim view As GridView = TryCast(sender, GridView)
                If view Is Nothing Then
                    ' If the sender is not a GridView, the sub leaves before any editor is
                    ' assigned, so the cell keeps its default editor.
                    Exit Sub
                End If
                Dim row As DataRow = view.GetDataRow(e.RowHandle)
                handled = _controller.AllowCopy(direction, e.Column.FieldName, row, view)
            End If


            If Not handled Then
                e.RepositoryItem = uiReadonlyButtonEdit
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the newly expanded block's DataRow to the controller's UpdatePortFlags so the port
    ''' detail reflects that block.
    ''' </summary>
    Private Sub uiReportData_MasterRowExpanded(sender As Object, _
                                               e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs) _
    Handles uiReportData.MasterRowExpanded

        Dim report As GridView = TryCast(sender, GridView)
        If report IsNot Nothing Then
            Dim row As DataRow = report.GetDataRow(e.RowHandle)

            ' Make sure the child grid will have the correct number of rows
            _controller.UpdatePortFlags(row)
        End If

    End Sub

    Private Sub uiReportData_MasterRowGetRelationCount(sender As Object, _
                                                       e As DevExpress.XtraGrid.Views.Grid.MasterRowGetRelationCountEventArgs) _
    Handles uiReportData.MasterRowGetRelationCount

        ' While printing, only relation 0 (Ports) is reported, so printed output leaves out the
        ' Block Properties detail. On screen, both relations appear as tabs under each block row.
        If _isPrinting Then
            e.RelationCount = 1
        Else
            e.RelationCount = 2
        End If

    End Sub

    ''' <summary>
    ''' Relation indices match the count given above: 0 is Ports and 1 is Block Properties. Any
    ''' other index keeps its default name.
    ''' </summary>
    Private Sub uiReportData_MasterRowGetRelationDisplayCaption(sender As Object, _
                                                                e As DevExpress.XtraGrid.Views.Grid.MasterRowGetRelationNameEventArgs) _
    Handles uiReportData.MasterRowGetRelationDisplayCaption

        ' We only have two relations.
        Select Case e.RelationIndex
            Case 0
                e.RelationName = MLString.ml_string(121, "Ports")

            Case 1
                e.RelationName = MLString.ml_string(122, "Block Properties")

        End Select

    End Sub

    ''' <summary>
    ''' Both grids send their context menus to the same HideContextMenuItems helper.
    ''' </summary>
    Private Sub uiReportData_PopupMenuShowing(sender As Object, _
                                              e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) _
    Handles uiReportData.PopupMenuShowing

        Me.HideContextMenuItems(e)

    End Sub

    ''' <summary>
    ''' Compares each left/right column pair in the same block row and turns the text red on either
    ''' side when the pair differs. DataColumn.ToString gives the column name, which is why it can
    ''' be matched against FieldName. The two ignore check boxes turn off highlighting for the
    ''' strategy/order and user-description pairs.
    ''' </summary>
    Private Sub uiReportData_RowCellStyle(sender As Object, _
                                          e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) _
    Handles uiReportData.RowCellStyle

        Dim view As GridView = TryCast(sender, GridView)
        If view IsNot Nothing Then

            Select Case e.Column.FieldName

                ' Show differences in red.
                Case Me.ConfigDifferences.BlockDifferences.LeftBlockNameColumn.ToString
                    Dim LeftBlockName As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    ' Names are highlighted only when both sides have a name, so a block present
                    ' on just one side is not colored. Whether the names differ is decided by
                    ' BlockDifferencesExist, using this side's name and block number.
                    If Not String.IsNullOrWhiteSpace(LeftBlockName) Then
                        ' A row with a non-blank name must also hold a numeric block number here,
                        ' or the Integer conversion throws.
                        Dim LeftBlockNum As Integer = CType(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftBlockNumberColumn.ToString).ToString, Integer)
                        Dim RightBlockName As String = view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightBlockNameColumn.ToString).ToString
                        If Not String.IsNullOrWhiteSpace(RightBlockName) Then
                            If BlockDifferencesExist(LeftBlockName, LeftBlockNum) Then
                                e.Appearance.ForeColor = Color.Red
                            End If
                        End If
                    End If

                ' This is the mirror of the left-name case, using the right side's name and
                ' number.
                Case Me.ConfigDifferences.BlockDifferences.RightBlockNameColumn.ToString
                    Dim RightBlockName As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    If Not String.IsNullOrWhiteSpace(RightBlockName) Then
                        Dim RightBlockNum As Integer = CType(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightBlockNumberColumn.ToString).ToString, Integer)
                        Dim LeftBlockName As String = view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftBlockNameColumn.ToString).ToString
                        If Not String.IsNullOrWhiteSpace(LeftBlockName) Then
                            If BlockDifferencesExist(RightBlockName, RightBlockNum) Then
                                e.Appearance.ForeColor = Color.Red
                            End If
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.LeftBlockTypeColumn.ToString
                    ' Block types are compared with String.Equals, which is ordinal and
                    ' case-sensitive, so "Abc" against "ABC" shows red.
                    If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightBlockTypeColumn.ToString).ToString) Then
                        e.Appearance.ForeColor = Color.Red
                    End If

                Case Me.ConfigDifferences.BlockDifferences.RightBlockTypeColumn.ToString
                    If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftBlockTypeColumn.ToString).ToString) Then
                        e.Appearance.ForeColor = Color.Red
                    End If

                Case Me.ConfigDifferences.BlockDifferences.LeftStrategyColumn.ToString
                    ' When uiIgnoreExecStrategyDiff is checked, strategy mismatches are left in
                    ' the normal color.
                    If Not Me.uiIgnoreExecStrategyDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightStrategyColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.RightStrategyColumn.ToString
                    If Not Me.uiIgnoreExecStrategyDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftStrategyColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.LeftOrderColumn.ToString
                    ' Order values are compared as plain strings, not numbers. The order pair is
                    ' switched off by the same execution-strategy check box as the strategy pair.
                    If Not Me.uiIgnoreExecStrategyDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightOrderColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.RightOrderColumn.ToString
                    If Not Me.uiIgnoreExecStrategyDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftOrderColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.LeftUserDescriptionColumn.ToString
                    ' When uiIgnoreUserDescDiff is checked, description mismatches are not
                    ' highlighted. The same check box also governs the mirror case below.
                    If Not Me.uiIgnoreUserDescDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.RightUserDescriptionColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If

                Case Me.ConfigDifferences.BlockDifferences.RightUserDescriptionColumn.ToString
                    If Not Me.uiIgnoreUserDescDiff.Checked Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(view.GetRowCellValue(e.RowHandle, Me.ConfigDifferences.BlockDifferences.LeftUserDescriptionColumn.ToString).ToString) Then
                            e.Appearance.ForeColor = Color.Red
                        End If
                    End If
            End Select
        End If

    End Sub

    Private Sub uiPortData_PopupMenuShowing(sender As Object, _
                                            e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) _
    Handles uiPortData.PopupMenuShowing

        Me.HideContextMenuItems(e)

    End Sub

    ''' <summary>
    ''' Chooses the port-grid editor, but only when a repository item is already assigned. The
    ''' assignment and port-description columns keep their editor if AllowCopy approves. If
    ''' AllowCopy refuses, AllowQuestion decides between uiQuestionButton, which offers another way
    ''' to set the field, and uiReadonlyButtonEdit. Every other column becomes read-only.
    ''' </summary>
    Private Sub uiPortData_CustomRowCellEdit(sender As Object, _
                                             e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) _
    Handles uiPortData.CustomRowCellEdit

        If _controller IsNot Nothing AndAlso e.RepositoryItem IsNot Nothing Then
            Dim handled As Boolean = True
            Dim moreOptions As Boolean = False
            Dim direction As DifferenceReportController.CopyDirection = DifferenceReportController.CopyDirection.CopyLeft
            Select Case e.Column.FieldName
                Case colLeftAssignment.FieldName, colLeftUserDescription1.FieldName
                    direction = DifferenceReportController.CopyDirection.CopyRight

                Case colRightAssignment.FieldName, colRightUserDescription1.FieldName
                    direction = DifferenceReportController.CopyDirection.CopyLeft

                Case Else
                    ' Not in this view
                    handled = False
            End Select

            If handled Then
                Dim view As GridView = TryCast(sender, GridView)
                If view Is Nothing Then
                    Exit Sub
                End If
                Dim row As DataRow = view.GetDataRow(e.RowHandle)
                handled = _controller.AllowCopy(direction, e.Column.FieldName, row, view)
                ' The question check runs only after a copy has been refused, so an allowed copy
                ' always wins over the question button.
                If Not handled Then
                    ' Check if they can set a field.
                    moreOptions = _controller.AllowQuestion(direction, e.Column.FieldName, row, view)
                End If
            End If


            ' For columns outside the copyable set, moreOptions is still False here, so they end
            ' up with the read-only editor.
            If Not handled Then
                If moreOptions Then
                    e.RepositoryItem = uiQuestionButton
                Else
                    e.RepositoryItem = uiReadonlyButtonEdit
                End If
            End If
        End If

    End Sub

#End Region

End Class
