' Handles the events of a master grid of blocks and its detail grid of block input/output ports,
' keeping captions, colors, editors and controller data in step. Each master row expands into up
' to four detail relations, whose rows come from a DataView over the controller's IO table
' filtered by block name and, past relation 0, by port type. An edit goes from CellValueChanging,
' which sets _isEditingCell, to CellValueChanged, which pushes the user description to _controller
' and clears the flag. While an editor is open, grid refresh is switched off in ShownEditor and
' restored through EnableGridRefresh when the editor hides. Cells and headers turn red where a
' value differs from the chosen reference configuration.
Option Infer On

Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.ComponentModel.Design
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Drawing.ObjectPainter
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.Button
Imports DevExpress.XtraEditors.Repository

Partial Public Class AppConfigView
    Inherits BaseSettingsView

#Region " Private Members "

#End Region


#Region " Properties "

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Rewrites the captions of the visible File, Flash and RAM input columns in both grids from
    ''' GetSpecialCaptionMaster and GetSpecialCaptionDetail. A column is best-fitted only when its
    ''' caption actually changes, so repeated calls leave widths untouched. Hidden columns are
    ''' skipped and keep their old caption.
    ''' </summary>
    Friend Sub UpdateConfigFileNames()

        ' Each grid is checked for Nothing separately, so one can be updated without the other.
        If Not uiDataGridView Is Nothing Then
            For i As Integer = 0 To uiDataGridView.VisibleColumns.Count - 1
                ' VisibleColumns(i).AbsoluteIndex maps the visible position back to the same
                ' column in the full Columns collection.
                Dim column As GridColumn = uiDataGridView.Columns(uiDataGridView.VisibleColumns(i).AbsoluteIndex)
                If Not column Is Nothing Then
                    Select Case column.FieldName
                        Case AppConfigController.MainColumns.File_Input.ToString(), AppConfigController.MainColumns.Flash_Input.ToString(), AppConfigController.MainColumns.RAM_Input.ToString()
                            If Not GetSpecialCaptionMaster(column).Equals(column.Caption) Then
                                column.Caption = GetSpecialCaptionMaster(column)
                                column.BestFit()
                            End If
                    End Select
                End If
            Next
        End If

        If Not uiDetailGridView Is Nothing Then
            For i As Integer = 0 To uiDetailGridView.VisibleColumns.Count - 1
                Dim column As GridColumn = uiDetailGridView.Columns(uiDetailGridView.VisibleColumns(i).AbsoluteIndex)
                If Not column Is Nothing Then
                    Select Case column.FieldName
                        Case AppConfigController.MainColumns.File_Input.ToString(), AppConfigController.MainColumns.Flash_Input.ToString(), AppConfigController.MainColumns.RAM_Input.ToString()
                            If Not GetSpecialCaptionDetail(column).Equals(column.Caption) Then
                                column.Caption = GetSpecialCaptionDetail(column)
                                column.BestFit()
                            End If
                    End Select
                End If
            Next
        End If
    End Sub


#End Region


