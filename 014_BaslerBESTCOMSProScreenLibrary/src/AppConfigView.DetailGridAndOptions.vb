' Styles, guards and reacts to edits in the port detail grid of the application configuration
' screen, and handles the display options and form lifecycle around it. RowCellStyle paints each
' port cell: italics for outputs, a non-editable background where the block is not assigned in the
' File or RAM configuration, and red text where a value differs from the chosen reference column.
' ShowingEditor applies similar assignment rules for the focused row before an editor opens, and
' ShownEditor pauses grid refresh and loads user definitions into the editor. Selection changes
' tell the controller which ports take part in selected RAM refresh. Option checkboxes and the
' reference radio group save their choice to UserSettings and then ask the controller to refresh
' the grid. FormClosing saves the workspace and either tears down grids, handlers and cached data
' when the controller allows shutdown, or cancels the close.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraGrid.Views
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.ScreenLibrary.AppConfigController
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports Basler.BESTCOMSPro.CustomControls
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.Data
Imports System.ComponentModel
Imports Basler.ConfigSettings

Partial Public Class AppConfigView
    Inherits BaseSettingsView
    Implements IPrintable

#Region "Event Handlers"

#Region "View Event Handlers"

#Region "Grid Event Handlers"


    Private Sub uiDetailGridView_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles uiDetailGridView.RowCellStyle

        Dim lView As GridView = TryCast(sender, GridView)
        ' Row handles at or past RowCount are skipped, so GetRowCellDisplayText and
        ' GetRowCellValue are only called for handles below the view's row count.
        If (lView Is Nothing = False) AndAlso (e.RowHandle < lView.RowCount) Then

            ' The port type comes from the display text of the column at position 1, not from a
            ' named field, so reordering the detail columns changes what is read here.
            Dim blockIOType As PortType = GetBlockIOType(lView.GetRowCellDisplayText(e.RowHandle, lView.Columns(1)).ToString)

            If (blockIOType = PortType.Output) Then

                e.Appearance.Font = New Drawing.Font(e.Appearance.GetFont.FontFamily, e.Appearance.Font.Size, FontStyle.Italic)

            End If

            'Set background colors first, these will be overridden in specific cases
            'If needed.
            SetGenericBackgroundColor(e)

            ' Both flags start False, so a row whose block name is not found by ACTUtils is
            ' treated as editable in neither File nor RAM.
            Dim lInputEditable As Boolean = False
            Dim lRamEditable As Boolean = False
            Dim lblock As IBlock = _controller.ACTUtils.GetBlock(lView.GetRowCellValue(e.RowHandle, IOColumns.Main_Block_Name.ToString).ToString)
            If (lblock Is Nothing = False) Then
                lInputEditable = lblock.get_IsAssigned(ConfigType.File)
                lRamEditable = lblock.get_IsAssigned(ConfigType.RAM)
            End If

            ' AllowEdit belongs to the whole column, so after each paint it holds the value for
            ' the row styled last; ShowingEditor repeats the assignment check for the focused row.
            lView.Columns(IOColumns.File_Input.ToString).OptionsColumn.AllowEdit = lInputEditable
            lView.Columns(IOColumns.RAM_Input.ToString).OptionsColumn.AllowEdit = lRamEditable

            ' Field names are lower-cased on both sides, so these outer cases match regardless of
            ' casing.
            Select Case (e.Column.FieldName.ToLower)

                Case IOColumns.File_User_Description.ToString.ToLower()

                    ' The file user description is shaded when no configuration file exists, when
                    ' the block is not assigned in File, or when output descriptions are shown on
                    ' inputs and this row is an input.
                    If (_controller.ConfigurationFileExist = False) _
                        OrElse (lInputEditable = False) _
                        OrElse (chkUsrDescShowOutOnIn.Checked AndAlso (blockIOType = PortType.Input)) Then
                        e.Appearance.BackColor = NON_EDITABLE_COLOR
                    End If

                ' Columns at positions 12, 10 and 8 are the three compared against the reference;
                ' later code pairs them with columns 20, 19 and 18 for File, Flash and RAM.
                Case lView.Columns(12).FieldName.ToLower(),
                     lView.Columns(10).FieldName.ToLower(),
                     lView.Columns(8).FieldName.ToLower()

                    'Highlight the differences between the reference column and the current column
                    Select Case (e.Column.FieldName.ToLower)

                        Case lView.Columns(12).FieldName.ToLower()

                            If (lInputEditable = False) OrElse (_controller.ConfigurationFileExist = False) Then
                                e.Appearance.BackColor = NON_EDITABLE_COLOR
                            End If

                        Case lView.Columns(8).FieldName.ToLower()

                            If (lRamEditable = False) Then
                                e.Appearance.BackColor = NON_EDITABLE_COLOR
                            End If

                    End Select

                    ' Output ports are shaded in all three compared columns, overriding the
                    ' assignment checks above.
                    If (blockIOType = PortType.Output) Then
                        e.Appearance.BackColor = NON_EDITABLE_COLOR
                    End If

                    Dim refColumnvalue As String = String.Empty

                    ' The reference mode picks the source of the comparison value: File reads
                    ' column 20, Flash column 19, RAM column 18; any other mode leaves it empty
                    ' and no highlighting is done.
                    Select Case (ReferenceColumn)

                        Case ReferenceColumnMode.File
                            refColumnvalue = lView.GetRowCellDisplayText(e.RowHandle, lView.Columns(20))

                        Case ReferenceColumnMode.Flash
                            refColumnvalue = lView.GetRowCellDisplayText(e.RowHandle, lView.Columns(19))

                        Case ReferenceColumnMode.RAM
                            refColumnvalue = lView.GetRowCellDisplayText(e.RowHandle, lView.Columns(18))

                    End Select

                    ' With an empty reference value the foreground set earlier in this handler is
                    ' left as is.
                    If (String.IsNullOrEmpty(refColumnvalue) = False) Then

                        Dim currentValue As String = String.Empty

                        ' This inner match uses the field names without lower-casing, unlike the
                        ' outer Select.
                        Select Case (e.Column.FieldName)

                            Case lView.Columns(12).FieldName
                                currentValue = lView.GetRowCellValue(e.RowHandle, lView.Columns(20)).ToString

                            Case lView.Columns(10).FieldName
                                currentValue = lView.GetRowCellValue(e.RowHandle, lView.Columns(19)).ToString

                            Case lView.Columns(8).FieldName
                                currentValue = lView.GetRowCellValue(e.RowHandle, lView.Columns(18)).ToString

                        End Select

                        ' The comparison ignores case: reference "IN1" against current "in1"
                        ' paints black, "IN1" against "IN2" paints red. The column that is itself
                        ' the reference reads the same source column twice and so stays black.
                        If (String.IsNullOrEmpty(currentValue) = False) Then
                            If (String.Compare(refColumnvalue, currentValue, True) <> 0) Then
                                e.Appearance.ForeColor = Color.Red
                            Else
                                e.Appearance.ForeColor = Color.Black
                            End If
                        End If
                    End If

                Case lView.Columns(14).FieldName.ToLower()

                    ' Column 14 is shaded when the block is not assigned in RAM, or when output
                    ' descriptions are shown on inputs and this row is an input.
                    If Not (lRamEditable) OrElse (chkUsrDescShowOutOnIn.Checked AndAlso (blockIOType = PortType.Input)) Then
                        e.Appearance.BackColor = NON_EDITABLE_COLOR
                    End If

                Case lView.Columns(6).FieldName.ToLower()


                    ' Column 6 is restyled only while connected; when disconnected its foreground
                    ' keeps whatever the appearance already had.
                    If _app.IsConnected Then

                        Select Case _app.DeviceState.State

                            Case ccTool.DeviceState.CommunicatingPaused, ccTool.DeviceState.CommunicatingRunning
                                ' The selected flag is read as text and converted, so it must be
                                ' "True" or "False"; other text makes Convert.ToBoolean throw.
                                If (System.Convert.ToBoolean(lView.GetRowCellValue(e.RowHandle, IOColumns.RAM_Value_Selected.ToString).ToString)) Then
                                    e.Appearance.ForeColor = uiDataGridView.Appearance.SelectedRow.ForeColor
                                Else
                                    e.Appearance.ForeColor = Color.Black
                                End If

                            Case Else
                                ' In any non-communicating state the text colour is set to the
                                ' background colour, which hides the value.
                                e.Appearance.ForeColor = e.Appearance.BackColor

                        End Select

                    End If

                Case Else
                    e.Appearance.ForeColor = Color.Black

            End Select

            ' Find highlighting is applied last so it overrides every colour chosen above.
            SetFindGridBackgroundColor(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' Adding a row to the selection turns RAM refresh on for that port and removing it turns it
    ''' off; a Refresh action changes nothing.
    ''' </summary>
    Private Sub uiDetailGridView_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles uiDetailGridView.SelectionChanged

        Dim lView As GridView = TryCast(sender, GridView)
        If (lView Is Nothing = False) AndAlso (e.ControllerRow >= 0) AndAlso (e.ControllerRow < lView.RowCount) Then

            Select Case e.Action

                Case CollectionChangeAction.Add
                    Dim lBlockName As String = lView.GetRowCellValue(e.ControllerRow, IOColumns.Main_Block_Name.ToString).ToString
                    Dim lBlockIoType As PortType = GetBlockIOType(lView.GetRowCellValue(e.ControllerRow, IOColumns.PortType.ToString).ToString)
                    ' CInt throws if the port number cell is empty or not numeric.
                    Dim lPortNumber As Integer = CInt(lView.GetRowCellValue(e.ControllerRow, IOColumns.PortNumber.ToString))

                    _controller.UpdateRamRefreshState(lBlockName, lPortNumber, lBlockIoType, True)

                Case CollectionChangeAction.Remove
                    Dim lBlockName As String = lView.GetRowCellValue(e.ControllerRow, IOColumns.Main_Block_Name.ToString).ToString
                    Dim lBlockIoType As PortType = GetBlockIOType(lView.GetRowCellValue(e.ControllerRow, IOColumns.PortType.ToString).ToString)
                    Dim lPortNumber As Integer = CInt(lView.GetRowCellValue(e.ControllerRow, IOColumns.PortNumber.ToString))

                    _controller.UpdateRamRefreshState(lBlockName, lPortNumber, lBlockIoType, False)

                Case CollectionChangeAction.Refresh

            End Select


        End If

    End Sub

    Private Sub uiDetailGridView_ShowingEditor(sender As Object, e As CancelEventArgs) Handles uiDetailGridView.ShowingEditor

        ' This initial cancel is never reset to False below; the column cases can only add further
        ' reasons to cancel.
        e.Cancel = (IsEditable = False) OrElse (_currentHitInfo Is Nothing) OrElse (_currentHitInfo.InRowCell = False)

        Dim lView As GridView = TryCast(sender, GridView)
        If (lView Is Nothing = False) Then

            Select Case lView.FocusedColumn.FieldName()

                Case IOColumns.File_Input.ToString

                    Dim blockName As String = lView.GetRowCellValue(lView.FocusedRowHandle, IOColumns.Main_Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(blockName)

                    ' A missing block, a block not assigned in File, or no configuration file all
                    ' block editing of the file input.
                    If (block Is Nothing) OrElse (block.get_IsAssigned(ConfigType.File) = False) OrElse (_controller.ConfigurationFileExist = False) Then
                        e.Cancel = True
                    End If

                Case IOColumns.File_User_Description.ToString

                    Dim blockName As String = lView.GetRowCellValue(lView.FocusedRowHandle, IOColumns.Main_Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(blockName)
                    Dim blockContainsLogicFile As Boolean = False
                    If (block Is Nothing = False) Then
                        blockContainsLogicFile = block.get_IsAssigned(ConfigType.File)
                    End If
                    If (blockContainsLogicFile = False) OrElse (_controller.ConfigurationFileExist = False) Then
                        e.Cancel = True
                    ElseIf (chkUsrDescShowOutOnIn.Checked) AndAlso (GetBlockIOType(lView.GetFocusedRowCellValue(IOColumns.PortType.ToString).ToString) = PortType.Input) Then
                        e.Cancel = True
                    End If

                Case IOColumns.RAM_User_Description.ToString

                    Dim blockName As String = lView.GetRowCellValue(lView.FocusedRowHandle, IOColumns.Main_Block_Name.ToString()).ToString()
                    Dim block As IBlock = _controller.ACTUtils.GetBlock(blockName)
                    Dim blockContainsLogic As Boolean = False
                    If (block Is Nothing = False) Then
                        blockContainsLogic = block.get_IsAssigned(ConfigType.RAM)
                    End If

                    ' With output descriptions shown on inputs, RAM descriptions of input ports
                    ' are locked as well as those of unassigned blocks; otherwise only the RAM
                    ' assignment decides.
                    If (chkUsrDescShowOutOnIn.Checked) Then
                        If (blockContainsLogic = False) Then
                            e.Cancel = True
                        ElseIf (GetBlockIOType(lView.GetFocusedRowCellValue(IOColumns.PortType.ToString).ToString) = PortType.Input) Then
                            e.Cancel = True
                        End If
                    ElseIf Not (blockContainsLogic) Then
                        e.Cancel = True
                    End If

                ' The Description column can never be edited.
                Case IOColumns.Description.ToString

                    e.Cancel = True

            End Select

        End If

    End Sub

    Private Sub uiDetailGridView_ShownEditor(sender As Object, e As EventArgs) Handles uiDetailGridView.ShownEditor

        ' Refresh is switched off in both the controller and the view while an editor is open.
        _controller.AllowGridRefresh = False
        _allowGridRefresh = False

        Dim lView As GridView = TryCast(sender, GridView)
        If (lView Is Nothing = False) Then

            Select Case (lView.FocusedColumn.FieldName)

                Case (IOColumns.User_Definitions.ToString)

                    Dim blockName As String = lView.GetFocusedRowCellValue(IOColumns.Main_Block_Name.ToString).ToString
                    Dim blockIoType As PortType = GetBlockIOType(lView.GetFocusedRowCellValue(IOColumns.PortType.ToString).ToString)
                    Dim portNumber As Integer = CInt(lView.GetFocusedRowCellValue(IOColumns.PortNumber.ToString))
                    Dim port As IBlockIO = _controller.ACTUtils.GetPort(blockName, portNumber, blockIoType)

                    If (port Is Nothing = False) Then
                        ' The editor's Tag carries the IBlockIO for this row, and its value is
                        ' seeded from the port's current user definitions rather than the grid
                        ' cell.
                        CType(lView.ActiveEditor, Control).Tag = port
                        lView.ActiveEditor.EditValue = port.UserDefinitions.Value
                    End If

            End Select
        End If

    End Sub

#End Region

#Region "View Menu Event Handlers"

    Private Sub uiViewExpandAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewExpandAll.ItemClick

        'no expand all
        MessageBox.Show(ml_string(1279, "Not yet implemented."))

    End Sub

    Private Sub uiViewCollapseAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewCollapseAll.ItemClick

        ' Selected values are cleared before the details are collapsed; BeginUpdate and EndUpdate
        ' make the collapse repaint once.
        _controller.ClearSelectedValues("")

        uiDataGridView.BeginUpdate()
        uiDataGridView.CollapseAllDetails()
        uiDataGridView.EndUpdate()

    End Sub

#End Region

#End Region

    Private Sub mainCheckboxes_CheckedChanged(sender As Object, e As EventArgs)

        Dim cb As BaslerCheckBox = TryCast(sender, BaslerCheckBox)
        If (cb Is Nothing = False) Then

            ' The column name is the checkbox name without its first three characters, for example
            ' "cbxStatus" gives "Status"; a name shorter than three characters makes Substring
            ' throw.
            Dim columnName As String = cb.Name.Substring(3)
            UpdateColumnVisibility(uiDataGridView, GridTypes.Main, columnName, cb.Checked)

            ' The setting is updated when the key exists and added otherwise, so each column name
            ' has at most one entry.
            If (UserSettings.Get.AppConfigView.MainColumnsDisplayed.ContainsKey(columnName)) Then

                UserSettings.Get.AppConfigView.MainColumnsDisplayed(columnName) = cb.Checked

            Else

                UserSettings.Get.AppConfigView.MainColumnsDisplayed.Add(columnName, cb.Checked)

            End If

        End If

        ' The refresh runs even when the sender is not a BaslerCheckBox.
        _controller.RefreshGrid(False, False, String.Empty)

    End Sub

    Private Sub ioCheckboxes_CheckedChanged(sender As Object, e As EventArgs)

        Dim cb As BaslerCheckBox = TryCast(sender, BaslerCheckBox)
        ' During initialization nothing is saved or re-laid out, though the refresh at the end
        ' still runs.
        If (_initializing = False) AndAlso (cb Is Nothing = False) Then

            Dim columnName As String = cb.Name.Substring(3) 'trim cb

            If (UserSettings.Get.AppConfigView.PortColumnsDisplayed.ContainsKey(columnName)) Then

                UserSettings.Get.AppConfigView.PortColumnsDisplayed(columnName) = cb.Checked

            Else

                UserSettings.Get.AppConfigView.PortColumnsDisplayed.Add(columnName, cb.Checked)

            End If

            ' Every detail view of every master row gets the visibility change; entries where
            ' GetDetailView gives no GridView are skipped.
            For i As Integer = 0 To uiDataGridView.RowCount - 1

                For j As Integer = 0 To uiDataGridView.GetRelationCount(i) - 1

                    Dim detailView As GridView = TryCast(uiDataGridView.GetDetailView(i, j), GridView)

                    If (detailView Is Nothing = False) Then

                        UpdateColumnVisibility(detailView, GridTypes.Child, columnName, cb.Checked)

                    End If

                Next

            Next
        End If

        'Call the refresh
        _controller.RefreshGrid(False, False, String.Empty)

    End Sub

    Private Sub UpdateColumnVisibility(gridView As GridView, _
                                      gridType As GridTypes, _
                                      Optional fieldName As String = "", _
                                      Optional visible As Boolean = False)

        ' Any exception here, such as a control in the column panels that is not a BaslerCheckBox
        ' or an unknown field name, is logged and not rethrown.
        Try

            'Quick check if we just want to set one column visible or not
            If (String.IsNullOrEmpty(fieldName) = False) Then

                ' With a field name only that one column is changed, and gridType is ignored.
                gridView.Columns.Item(fieldName).Visible = visible

            Else 'Otherwise we set all the columns in a specified grid visible or not

                'Find all the columns
                Select Case (gridType)

                    Case GridTypes.Main

                        ' Each checkbox's Tag holds the field name of the column it controls.
                        For Each cb As BaslerCheckBox In loMainColumns.Controls

                            If Not (gridView.Columns.Item(cb.Tag.ToString) Is Nothing) Then
                                gridView.Columns.Item(cb.Tag.ToString).Visible = cb.Checked
                            End If

                        Next

                    Case GridTypes.Child
                        For Each cb As BaslerCheckBox In loIOColumns.Controls

                            If (gridView.Columns.Item(cb.Tag.ToString) Is Nothing = False) Then
                                gridView.Columns.Item(cb.Tag.ToString).Visible = cb.Checked
                                Dim ioCol As IOColumns
                                ' Captions are rebuilt only for tags that parse as IOColumns, with
                                ' line feeds in the header text replaced by spaces.
                                If (System.Enum.TryParse(cb.Tag.ToString, ioCol)) Then
                                    gridView.Columns.Item(cb.Tag.ToString).Caption = Replace(GetDetailColumnHeaderText(ioCol), vbLf, " ")
                                End If

                            End If

                        Next

                End Select
            End If

            ' With columns A, B and C where B is hidden, A gets visible index 0 and C gets 1.
            Dim index As Integer = 0
            For Each column As GridColumn In gridView.Columns
                'reset the visible index for all of the columns
                'The hidden columns will have a visible index of -1, and will not be correct. 
                'We need to reset so the VisibleIndex is set properly after its shown again.
                If column.Visible Then
                    column.VisibleIndex = index
                    index += 1
                End If
            Next

        Catch ex As Exception

            Log.Error(ex)

        End Try

    End Sub

    Private Sub rgInput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgInput.SelectedIndexChanged

        ' Index 0 selects Flash, 2 selects RAM, and any other index, including 1 or no selection,
        ' falls back to File.
        Select Case rgInput.SelectedIndex

            Case 0
                _controller.ReferenceColumn = IOColumns.LongFlashAsgnName
                _controller.ReferenceStrategy = MainColumns.Flash_Input

            Case 2
                _controller.ReferenceColumn = IOColumns.LongRamAsgnName
                _controller.ReferenceStrategy = MainColumns.RAM_Input

            Case Else
                _controller.ReferenceColumn = IOColumns.LongFileAsgnName
                _controller.ReferenceStrategy = MainColumns.File_Input

        End Select

        ' Headers, filters and grid are refreshed in that order only after initialization, and the
        ' chosen reference column is saved by its enum name.
        If (_initializing = False) Then

            _controller.RefreshGridHeaders()
            _controller.ApplyViewFilters()
            _controller.RefreshGrid(False, False, String.Empty)

            'Save setting
            UserSettings.Get().AppConfigView.ReferenceColumn = _controller.ReferenceColumn.ToString()

        End If

    End Sub

    Private Sub chkUsrDescShowOutOnIn_CheckedChanged(sender As Object, e As EventArgs) Handles chkUsrDescShowOutOnIn.CheckedChanged

        If (_initializing = False) Then

            UserSettings.Get.AppConfigView.ShowOutputUserDescr = chkUsrDescShowOutOnIn.Checked
            _controller.RefreshGrid(False, False, String.Empty)

        End If
    End Sub

    Private Sub chkDisplayEngineeringUnits_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayEngineeringUnits.CheckedChanged

        If (_initializing = False) Then

            UserSettings.Get.AppConfigView.ShowEngrUnits = chkDisplayEngineeringUnits.Checked

            'Update the grid manually
            _controller.ACTUtils.ShowEngineeringUnits = chkDisplayEngineeringUnits.Checked
            _controller.RefreshGrid(False, False, String.Empty)

        End If

    End Sub

    Private Sub AppConfigView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Using Me.Log.VerboseCall
            uiEdit.Enabled = False
            uiView.Enabled = False

            uiToolboxDock.Enabled = False

            'Save screen properties
            Dim screenProperties As New ScreenProperties()
            ' Screen properties are saved under the form's Name whether or not the close goes
            ' ahead.
            SerializeWorkspace(screenProperties.Properties)
            _app.AddScreenProperties(Me.Name, screenProperties)


            ' When the controller does not allow shutdown the close is cancelled and nothing below
            ' is torn down.
            If (_controller.Shutdown) Then

                _controller.ClearSelectedValues("")
                ' RAM refresh in both modes and all handlers are detached before the grids and
                ' repositories are disposed, so none of them runs against a disposed component
                ' during teardown.
                DetachRamRefreshUpdates(RamRefreshModes.Full)
                DetachRamRefreshUpdates(RamRefreshModes.Selected)

                RegisterScrollBarHandlers(True)

                RemoveHandlers()

                uiDataGridViewHelper.Dispose()
                uiDetailGridViewHelper.Dispose()

                If (uiDetailGridView Is Nothing = False) Then
                    CType(uiDetailGridView, Component).Dispose()
                    uiDetailGridView = Nothing
                End If

                If (uiDataGridView Is Nothing = False) Then
                    CType(uiDataGridView, Component).Dispose()
                End If

                ' The data source is cleared before the grid control is disposed.
                uiData.DataSource = Nothing
                CType(uiData, Component).Dispose()
                CType(uiAssignmentEditRepository, Component).Dispose()
                CType(uiReadOnlyRepository, Component).Dispose()
                CType(uiUserDefsRepository, Component).Dispose()

                If (_currentHitInfo Is Nothing = False) Then
                    If (_currentHitInfo.Column Is Nothing = False) Then
                        CType(_currentHitInfo.Column, Component).Dispose()
                    End If
                    _currentHitInfo.Clear()
                    _currentHitInfo = Nothing
                End If

                If (_userDefsDataTable Is Nothing = False) Then
                    _userDefsDataTable.Clear()
                    _userDefsDataTable.Dispose()
                    _userDefsDataTable = Nothing
                End If

                If (_emptyRepositoryItem Is Nothing = False) Then
                    CType(_emptyRepositoryItem, Component).Dispose()
                    _emptyRepositoryItem = Nothing
                End If

                If (_highlightedCells Is Nothing = False) Then
                    _highlightedCells.Clear()
                    _highlightedCells = Nothing
                End If

                ' The controller reference is dropped last because the steps above still use it.
                _controller = Nothing

            Else
                e.Cancel = True
            End If
        End Using
    End Sub

    Private Sub AppConfigView_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode

            Case Keys.F3
                uiEditFind.PerformClick()

            Case Keys.F4
                uiEditSearchGrid.PerformClick()

            Case Keys.F5
                uiViewRefreshRAMValues.PerformClick()

            Case Keys.F6
                ' Modifiers must equal Control exactly, so Ctrl+Shift+F6 refreshes the selected
                ' RAM values instead of clearing them.
                If (e.Modifiers = System.Windows.Forms.Keys.Control) Then
                    uiViewClearSelectedRAM.PerformClick()
                Else
                    uiViewRefreshSelectedRAM.PerformClick()
                End If

            Case Keys.F7
                uiEditFindNextDifference.PerformClick()

        End Select

    End Sub

    Private Sub AppConfigView_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Using Me.Log.VerboseCall()
            ' The RAM refresh panel is set up first, saved screen properties are applied only if
            ' present, and user settings are applied last.
            InitializeRamRefreshPanel()
            If Not (_app.GetScreenProperties(Me.Name) Is Nothing) Then
                ApplyScreenProperties(_app.GetScreenProperties(Me.Name))
            End If
            ApplyUserSettings()
        End Using
    End Sub

#End Region

End Class
