' Manages three parts of the application configuration view: the RAM refresh options, the
' user-definition filter checkboxes, and saving and restoring the view's workspace layout. RAM
' refresh mode flags become enable or disable calls on the shared _controller. The
' selected-refresh rate is shown in seconds in a text box and kept in milliseconds in user
' settings. Filter checkboxes are rebuilt from _deviceApp.UserDefinitions, and filter changes end
' in _controller.ApplyViewFilters, skipped while _initializing is set. SerializeWorkspace writes
' expanded blocks, checked filters, filter mode, sort order and dock panel visibility into a
' string dictionary under fixed keys, and DeSerializeWorkspace reads those same keys back.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class AppConfigView
    Inherits BaseSettingsView
    Implements IPrintable

#Region "Fields"

#End Region

#Region "Constants"
#End Region

#Region "Enumerations"
    Private Enum ReferenceColumnMode
        Flash
        File
        RAM
    End Enum

    ''' <summary>
    ''' Tells UpdateColumnVisibility whether it is working on the top-level grid or on an expanded
    ''' detail grid.
    ''' </summary>
    Private Enum GridTypes
        Main
        Child
    End Enum

    Private Enum RelationNames
        Input = 1
        Parameter = 2
        Output = 3
    End Enum

    ''' <summary>
    ''' Flags values can be combined, but None is zero, so a bitwise And test can never detect it;
    ''' that is why None is checked by equality in the refresh methods.
    ''' </summary>
    <Flags> _
    Private Enum RamRefreshModes
        None = 0
        Full = 1
        Selected = 2
    End Enum

    ''' <summary>
    ''' The numeric values double as indexes into uiFilterSelection: DeSerializeWorkspace sets
    ''' SelectedIndex = CInt(mode), and ApplyFilter treats any index above 0 as an active filter.
    ''' </summary>
    Public Enum AppViewFilterMode
        NoFilter = 0
        ShowSelected = 1
        HideSelected = 2
    End Enum
#End Region