#Region " Event Handlers "
    ''' <summary>
    ''' Commits a finished master-grid edit. The block name is read from the first field of the
    ''' focused data row. The column handle picks the configuration whose main user description is
    ''' updated: 9 for File and 7 for RAM. Other columns are ignored here.
    ''' </summary>
    Private Sub uiDataGridView_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles uiDataGridView.CellValueChanged
        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing Then
            Dim BlockName As String = view.GetFocusedDataRow()(0).ToString()
            Select Case e.Column.ColumnHandle
                Case 9
                    _controller.UpdateMainUserDescription(BlockName, ConfigType.File, e.Value.ToString())
                Case 7
                    _controller.UpdateMainUserDescription(BlockName, ConfigType.RAM, e.Value.ToString())

            End Select

        End If

        ' Cleared even when no controller update happened, which ends the edit that
        ' CellValueChanging started.
        _isEditingCell = False

    End Sub

    ''' <summary>
    ''' Marks an edit in progress while the user types. The matching CellValueChanged clears it.
    ''' </summary>
    Private Sub uiDataGridView_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles uiDataGridView.CellValueChanging
        _isEditingCell = True
    End Sub

    ''' <summary>
    ''' Restores the refresh that ShownEditor switched off, once the editor closes.
    ''' </summary>
    Private Sub uiDataGridView_HiddenEditor(sender As Object, e As System.EventArgs) Handles uiDataGridView.HiddenEditor
        EnableGridRefresh()
    End Sub

    ''' <summary>
    ''' Pairs with MasterRowCollapsing. Scroll-bar handlers are registered when a collapse starts
    ''' and removed once it has finished.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowCollapsed(sender As Object, e As CustomMasterRowEventArgs) Handles uiDataGridView.MasterRowCollapsed
        RegisterScrollBarHandlers(False)
    End Sub

    Private Sub uiDataGridView_MasterRowCollapsing(sender As Object, e As MasterRowCanExpandEventArgs) Handles uiDataGridView.MasterRowCollapsing
        RegisterScrollBarHandlers(True)
    End Sub

    ''' <summary>
    ''' Sizes the columns of the detail view that the grid holds for the expanded row and relation.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowExpanded(sender As Object, e As CustomMasterRowEventArgs) Handles uiDataGridView.MasterRowExpanded
        If uiDataGridView.Columns.Count > 0 Then
            Dim view As GridView = TryCast(TryCast(uiDataGridView.GetDetailView(e.RowHandle, e.RelationIndex), GridView), GridView)
            If Not view Is Nothing Then
                view.BestFitColumns()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Supplies uiDetailGridView as the pattern view for the detail of a data row and prepares it
    ''' before the grid builds that detail. Only row handles above -1 are handled, so group rows and
    ''' other rows with negative handles get no detail setup.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowGetLevelDefaultView(sender As Object, e As MasterRowGetLevelDefaultViewEventArgs) Handles uiDataGridView.MasterRowGetLevelDefaultView

        If e.RowHandle > -1 Then

            e.DefaultView = uiDetailGridView

            Dim detailView As GridView = CType(e.DefaultView, GridView)

            ' The pattern's name carries the row handle; for example, row 3 gives
            ' "uiDataGridViewDetail3".
            detailView.Name = "uiDataGridViewDetail" & e.RowHandle


            UpdateColumnVisibility(detailView, GridTypes.Child, "", False)

            UpdateInputOutputNames(detailView)

            ' The filter key is read from the master row's User_Definitions column. Together with
            ' the relation index, the controller uses it to decide which detail rows show.
            Dim blockName As String = uiDataGridView.GetRowCellValue(e.RowHandle, AppConfigController.MainColumns.User_Definitions.ToString()).ToString()


            detailView.ActiveFilterString = _controller.GetDetailViewFilter(e.RelationIndex, blockName)

            detailView.BestFitColumns()

        End If
    End Sub
    ''' <summary>
    ''' A master row normally has four relations, indexes 0 to 3. While printing, only relation 0,
    ''' the unfiltered port list, is offered.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowGetRelationCount(sender As Object, e As MasterRowGetRelationCountEventArgs) Handles uiDataGridView.MasterRowGetRelationCount
        If _app.IsPrinting Then
            e.RelationCount = 1
        Else
            e.RelationCount = 4
        End If
    End Sub
    ''' <summary>
    ''' Relations 0 to 2 are always reported as having rows. Relation 3 is reported as having rows
    ''' only when the block has at least one output; otherwise e.IsEmpty is left as the grid set it.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowEmpty(sender As Object, e As MasterRowEmptyEventArgs) Handles uiDataGridView.MasterRowEmpty
        If (e.RelationIndex = 3) Then
            Dim blockName As String = uiDataGridView.GetRowCellValue(e.RowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
            If _controller.ACTUtils.GetBlock(blockName).OutputCount > 0 Then
                e.IsEmpty = False
            End If
        Else
            e.IsEmpty = False
        End If
    End Sub

    ''' <summary>
    ''' Builds each relation's rows as a new DataView over the block's IO table, holding only
    ''' current rows. Relation 0 lists every port of the block. Higher relations add a PortType
    ''' match on the RelationNames name of the index. For block "B1" and relation 2, the filter
    ''' reads Main_Block_Name='B1' AND PortType='&lt;name of RelationNames 2&gt;'.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowGetChildList(sender As Object, e As MasterRowGetChildListEventArgs) Handles uiDataGridView.MasterRowGetChildList
        Dim blockName As String = uiDataGridView.GetRowCellValue(e.RowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
        Dim filterOptions As String = String.Empty

        Dim DataTable As DataTable = _controller.GetIOTable(blockName)

        Select Case e.RelationIndex
            Case 0
                filterOptions = String.Format("{0}='{1}'", AppConfigController.IOColumns.Main_Block_Name, blockName)
            Case Else
                filterOptions = String.Format("{0}='{1}' AND {2}='{3}'", AppConfigController.IOColumns.Main_Block_Name, blockName, AppConfigController.IOColumns.PortType, CType(e.RelationIndex, RelationNames))
        End Select

        If e.RelationIndex > 0 Then

            filterOptions = String.Format("{0}='{1}' AND {2}='{3}'", AppConfigController.IOColumns.Main_Block_Name, blockName, AppConfigController.IOColumns.PortType, CType(e.RelationIndex, RelationNames))

        End If

        ' Each call creates a new DataView, so the detail shows the table as filtered at the
        ' moment the relation is requested.
        e.ChildList = New DataView(DataTable,
                               filterOptions,
                               String.Empty,
                               DataViewRowState.CurrentRows)

    End Sub

    ''' <summary>
    ''' Tab captions for relations 1 to 3 are the RelationNames name plus "s". Relation 0 keeps the
    ''' name the grid supplies.
    ''' </summary>
    Private Sub uiDataGridView_MasterRowGetRelationName(sender As Object, e As MasterRowGetRelationNameEventArgs) Handles uiDataGridView.MasterRowGetRelationName
        If e.RelationIndex > 0 Then
            e.RelationName = CType(e.RelationIndex, RelationNames).ToString() & "s"
        End If

    End Sub

    ''' <summary>
    ''' Styles master cells. The generic and find-highlight helpers reset the background, and text
    ''' defaults to black, before the column rules below may override them. Field names are
    ''' lower-cased on both sides, so the match ignores case.
    ''' </summary>
    Private Sub uiDataGridView_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles uiDataGridView.RowCellStyle
        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing Then
            SetGenericBackgroundColor(e)
            SetFindGridBackgroundColor(sender, e)
            Dim fieldName As String = e.Column.FieldName.ToLower()
            e.Appearance.ForeColor = System.Drawing.Color.Black

            Select Case fieldName
                ' A description cell of a block not assigned to File is painted
                ' NON_EDITABLE_COLOR. This matches ShowingEditor, which refuses to open an editor
                ' there.
                Case AppConfigController.MainColumns.File_User_Description.ToString().ToLower()
                    Dim BlockName As String = view.GetRowCellValue(e.RowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    If Not block Is Nothing Then
                        If Not block.get_IsAssigned(ConfigType.File) Then
                            e.Appearance.BackColor = NON_EDITABLE_COLOR
                        End If
                    End If
                Case AppConfigController.MainColumns.RAM_User_Description.ToString().ToLower()
                    Dim BlockName As String = view.GetRowCellValue(e.RowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    If Not block Is Nothing Then
                        If Not block.get_IsAssigned(ConfigType.RAM) Then
                            e.Appearance.BackColor = NON_EDITABLE_COLOR
                        End If
                    End If

                ' The block name turns red when the controller reports that the block's
                ' configuration differs.
                Case AppConfigController.MainColumns.Block_Name.ToString().ToLower()
                    Dim BlockName As String = view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString()
                    If _controller.IsBlockConfigurationDifferent(BlockName) Then
                        e.Appearance.ForeColor = System.Drawing.Color.Red
                    End If

                ' An input cell turns red when its text differs from the same row's value in the
                ' column named by _controller.ReferenceStrategy; that column itself is never
                ' colored. For example, if the reference names RAM_Input and a row has File_Input
                ' "A" and RAM_Input "B", the File_Input cell turns red.
                Case AppConfigController.MainColumns.File_Input.ToString().ToLower(), AppConfigController.MainColumns.Flash_Input.ToString().ToLower(), AppConfigController.MainColumns.RAM_Input.ToString().ToLower()
                    If Not e.Column.FieldName.Equals(_controller.ReferenceStrategy) Then
                        If Not view.GetRowCellValue(e.RowHandle, e.Column.FieldName).ToString().Equals(view.GetRowCellValue(e.RowHandle, _controller.ReferenceStrategy.ToString()).ToString()) Then
                            e.Appearance.ForeColor = System.Drawing.Color.Red
                        End If
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Editing starts only when the view is editable and the last recorded hit lies in a row cell.
    ''' _currentHitInfo is written by the detail grid's MouseDown handler. The checks below can only
    ''' add a cancellation, never lift the one set here.
    ''' </summary>
    Private Sub uiDataGridView_ShowingEditor(sender As Object, e As CancelEventArgs) Handles uiDataGridView.ShowingEditor
        e.Cancel = Not IsEditable OrElse _currentHitInfo Is Nothing OrElse Not _currentHitInfo.InRowCell

        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing Then
            Select Case view.FocusedColumn.FieldName
                ' File descriptions also need a loaded file and a block assigned to File, and
                ' Return stops further checks once the edit is cancelled. If the block is not
                ' found, the earlier decision stays in place.
                Case AppConfigController.MainColumns.File_User_Description.ToString()
                    If Not _controller.FileLoaded Then
                        e.Cancel = True
                        Return
                    End If
                    Dim BlockName As String = view.GetRowCellValue(view.FocusedRowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    If Not block Is Nothing Then
                        If Not block.get_IsAssigned(ConfigType.File) Then
                            e.Cancel = True
                            Return
                        End If
                    End If
                ' RAM descriptions need no loaded file, only a block assigned to RAM.
                Case AppConfigController.MainColumns.RAM_User_Description.ToString()
                    Dim BlockName As String = view.GetRowCellValue(view.FocusedRowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    If Not block Is Nothing Then
                        If Not block.get_IsAssigned(ConfigType.RAM) Then
                            e.Cancel = True
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns refresh off on both the controller and this view while an editor is open, until
    ''' HiddenEditor calls EnableGridRefresh.
    ''' </summary>
    Private Sub uiDataGridView_ShownEditor(sender As Object, e As System.EventArgs) Handles uiDataGridView.ShownEditor
        _controller.AllowGridRefresh = False
        _allowGridRefresh = False

        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing Then
            ' For the user definitions column, the editor is seeded from the block rather than the
            ' cell. The IBlock goes into the editor control's Tag, and its UserDefinitions text
            ' becomes the edit value.
            If view.FocusedColumn.FieldName = AppConfigController.MainColumns.User_Definitions.ToString() Then
                Dim BlockName As String = uiDataGridView.GetRowCellValue(view.FocusedRowHandle, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                If Not block Is Nothing Then
                    TryCast(view.ActiveEditor, Control).Tag = block
                    view.ActiveEditor.EditValue = block.UserDefinitions.ToString()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Commits a finished detail edit for one port. Absolute column 16 updates the File description
    ''' and column 14 the RAM description. Block name, port type and port number come from the
    ''' focused row. Views without a focused DataRow are skipped.
    ''' </summary>
    Private Sub uiDetailGridView_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles uiDetailGridView.CellValueChanged
        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing AndAlso Not view.GetFocusedDataRow() Is Nothing Then
            Select Case e.Column.AbsoluteIndex
                Case 14, 16
                    Dim blockName As String = view.GetFocusedRowCellValue(AppConfigController.IOColumns.Main_Block_Name.ToString()).ToString()
                    Dim ioPortType As PortType = AppConfigController.GetBlockIOType(view.GetFocusedRowCellValue(AppConfigController.IOColumns.PortType.ToString()).ToString())
                    ' CInt needs a numeric port number in the cell.
                    Dim portIndex As Integer = CInt(view.GetFocusedRowCellValue(AppConfigController.IOColumns.PortNumber.ToString()))

                    If e.Column.AbsoluteIndex = 16 Then

                        _controller.UpdateIOUserDescription(blockName, ConfigType.File, e.Value.ToString(), portIndex, ioPortType)

                    Else
                        _controller.UpdateIOUserDescription(blockName, ConfigType.RAM, e.Value.ToString(), portIndex, ioPortType)

                    End If

            End Select
        End If

        ' Cleared whichever branch ran, closing the edit that CellValueChanging started.
        _isEditingCell = False
    End Sub

    Private Sub uiDetailGridView_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles uiDetailGridView.CellValueChanging
        _isEditingCell = True
    End Sub

    ''' <summary>
    ''' Repaints the headers of the three input columns, at absolute positions 12, 10 and 8. A
    ''' header that is not the reference turns red when any row's reference value differs from that
    ''' header's counterpart value. Drawing is skipped while _initializing is set.
    ''' </summary>
    Private Sub uiDetailGridView_CustomDrawColumnHeader(sender As Object, e As ColumnHeaderCustomDrawEventArgs) Handles uiDetailGridView.CustomDrawColumnHeader
        Dim view As GridView = TryCast(sender, GridView)

        If TryCast(sender, GridView) Is Nothing OrElse TryCast(e.Column, GridColumn) Is Nothing OrElse _initializing Then
            Exit Sub
        End If
        Try
            Select Case e.Column.FieldName
                Case view.Columns(12).FieldName, view.Columns(10).FieldName, view.Columns(8).FieldName
                    ' The caption is written to both the paint info and the column, so this paint
                    ' and later ones agree. BestFit runs only when the caption changes.
                    Dim DefaultCaption As String = GetSpecialCaptionDetail(e.Column)
                    If Not DefaultCaption.Equals(e.Column.Caption) Then

                        e.Info.Caption = DefaultCaption
                        e.Column.Caption = DefaultCaption
                        e.Column.BestFit()

                    End If

                    ' ReferenceColumn picks the reference header: File is column 12, Flash 10 and
                    ' RAM 8. The reference header is never colored.
                    Dim bIsReferenceColumn As Boolean = False
                    Select Case ReferenceColumn
                        Case AppConfigView.ReferenceColumnMode.File
                            If e.Column.FieldName = view.Columns(12).FieldName Then
                                bIsReferenceColumn = True
                            End If
                        Case AppConfigView.ReferenceColumnMode.Flash
                            If e.Column.FieldName = view.Columns(10).FieldName Then
                                bIsReferenceColumn = True
                            End If
                        Case AppConfigView.ReferenceColumnMode.RAM
                            If e.Column.FieldName = view.Columns(8).FieldName Then
                                bIsReferenceColumn = True
                            End If
                    End Select

                    ' Rows are compared only when the view has rows and the controller reports
                    ' that the configuration of the focused row's block is different.
                    If Not bIsReferenceColumn AndAlso view.RowCount > 0 Then
                        Dim blockName As String = view.GetRowCellValue(view.FocusedRowHandle, view.Columns(0).FieldName).ToString
                        Dim bDiff As Boolean = _controller.ACTUtils.IsConfigDifferent(blockName)
                        If bDiff Then
                            ' The compared value columns pair with the headers: 12 with 20, 10
                            ' with 19, and 8 with 18. Each row's reference value is compared,
                            ' ignoring case, with the value paired to the painted header, and the
                            ' first mismatch turns the header red and returns. For example, with
                            ' Flash as reference and header 12, column 19 "ab" against column 20
                            ' "AB" counts as equal.
                            For i As Integer = 0 To view.RowCount - 1
                                Select Case ReferenceColumn
                                    Case AppConfigView.ReferenceColumnMode.File
                                        Dim UserDef As String = view.GetRowCellValue(i, view.Columns(20)).ToString()
                                        Dim OtherVal As String = String.Empty
                                        If e.Column.FieldName = view.Columns(10).FieldName Then
                                            OtherVal = view.GetRowCellValue(i, view.Columns(19)).ToString()
                                        Else
                                            OtherVal = view.GetRowCellValue(i, view.Columns(18)).ToString()
                                        End If
                                        If (String.Compare(UserDef, OtherVal, True) <> 0) Then
                                            e.Appearance.ForeColor = System.Drawing.Color.Red
                                            Return
                                        End If
                                    Case AppConfigView.ReferenceColumnMode.Flash
                                        Dim UserDef As String = view.GetRowCellValue(i, view.Columns(19)).ToString()
                                        Dim OtherVal As String = String.Empty
                                        If e.Column.FieldName = view.Columns(12).FieldName Then
                                            OtherVal = view.GetRowCellValue(i, view.Columns(20)).ToString()
                                        Else
                                            OtherVal = view.GetRowCellValue(i, view.Columns(18)).ToString()
                                        End If
                                        If (String.Compare(UserDef, OtherVal, True) <> 0) Then
                                            e.Appearance.ForeColor = System.Drawing.Color.Red
                                            Return
                                        End If
                                    Case AppConfigView.ReferenceColumnMode.RAM
                                        Dim UserDef As String = view.GetRowCellValue(i, view.Columns(18)).ToString()
                                        Dim OtherVal As String = String.Empty
                                        If e.Column.FieldName = view.Columns(12).FieldName Then
                                            OtherVal = view.GetRowCellValue(i, view.Columns(20)).ToString()
                                        Else
                                            OtherVal = view.GetRowCellValue(i, view.Columns(19)).ToString()
                                        End If
                                        If (String.Compare(UserDef, OtherVal, True) <> 0) Then
                                            e.Appearance.ForeColor = System.Drawing.Color.Red
                                            Return
                                        End If
                                End Select
                            Next
                        End If
                        ' Reached when no row differs or the block's configuration matches, and
                        ' restores black.
                        e.Appearance.ForeColor = System.Drawing.Color.Black
                    End If

                    ' Handled stays False, so the grid still draws the header itself with the
                    ' caption and color set above.
                    e.Handled = False

            End Select


        Catch ex As Exception
            ' A failure while painting is logged instead of escaping the paint event.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub


    ''' <summary>
    ''' Chooses editors for the File and RAM input cells of detail rows. Output ports get
    ''' _emptyRepositoryItem. Input ports get uiReadOnlyRepository when their value cannot be
    ''' edited; otherwise the column's own editor stays.
    ''' </summary>
    Private Sub uiDetailGridView_CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs) Handles uiDetailGridView.CustomRowCellEdit
        Dim CurrentRow As DataRow = CType(sender, GridView).GetDataRow(e.RowHandle)
        If (e.Column.FieldName = AppConfigController.IOColumns.File_Input.ToString() Or e.Column.FieldName = AppConfigController.IOColumns.RAM_Input.ToString()) AndAlso Not CurrentRow Is Nothing Then
            Dim ioPortType As PortType = AppConfigController.GetBlockIOType(CurrentRow(AppConfigController.IOColumns.PortType.ToString()).ToString())
            If ioPortType = PortType.Output Then
                e.RepositoryItem = _emptyRepositoryItem
                Return
            End If
            Dim BlockName As String = CurrentRow(AppConfigController.IOColumns.Main_Block_Name.ToString()).ToString()
            Dim IsReadOnly As Boolean = False
            Select Case e.Column.FieldName
                Case AppConfigController.IOColumns.File_Input.ToString()
                    ' The File column is also read-only when the controller finds no configuration
                    ' file, in addition to the assignment check below.
                    If Not _controller.ConfigurationFileExist() Then
                        IsReadOnly = True
                    End If
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    If block Is Nothing Then
                        IsReadOnly = True
                    ElseIf Not block.get_IsAssigned(ConfigType.File) Then
                        IsReadOnly = True
                    End If
                Case AppConfigController.IOColumns.RAM_Input.ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(BlockName)
                    ' A block that cannot be found makes the cell read-only.
                    If block Is Nothing Then
                        IsReadOnly = True
                    ElseIf Not block.get_IsAssigned(ConfigType.RAM) Then
                        IsReadOnly = True
                    End If
            End Select
            If IsReadOnly Then
                e.RepositoryItem = uiReadOnlyRepository
            End If
        End If
    End Sub

    Private Sub uiDetailGridView_HiddenEditor(sender As Object, e As System.EventArgs) Handles uiDetailGridView.HiddenEditor
        EnableGridRefresh()
    End Sub
    ''' <summary>
    ''' Records where the last mouse press landed, for use by ShowingEditor. A press on the group
    ''' panel clears the record, so ShowingEditor then cancels.
    ''' </summary>
    Private Sub uiDetailGridView_MouseDown(sender As Object, e As MouseEventArgs) Handles uiDetailGridView.MouseDown
        Dim hitInfo As GridHitInfo = TryCast(sender, GridView).CalcHitInfo(New Point(e.X, e.Y))
        If hitInfo.HitTest = GridHitTest.GroupPanel Then
            _currentHitInfo = Nothing
        Else
            _currentHitInfo = hitInfo
        End If
    End Sub

    ''' <summary>
    ''' A plain click on the column at absolute position 6 asks the controller to refresh that row's
    ''' port, identified by block name, port number and port type. Clicks with Ctrl held are
    ''' ignored, and row handles at or past RowCount are filtered out.
    ''' </summary>
    Private Sub uiDetailGridView_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles uiDetailGridView.RowCellClick
        Dim view As GridView = TryCast(sender, GridView)
        If Not view Is Nothing AndAlso e.RowHandle < view.RowCount Then
            If e.Column.FieldName.ToLower() = view.Columns(6).FieldName.ToLower() Then
                If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                    Dim MainBlockName As String = view.GetRowCellValue(e.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString()).ToString()
                    Dim ioPortType As PortType = AppConfigController.GetBlockIOType(view.GetRowCellValue(e.RowHandle, AppConfigController.IOColumns.PortType.ToString()).ToString())

                    Dim port As Integer = CInt(view.GetRowCellValue(e.RowHandle, AppConfigController.IOColumns.PortNumber.ToString()))
                    _controller.RefreshThisPort(MainBlockName, port, ioPortType)
                End If
            End If
        End If
    End Sub

#End Region
End Class
