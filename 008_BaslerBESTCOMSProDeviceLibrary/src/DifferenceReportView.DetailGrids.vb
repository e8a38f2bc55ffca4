' Colors and captions the cells of the difference report's detail grids so that mismatches between
' the left and right configurations stand out. The port grid and block info grid each compare a
' cell with its partner column in the same row and turn the text red when the strings differ. Port
' assignment and user description comparisons are skipped while their ignore checkboxes are
' checked. The product info card view takes each card's caption from the caption column, and turns
' a field red when its value is not the same in every row of the ProductInfo table. CopyInfo
' bundles the details of one copy between the two sides.
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.BlockGroups

Partial Friend Class DifferenceReportView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the copy direction, the field name of the source column, the row handle and grid view
    ''' the copy applies to, and a validity flag.
    ''' </summary>
    Private Class CopyInfo

        Public Property CopyDirection As DifferenceReportController.CopyDirection
        Public Property FromColumnFieldName As String
        Public Property RowHandle As Integer
        Public Property View As GridView
        Public Property Valid As Boolean
    End Class

    ''' <summary>
    ''' Runs for each port grid cell as it is styled. Every Left column has a mirror Right case, so
    ''' a mismatch colors both cells: for example, port numbers "3" and "4" make the left cell red
    ''' here and the right cell red when the grid styles that column.
    ''' </summary>
    Private Sub uiPortData_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiPortData.RowCellStyle

        Dim view As GridView = TryCast(sender, GridView)

        ' Leaves an empty grid alone, so no row cell value is read.
        If view Is Nothing OrElse view.RowCount < 1 Then
            Return
        End If

        Dim Value As String
        Select Case e.Column.FieldName

            ' Port name, number and type pairs are always compared; only assignments and user
            ' descriptions can be excluded by their checkboxes.
            Case ConfigDifferences.PortDifferences.LeftPortNameColumn.ToString
                Value = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.RightPortNameColumn.ToString).ToString
                ' String.Equals is ordinal and case sensitive, so names that differ only in letter
                ' case still count as different.
                If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(Value) Then
                    e.Appearance.ForeColor = Color.Red
                End If

            Case ConfigDifferences.PortDifferences.RightPortNameColumn.ToString
                Value = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.LeftPortNameColumn.ToString).ToString
                If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString.Equals(Value) Then
                    e.Appearance.ForeColor = Color.Red
                End If

            Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ToString
                ' While the ignore-assignment box is checked, the cell keeps its default color
                ' even when the two sides differ.
                If Not uiIgnoreAssgmtDiff.Checked Then
                    Dim rightValue As String
                    Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.RightAssignmentColumn.ToString).ToString
                    If Not leftValue.Equals(rightValue) Then
                        e.Appearance.ForeColor = Color.Red
                    End If
                End If

            Case ConfigDifferences.PortDifferences.RightAssignmentColumn.ToString
                If Not uiIgnoreAssgmtDiff.Checked Then
                    Dim rightValue As String
                    Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.LeftAssignmentColumn.ToString).ToString
                    If Not leftValue.Equals(rightValue) Then
                        e.Appearance.ForeColor = Color.Red
                    End If
                End If

            Case ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ToString
                ' Same rule as the assignments, but governed by the ignore-user-description
                ' checkbox.
                If Not uiIgnoreUserDescDiff.Checked Then
                    Dim rightValue As String
                    Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ToString).ToString
                    If Not leftValue.Equals(rightValue) Then
                        e.Appearance.ForeColor = Color.Red
                    End If
                End If

            Case ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ToString
                If Not uiIgnoreUserDescDiff.Checked Then
                    Dim rightValue As String
                    Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                    rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ToString).ToString
                    If Not leftValue.Equals(rightValue) Then
                        e.Appearance.ForeColor = Color.Red
                    End If
                End If

            Case ConfigDifferences.PortDifferences.LeftPortNumberColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.RightPortNumberColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If

            Case ConfigDifferences.PortDifferences.RightPortNumberColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.LeftPortNumberColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If

            Case ConfigDifferences.PortDifferences.LeftPortTypeColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.RightPortTypeColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If

            Case ConfigDifferences.PortDifferences.RightPortTypeColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.PortDifferences.LeftPortTypeColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only the LeftValue column, matched by its literal field name, is drawn by hand, with a black
    ''' line down its right edge to separate it from the right-hand values.
    ''' </summary>
    Private Sub uiBlockInfoData_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles uiBlockInfoData.CustomDrawCell

        If e.Column.FieldName = "LeftValue" Then
            e.Graphics.DrawLine(Pens.Black, e.Bounds.Right, e.Bounds.Top, e.Bounds.Right, e.Bounds.Bottom)
            ' Because Handled is set below, the grid skips its own painting, so the text must be
            ' drawn here or the cell would show only the line.
            e.Appearance.DrawString(e.Cache, e.DisplayText, e.Bounds)
            e.Handled = True
        End If

    End Sub

    Private Sub uiBlockInfoData_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles uiBlockInfoData.PopupMenuShowing

        ' Passes the menu event to HideContextMenuItems before the block info grid shows its
        ' context menu.
        HideContextMenuItems(e)

    End Sub

    ''' <summary>
    ''' Applies the same red-on-mismatch rule as the port grid to the block value pair. It has no
    ''' ignore options and no empty-grid check.
    ''' </summary>
    Private Sub uiBlockInfoData_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiBlockInfoData.RowCellStyle
        Dim view As GridView = TryCast(sender, GridView)

        If view Is Nothing Then
            Return
        End If

        Select Case e.Column.FieldName
            Case ConfigDifferences.BlockInfo.LeftValueColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.BlockInfo.RightValueColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If
            Case ConfigDifferences.BlockInfo.RightValueColumn.ToString
                Dim rightValue As String
                Dim leftValue As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString
                rightValue = view.GetRowCellValue(e.RowHandle, ConfigDifferences.BlockInfo.LeftValueColumn.ToString).ToString
                If Not leftValue.Equals(rightValue) Then
                    e.Appearance.ForeColor = Color.Red
                End If
        End Select
    End Sub

    ''' <summary>
    '''     This functions ensures that every card has been given the name of a mondbus
    ''' </summary>
    Private Sub uiProductInfoView_CustomDrawCardCaption(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Card.CardCaptionCustomDrawEventArgs) Handles uiProductInfoView.CustomDrawCardCaption

        Dim view As DevExpress.XtraGrid.Views.Card.CardView

        view = TryCast(sender, DevExpress.XtraGrid.Views.Card.CardView)

        If view Is Nothing Then
            Return
        End If

        ' Each card's caption is read from the caption column of that card's own row.
        e.CardCaption = view.GetRowCellValue(e.RowHandle, ConfigDifferences.ProductInfo.CaptionColumn.ToString).ToString

    End Sub

    ''' <summary>
    ''' Checks if the field value is present for all modbus ports. If not, set the Appearance.ForeColor to red
    ''' </summary>
    Private Sub uiProductInfoView_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles uiProductInfoView.CustomDrawCardFieldValue
        If TypeOf sender Is DevExpress.XtraGrid.Views.Card.CardView Then
            Dim allRowsEqual As Boolean = True

            ' Compares the drawn value against the same field in every ProductInfo row, including
            ' the card's own row. With values "1.0", "1.0" and "2.0", every card sees at least one
            ' differing row, so the field turns red on all three cards.
            For Each modbusRow As ConfigDifferences.ProductInfoRow In ConfigDifferences.ProductInfo.Rows
                If Not modbusRow.Field(Of String)(e.Column.FieldName).Equals(e.CellValue.ToString) Then
                    allRowsEqual = False
                    ' One mismatch decides the result, so the scan stops there.
                    Exit For
                End If
            Next

            If Not allRowsEqual Then
                e.Appearance.ForeColor = Color.Red
            End If
        End If
    End Sub

End Class