#Region "RAM Refresh Rate"

    ''' <summary>
    ''' The text box holds seconds and the setting holds whole milliseconds, e.g. "2.5" gives 2.5 *
    ''' 1000 = 2500, and "0.0017" truncates 1.7 to 1. Text that does not convert resets the box to
    ''' "5" instead of storing a value.
    ''' </summary>
    Private Sub uiRamRefreshSelRate_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles uiRamRefreshSelRate.EditValueChanged
        Try
            Dim refreshRate As Integer = Math.Truncate(Convert.ToSingle(uiRamRefreshSelRate.Text) * 1000)
            UserSettings.Get.AppConfigView.SelectedRefreshRate = refreshRate
        Catch ex As Exception
            uiRamRefreshSelRate.Text = (5).ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Converts the stored milliseconds back to seconds for display, e.g. 5000 becomes "5". When
    ''' the refresh buttons are hidden, the selected refresh is switched straight from the checkbox
    ''' state. In config-file-only mode the whole tab is removed.
    ''' </summary>
    Private Sub InitializeRamRefreshPanel()
        'Always disable RAM refresh options if config file only
        If Not _app.ConfigFileOnly Then
            Dim refreshRate As Double = UserSettings.Get.AppConfigView.SelectedRefreshRate
            uiRamRefreshSelRate.Text = (refreshRate / 1000.0).ToString()
            If Not uiRamRefreshBtns.Visible Then
                _controller.SetRamRefreshEnable(uichkSelectedRefresh.Checked)
            End If
        Else
            XtraTabControl1.TabPages.Remove(uiRamRefreshTab)
        End If
    End Sub

    ''' <summary>
    ''' With the buttons visible, mode is handled as one exclusive value, so a combined Full Or
    ''' Selected (3) falls into Case Else and does nothing. With the buttons hidden, each flag is
    ''' tested bitwise, so a combined value enables both kinds of refresh. None detaches both in
    ''' either path.
    ''' </summary>
    Private Sub AttachRamRefreshUpdates(mode As RamRefreshModes)
        Using Log.VerboseCall
            Log.VerboseFormat("mode: {0}", mode)
            If uiRamRefreshBtns.Visible Then
                Select Case mode
                    Case RamRefreshModes.Full
                        _controller.EnableFullRefresh(True)
                    Case RamRefreshModes.Selected
                        ' Saves the rate currently in the text box before enabling, so the
                        ' controller starts with the value the user sees.
                        Dim refreshRate As Integer = Math.Truncate(Convert.ToSingle(uiRamRefreshSelRate.Text) * 1000)
                        UserSettings.Get.AppConfigView.SelectedRefreshRate = refreshRate
                        _controller.EnableSelectedRefresh(True)
                        uiRamRefreshSelLbl.Enabled = True
                        uiRamRefreshSelRate.Enabled = True
                    Case RamRefreshModes.None
                        DetachRamRefreshUpdates(RamRefreshModes.Selected)
                        DetachRamRefreshUpdates(RamRefreshModes.Full)
                    Case Else

                End Select
            Else
                If mode = RamRefreshModes.None Then
                    DetachRamRefreshUpdates(RamRefreshModes.Selected)
                    DetachRamRefreshUpdates(RamRefreshModes.Full)
                End If

                If (mode And RamRefreshModes.Full) = RamRefreshModes.Full Then
                    _controller.EnableFullRefresh(True)
                End If

                If (mode And RamRefreshModes.Selected) = RamRefreshModes.Selected Then
                    Dim refreshRate As Integer = Math.Truncate(Convert.ToSingle(uiRamRefreshSelRate.Text) * 1000)
                    UserSettings.Get.AppConfigView.SelectedRefreshRate = refreshRate
                    _controller.EnableSelectedRefresh(True)
                End If

                ' In this path the rate controls are enabled whatever mode was passed, including
                ' None.
                uiRamRefreshSelLbl.Enabled = True
                uiRamRefreshSelRate.Enabled = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors AttachRamRefreshUpdates. With the buttons visible, None does nothing, and Selected
    ''' also greys out the rate controls. With the buttons hidden, None turns both refresh kinds
    ''' off, and combined flags are tested bit by bit.
    ''' </summary>
    Private Sub DetachRamRefreshUpdates(mode As RamRefreshModes)
        Using Log.VerboseCall
            Log.VerboseFormat("mode: {0}", mode)
            If uiRamRefreshBtns.Visible Then
                Select Case mode
                    Case RamRefreshModes.None

                    Case RamRefreshModes.Full
                        _controller.EnableFullRefresh(False)

                    Case RamRefreshModes.Selected
                        uiRamRefreshSelLbl.Enabled = False
                        uiRamRefreshSelRate.Enabled = False
                        _controller.EnableSelectedRefresh(False)
                    Case Else

                End Select
            Else
                If mode = RamRefreshModes.None Then
                    _controller.EnableFullRefresh(False)
                    _controller.EnableSelectedRefresh(False)
                End If

                If (mode And RamRefreshModes.Full) = RamRefreshModes.Full Then
                    _controller.EnableFullRefresh(False)
                End If

                If (mode And RamRefreshModes.Selected) = RamRefreshModes.Selected Then
                    _controller.EnableSelectedRefresh(False)
                End If
            End If
        End Using
    End Sub
#End Region

#Region "Filters"
    ''' <summary>
    ''' Index 0 is NoFilter. Either filter mode disables the outputs checkbox, because that option
    ''' does not apply while filtering. The controller reapplies the view filters in every case.
    ''' </summary>
    Private Sub ApplyFilter()
        If uiFilterSelection.SelectedIndex > 0 Then
            chkOutputs.Enabled = False
            chkOutputs.ToolTip = MLString.ml_string(1280, "Option is not available when a filter is selected.")
        Else
            chkOutputs.Enabled = True
            chkOutputs.ToolTip = MLString.ml_string(1281, "Show/Hide the output ports")
        End If
        _controller.ApplyViewFilters()
    End Sub

    ''' <summary>
    ''' During normal operation, setting the index raises uiFilterSelection_SelectedIndexChanged,
    ''' which applies the change through ApplyFilter.
    ''' </summary>
    Friend Sub ResetFilters()
        uiFilterSelection.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Handlers are detached before the old boxes are cleared, and attached to the new boxes only
    ''' after all of them are built and unchecked. This keeps the rebuild from triggering filter
    ''' application.
    ''' </summary>
    Private Sub LoadFilters()

        For Each chk As CheckEdit In uiUserDefsList.Controls

            RemoveHandler chk.CheckedChanged, AddressOf userDefsList_CheckedChanged

        Next

        'Clear previous user definitions
        uiUserDefsList.Controls.Clear()
        _userDefsDataTable.Rows.Clear()

        Dim yLoc As Integer = 10
        ' Each definition gets a checkbox named "chk" plus its name, and SerializeWorkspace saves
        ' these names. Boxes are stacked 23 pixels apart from y = 10, so the third sits at 10 + 46
        ' = 56.
        For Each userDef As ccTool.App.UserDefinition In _deviceApp.UserDefinitions
            'Add the new check boxes
            uiUserDefsList.Controls.Add(New CheckEdit() With {.Checked = False,
                                                               .Name = String.Format("chk{0}", userDef.Name),
                                                               .Text = String.Format("{0} - {1}", userDef.Name, userDef.Description),
                                                               .Location = New Point(5, yLoc),
                                                               .Size = New Size(uiUserDefsList.Width - 10, 17),
                                                               .ToolTip = userDef.Description,
                                                               .Tag = userDef.Name})

            yLoc += 23

            'Add definitions to the data table
            Dim row As DataRow = _userDefsDataTable.NewRow()
            ' The table row uses the definition name for both Value and Description.
            row("Value") = userDef.Name
            row("Description") = userDef.Name
            _userDefsDataTable.Rows.Add(row)
        Next

        For Each chk As CheckEdit In uiUserDefsList.Controls

            AddHandler chk.CheckedChanged, AddressOf userDefsList_CheckedChanged

        Next

    End Sub

    ''' <summary>
    ''' Filters are rebuilt only when the dialog returns OK. A rebuild leaves every filter checkbox
    ''' unchecked.
    ''' </summary>
    Private Sub uiAddEditFilters_Click(sender As Object, e As EventArgs) Handles uiAddEditFilters.Click

        If UserDefinitionsDialog.ShowDialog(_app) = Windows.Forms.DialogResult.OK Then
            LoadFilters()
        End If

    End Sub

#End Region

#Region "Mouse Events"

    Private Sub chkOutputs_CheckedChanged(sender As Object, e As EventArgs) Handles chkOutputs.CheckedChanged
        ' The setting is saved even during initialization; only the reapplication of the filters
        ' waits until initialization is done and a controller exists.
        UserSettings.Get.AppConfigView.ShowOutputs = chkOutputs.Checked
        If Not _initializing AndAlso Not _controller Is Nothing Then
            _controller.ApplyViewFilters()
        End If
    End Sub

    Private Sub chkPrintAllRows_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintAllRows.CheckedChanged
        UserSettings.Get.AppConfigView.PrinterExpandAllRows = chkPrintAllRows.Checked
    End Sub

    Private Sub uiFilterSelection_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiFilterSelection.SelectedIndexChanged
        If Not _initializing AndAlso Not _controller Is Nothing Then
            ApplyFilter()
        End If
    End Sub

    ''' <summary>
    ''' Checking a definition only matters while a filter mode is active, so with NoFilter (index 0)
    ''' the grid is left alone.
    ''' </summary>
    Private Sub userDefsList_CheckedChanged(sender As Object, e As EventArgs)
        If Not _initializing AndAlso Not _controller Is Nothing Then
            'Apply the filters if we are currently filtering the grid
            If uiFilterSelection.SelectedIndex > 0 Then
                _controller.ApplyViewFilters()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a normal close or a button click keeps the edited value; any other close mode discards
    ''' it.
    ''' </summary>
    Private Sub uiUserDefsRepository_CloseUp(sender As Object, e As CloseUpEventArgs) Handles uiUserDefsRepository.CloseUp
        Select Case e.CloseMode
            Case PopupCloseMode.Normal, PopupCloseMode.ButtonClick
                e.AcceptValue = True
            Case Else
                e.AcceptValue = False
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same close modes as CloseUp. The combo's comma-joined EditValue is written to
    ''' whichever block or block IO is stored in its Tag, but only when it differs. The grid is then
    ''' refreshed for either accepted close mode.
    ''' </summary>
    Private Sub uiUserDefsRepository_Closed(sender As Object, e As ClosedEventArgs) Handles uiUserDefsRepository.Closed
        Dim editValues As String = String.Empty
        Select Case e.CloseMode
            Case PopupCloseMode.Normal, PopupCloseMode.ButtonClick
                Dim combo As CheckedComboBoxEdit = TryCast(sender, CheckedComboBoxEdit)
                If Not combo Is Nothing Then
                    editValues = combo.EditValue.ToString()
                    If TypeOf combo.Tag Is ccTool.App.IBlock Then
                        Dim block As ccTool.App.IBlock = TryCast(combo.Tag, ccTool.App.IBlock)
                        If Not block Is Nothing Then
                            If block.UserDefinitions.Value <> editValues Then
                                block.UserDefinitions.Value = editValues
                            End If
                        End If
                    ElseIf TypeOf combo.Tag Is ccTool.App.IBlockIO Then
                        Dim io As ccTool.App.IBlockIO = TryCast(combo.Tag, ccTool.App.IBlockIO)
                        If Not io Is Nothing Then
                            If io.UserDefinitions.Value <> editValues Then
                                io.UserDefinitions.Value = editValues
                            End If
                        End If
                    End If
                End If
                _controller.RefreshGrid(False, False, "")
        End Select
    End Sub

    Private Sub uiBlockGroupFilters_ItemClick(sender As Object, e As EventArgs) Handles uiBlockGroupFilters.Click
        _controller.ShowBlockGroupFilterDialog()
    End Sub

#End Region

#Region "Workspace Methods"
    ''' <summary>
    ''' Restores a saved screen by passing its stored dictionary to DeSerializeWorkspace.
    ''' </summary>
    Friend Sub ApplyScreenProperties(props As ScreenProperties)
        Using Log.VerboseCall
            DeSerializeWorkspace(props.Properties)
        End Using
    End Sub

    ''' <summary>
    ''' Add is used throughout, so the dictionary must not already contain these keys;
    ''' IDictionary.Add raises an ArgumentException on a duplicate key.
    ''' </summary>
    Protected Overrides Sub SerializeWorkspace(dict As System.Collections.Generic.IDictionary(Of String, String))
        If dict Is Nothing Then Exit Sub

        dict.Add(EXPANDED_BLOCKS, GetExpandedBlocks())

        ' Produces comma-joined checkbox names such as "chkA,chkB", or an empty string when
        ' nothing is checked.
        Dim selectedFilters As String = String.Empty
        For Each filter As CheckEdit In uiUserDefsList.Controls
            If filter.Checked Then
                If String.IsNullOrEmpty(selectedFilters) Then
                    selectedFilters = filter.Name
                Else
                    selectedFilters &= ","
                    selectedFilters &= filter.Name
                End If
            End If
        Next
        dict.Add(SELECTED_FILTERS, selectedFilters)

        ' Saves the enum name, e.g. "ShowSelected", which DeSerializeWorkspace parses back with
        ' Enum.TryParse.
        dict.Add(FILTER_MODE, Me.FilterMode.ToString)

        'Add special grid explorer view settings
        Dim sortOrderBuilder As New System.Text.StringBuilder()
        ' Each sort column is written as "FieldName:SortOrder,", e.g. "Block_Name:Ascending,", so
        ' the string ends with a comma.
        For Each sortField As DevExpress.XtraGrid.Columns.GridColumnSortInfo In uiDataGridView.SortInfo
            sortOrderBuilder.AppendFormat("{0}:{1},", sortField.Column.FieldName, sortField.SortOrder)
        Next
        dict.Add(SORT_ORDER, sortOrderBuilder.ToString())

        'Save settings for displayed panels
        For Each panel As DevExpress.XtraBars.Docking.DockPanel In Me.DockManager1.Panels
            ' Panel visibility is stored as the integer value of its enum, keyed "<panel
            ' name>.Visibility".
            dict.Add(String.Format("{0}.Visibility", panel.Name), Convert.ToInt32(panel.Visibility))
        Next
    End Sub

    ''' <summary>
    ''' Restores the state in a fixed order: panels, a reset to NoFilter, expanded blocks, filter
    ''' checkboxes, filter mode, sort order, column visibility, and a final filter pass. Exceptions
    ''' are logged rather than rethrown, and Finally always re-enables the column checkbox events,
    ''' clears _initializing and resumes layout.
    ''' </summary>
    Protected Overrides Sub DeSerializeWorkspace(dict As System.Collections.Generic.IDictionary(Of String, String))
        If dict Is Nothing Then Exit Sub
        Using Log.VerboseCall
            Try
                Dim filtersChanged As Boolean = False
                uiDataGridView.CollapseAllDetails()

                Me.SuspendLayout()

                ' While this flag is set, the checkbox and filter-selection handlers skip
                ' ApplyViewFilters, so the many control changes below do not each refilter the
                ' grid.
                _initializing = True

                ' Column checkbox events are muted so that restoring their state does not fire
                ' column updates partway through; UpdateColumnVisibility is called once instead.
                For Each chk As BaslerCheckBox In loMainColumns.Controls
                    chk.EnableCheckedChangedEvent = False
                Next
                For Each chk As BaslerCheckBox In loIOColumns.Controls
                    chk.EnableCheckedChangedEvent = False
                Next


                Dim strValue As String = String.Empty
                For Each panel As DevExpress.XtraBars.Docking.DockPanel In Me.DockManager1.Panels
                    If dict.TryGetValue(String.Format("{0}.Visibility", panel.Name), strValue) Then
                        panel.Visibility = Convert.ToInt32(strValue)
                    End If
                Next

                'DeSerialize the configuration menu settings and filter the view appropriately
                uiFilterSelection.SelectedIndex = 0
                ApplyFilter()

                If dict.TryGetValue(EXPANDED_BLOCKS, strValue) Then
                    ExpandSelectedBlocks(strValue)
                End If

                Dim selectedFilters() As String

                ' All boxes are cleared first, then each saved name is matched exactly against a
                ' checkbox Name. Names with no matching box are ignored, and an empty saved string
                ' leaves every box unchecked.
                If dict.TryGetValue(SELECTED_FILTERS, strValue) Then
                    selectedFilters = strValue.Split(CChar(","))
                    'Clear all filters
                    For Each filter As CheckEdit In uiUserDefsList.Controls
                        filter.Checked = False
                    Next

                    'Check only the filters which were selected
                    For Each selectedFilter As String In selectedFilters
                        For Each filter As CheckEdit In uiUserDefsList.Controls
                            If filter.Name.Equals(selectedFilter) Then
                                filter.Checked = True
                                Exit For
                            End If
                        Next
                    Next
                End If


                'DeSerialize the associated filter mode

                If dict.TryGetValue(FILTER_MODE, strValue) Then
                    ' If several comma-separated values parse, the last one wins, e.g.
                    ' "HideSelected" sets index 2. filtersChanged is set only when a parse
                    ' succeeds.
                    For Each modeValue As String In strValue.Split(CChar(","))
                        Dim modeEnumValue As AppViewFilterMode
                        If [Enum].TryParse(modeValue, modeEnumValue) Then
                            uiFilterSelection.SelectedIndex = CInt(modeEnumValue)
                            filtersChanged = True
                        End If
                    Next
                End If


                'DeSerialize the column sort order
                If dict.TryGetValue(SORT_ORDER, strValue) Then
                    ' The trailing comma produces an empty last group, which has no ':' and is
                    ' skipped. Parsed entries are added to whatever sort is already on the grid.
                    Dim sortGroups() As String = strValue.Split(CChar(","))
                    For Each sortGroup In sortGroups
                        Dim sortInfo() As String = sortGroup.Split(CChar(":"))
                        If sortInfo.Count() > 1 Then
                            Dim sortOrder As DevExpress.Data.ColumnSortOrder = Nothing
                            If [Enum].TryParse(sortInfo(1), sortOrder) Then
                                uiDataGridView.SortInfo.Add(New DevExpress.XtraGrid.Columns.GridColumnSortInfo(uiDataGridView.Columns(sortInfo(0)), sortOrder))
                            End If
                        End If
                    Next
                End If

                'Make sure hidden columns stay hidden
                UpdateColumnVisibility(uiDataGridView, GridTypes.Main, "", False)

                'Also update the visibility for any expanded detailed grids
                For ndx As Integer = 0 To uiDataGridView.DataRowCount - 1
                    ' Detail grids that are already expanded get the same column visibility, using
                    ' the relation index each one is shown with.
                    If uiDataGridView.GetMasterRowExpanded(uiDataGridView.GetVisibleRowHandle(ndx)) Then
                        Dim relationIndex As Integer = uiDataGridView.GetVisibleDetailRelationIndex(ndx)
                        UpdateColumnVisibility(uiDataGridView.GetDetailView(ndx, relationIndex), GridTypes.Child, "", False)
                    End If
                Next


                'Reapply the filters
                If filtersChanged = True Then
                    ApplyFilter()
                End If

                ' Records the restored dictionary as this screen's properties, keyed by the form
                ' name.
                _app.AddScreenProperties(Me.Name, New ScreenProperties(dict))
            Catch ex As Exception
                Log.Error(ex)
            Finally
                For Each chk As BaslerCheckBox In loMainColumns.Controls
                    chk.EnableCheckedChangedEvent = True
                Next
                For Each chk As BaslerCheckBox In loIOColumns.Controls
                    chk.EnableCheckedChangedEvent = True
                Next

                _initializing = False
                Me.ResumeLayout()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds entries like "[Pump]:1," for each expanded row: the block name in brackets, then the
    ''' detail relation shown. ExpandSelectedBlocks parses this format.
    ''' </summary>
    Private Function GetExpandedBlocks() As String
        Dim blockBuilder As New System.Text.StringBuilder()

        For ndx As Integer = 0 To uiDataGridView.DataRowCount - 1
            If uiDataGridView.GetMasterRowExpanded(uiDataGridView.GetVisibleRowHandle(ndx)) Then
                Dim blockName As String = uiDataGridView.GetRowCellValue(ndx, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                Dim relationIndex As Integer = uiDataGridView.GetVisibleDetailRelationIndex(ndx)
                blockBuilder.AppendFormat("[{0}]:{1},", blockName, relationIndex)
            End If
        Next

        Return blockBuilder.ToString()
    End Function

    ''' <summary>
    ''' Marshals itself onto the UI thread through Invoke when called from another thread.
    ''' "[Pump]:1," parses to the key "[Pump]" with relation 1, and the row whose Block_Name is Pump
    ''' is expanded on relation 1. A listed block with no parsed index is expanded with -1.
    ''' </summary>
    Private Sub ExpandSelectedBlocks(blockList As String)
        If InvokeRequired Then
            Invoke(New ExpandSelectedBlocksDelegate(AddressOf ExpandSelectedBlocks), blockList)
        Else
            uiDataGridView.CollapseAllDetails()
            If Not String.IsNullOrEmpty(blockList) Then
                Dim relationDict As System.Collections.Generic.Dictionary(Of String, Integer) = New System.Collections.Generic.Dictionary(Of String, Integer)
                Dim blockListArray() As String = blockList.Split(CChar(","))
                For Each blockEntry As String In blockListArray
                    Dim blockEntryArray() As String = blockEntry.Split(CChar(":"))
                    If blockEntryArray.Count > 1 Then
                        relationDict.Add(blockEntryArray(0), blockEntryArray(1))
                    End If
                Next
                For ndx As Integer = 0 To uiDataGridView.DataRowCount - 1
                    Dim blockName As String = uiDataGridView.GetRowCellValue(ndx, AppConfigController.MainColumns.Block_Name.ToString()).ToString()
                    ' This is a substring test on the bracketed name, so the brackets keep "Pump"
                    ' from matching inside "[Pump2]".
                    If blockList.Contains(String.Format("[{0}]", blockName)) Then
                        Dim relationIndex As Integer = 0
                        If Not relationDict.TryGetValue(String.Format("[{0}]", blockName), relationIndex) Then
                            relationIndex = -1
                        End If
                        uiDataGridView.SetMasterRowExpandedEx(ndx, relationIndex, True)
                    End If
                Next

            End If

        End If
    End Sub

    ''' <summary>
    ''' Signature matches ExpandSelectedBlocks so it can be passed to Invoke.
    ''' </summary>
    Private Delegate Sub ExpandSelectedBlocksDelegate(blockList As String)

#End Region

End Class
