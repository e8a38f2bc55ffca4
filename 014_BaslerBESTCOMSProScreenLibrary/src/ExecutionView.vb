' Shows a block execution grid and a configuration comparison grid for the File, Flash or RAM
' configuration that the controller supplies, and turns clicks and menu commands into controller
' calls. Initialize must run first: it sets the controller, the app interfaces, the edit rights
' and the per-type menu state, and every other handler reads these. A mouse-down on the main grid
' stores the hit info in _currentHitInfo, and the click, context-menu and dialog handlers then
' read that stored hit. RefreshGrid rebuilds the main table through the controller, keeps the
' scroll and focus, and sets _isRefreshing so that other grid events are ignored while it runs.
' The view also writes the grids to print links and saves the reference checkbox and the
' Modified-By checkbox in the workspace dictionary.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrintingLinks
Imports System.Threading

Public Class ExecutionView
    Inherits BaseSettingsView
    Implements IPrintable

    ''' <summary>
    ''' Raised by Generate with InProgress before it builds the print document, and with Failed if
    ''' building the document throws.
    ''' </summary>
    Friend Event ReportProgress(sender As Object, obj As IPrintable.Progress) Implements MainLibrary.IPrintable.ReportProgress
    '****************************************************************
    ' Constants
    '****************************************************************
    Private Const REFERENCE_COLUMN As String = "ReferenceColumn"

#Region "Private Variables"
    ''' <summary>
    ''' App set in Initialize; it supplies the device type, device state, configuration names and
    ''' developer-mode flag.
    ''' </summary>
    Private _app As IApplication
    ''' <summary>
    ''' The same object as _app, cast once so the find handlers can call the find-in-window members
    ''' directly.
    ''' </summary>
    Private _findApp As IFindInWindowApp
    Private _controller As ExecutionController
    ''' <summary>
    ''' True when the controller's security level is above 1; the reorder and executions-per-cycle
    ''' commands are enabled only when this is True.
    ''' </summary>
    Private _isEditable As Boolean = False
    ''' <summary>
    ''' Hit info from the last mouse-down on the main grid that happened outside a refresh; the
    ''' context menu, dialogs and click handler all read the row and column from it.
    ''' </summary>
    Private _currentHitInfo As GridHitInfo = Nothing
    ''' <summary>
    ''' Cleared while chkModifiedBy_CheckedChanged changes a column's visibility, so the grid
    ''' handlers do not write that change back to the checkbox.
    ''' </summary>
    Private _allowSync As Boolean = True ' Global variable used to allow sync between the grid column allowance
    ''' <summary>
    ''' Lock object held only while _isRefreshing is written in RefreshGrid.
    ''' </summary>
    Private _lock As New Object
    ''' <summary>
    ''' True while RefreshGrid rebuilds the table; mouse-down, click and cell-style handling are
    ''' skipped during that time.
    ''' </summary>
    Private _isRefreshing As Boolean = False
    ''' <summary>
    ''' Index of the first row users can act on; Initialize sets it to 1 for RAM, which excludes row
    ''' 0 from the context menu, reorder lists, block-name lookups and executions-per-cycle.
    ''' </summary>
    Private _firstRow As Integer = 0
#End Region

    '****************************************************************
    ' Interaction with Presenter Methods
    '****************************************************************
#Region "Interaction with Presenter Methods"
    ''' <summary>
    ''' Throws if the app does not support find-in-window, so every later _findApp call can assume
    ''' the interface is there. It turns off all find targets and the execution-time tools, then
    ''' turns on only the ones the configuration type allows. Base initialization runs last, after
    ''' the menus are set.
    ''' </summary>
    Public Overrides Sub Initialize(controller As BaseController)
        _app = controller.App
        If Not TypeOf (_app) Is IFindInWindowApp Then
            Throw New Exception(ml_string(991, "Operation not valid for this device."))
        End If

        'To avoid multiple casting of app from IApplication to IFindInWindowApp.
        _findApp = TryCast(_app, Basler.BESTCOMSPro.MainLibrary.IFindInWindowApp)

        ' TryCast gives Nothing for a controller of another type, and the next statements would
        ' then fail, so callers must pass an ExecutionController.
        _controller = TryCast(controller, ExecutionController)

        'optimization
        _isEditable = _controller.SecurityLevel > 1 'This should happen in the beginning since we have to follow security in this screen.

        ' Start with every cross-window find target disabled; the Select below enables only the
        ' targets that apply to the current configuration type.
        cmExecutionFile.Enabled = False
        cmExecutionRAM.Enabled = False
        cmExecutionFlash.Enabled = False
        uiToolsResetExecutionTimes.Visibility = BarItemVisibility.Never
        uiToolsRefreshExecutionTimes.Visibility = BarItemVisibility.Never
        cmSetExecutionsPerCycle.Visible = False

        'INITIALIZE CONFIG SELECTOR...do not reverse order without considering the reference checkbox behavior.
        Select Case _controller.ConfigurationType
            Case ConfigType.File
                ' When the app works only with configuration files, there is no device RAM or
                ' Flash to jump to, so the diagram targets for those are disabled as well.
                If Not _app.ConfigFileOnly Then
                    cmExecutionRAM.Enabled = True
                    cmExecutionFlash.Enabled = True
                Else
                    cmDiagramFlash.Enabled = False
                    cmDiagramRAM.Enabled = False
                End If
                cmSetExecutionsPerCycle.Visible = True
            Case ConfigType.Flash
                Me.cmExecutionFile.Enabled = True
                Me.cmExecutionRAM.Enabled = True
                Me.cmReorder.Visible = False
                Me.uiToolsReorder.Visibility = BarItemVisibility.Never
            Case ConfigType.RAM
                ' In RAM mode row 0 is excluded from user actions; CustomDrawCell also hides that
                ' row's sort-order text.
                _firstRow = 1
                Me.cmExecutionFile.Enabled = True
                Me.cmExecutionFlash.Enabled = True
                Me.cmSetExecutionsPerCycle.Visible = True
                Me.uiToolsRefreshExecutionTimes.Visibility = BarItemVisibility.Always
                Me.uiToolsRefreshExecutionTimes.Enabled = True
                If _controller.SecurityLevel > 1 Then
                    Me.uiToolsResetExecutionTimes.Visibility = BarItemVisibility.Always
                    Me.uiToolsResetExecutionTimes.Enabled = True
                Else
                    Me.uiToolsResetExecutionTimes.Visibility = BarItemVisibility.Never
                    Me.uiToolsResetExecutionTimes.Enabled = False
                End If
        End Select

        ' The RAM execution limit editor appears only in developer mode on a RAM view, and starts
        ' with the controller's current MaxSliceTime.
        If _app.ProgramData.InDeveloperMode AndAlso _controller.ConfigurationType = ConfigType.RAM Then
            uiRamExecutionLimitGroup.Visible = True
            uiRamExecutionLimit.EditValue = _controller.ExeViewUtils.MaxSliceTime
        Else
            uiRamExecutionLimitGroup.Visible = False
        End If

        ' Below security level 5 the limit value can still be shown but not edited.
        If _app.SecurityLevel < 5 Then
            uiRamExecutionLimit.Enabled = False
        End If

        MyBase.Initialize(controller, DockManager1)
    End Sub

    ''' <summary>
    ''' Read-only view of _isEditable; it is recomputed when SecurityLevelChanged runs.
    ''' </summary>
    Public ReadOnly Property IsEditable() As Boolean
        Get
            Return _isEditable
        End Get
    End Property


#End Region

    '****************************************************************
    ' View Methods
    '****************************************************************
#Region "View Methods"

    ''' <summary>
    ''' Used by RefreshGrid to marshal itself onto the UI thread through Invoke.
    ''' </summary>
    Friend Delegate Sub RefreshGridDelegate()

    ''' <summary>
    ''' F3 runs the same action as the Tools Find menu item.
    ''' </summary>
    Private Sub ExecutionView_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F3
                uiToolsFind.PerformClick()
        End Select

    End Sub
    ''' <summary>
    ''' Sets the column widths of the execution and configuration grids.
    ''' </summary>
    Friend Sub AdjustDataGridColumnWidths()
        ' Columns whose field name is numeric are execution-slot columns and get a narrow minimum
        ' width; the block-name and sort-order columns are matched by the controller's header
        ' text.
        For Each column As BandedGridColumn In uiDataGridView.Columns
            If IsNumeric(column.FieldName) Then
                column.MinWidth = 30
            ElseIf column.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString) Then
                column.MinWidth = 100
            ElseIf column.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.SortOrder.ToString) Then
                column.MinWidth = 50
            End If
        Next
        ' The configuration grid sets a fixed Width, while the main grid above sets only MinWidth,
        ' so users can still widen its columns.
        For Each column As DevExpress.XtraGrid.Columns.GridColumn In uiConfigurationGridView.Columns
            If IsNumeric(column.FieldName) Then
                column.Width = 30
            ElseIf column.FieldName = _controller.GetColumnHeaderText(ExecutionController.ConfigGridColumns.Configuration.ToString) Then
                column.Width = 100
            End If
        Next
    End Sub
    ''' <summary>
    ''' Binds tables to data from the execution controller's tables.
    ''' Generates a grid column for each execution slot found by
    ''' the address calculator methods.
    ''' </summary>
    ''' <param name="ds">Dataset containing the execution tables.</param>
    ''' <remarks></remarks>
    Friend Sub BindData(ds As DataSet)
        ' Table 0 feeds the main execution grid and table 1 feeds the configuration grid, so the
        ' dataset must hold both tables in that order.
        uiDataGrid.DataSource = ds.Tables(0)
        uiConfigurationGrid.DataSource = ds.Tables(1)
    End Sub

    ''' <summary>
    ''' Finds the specified information and Highlights the rows within the Execution view.
    ''' </summary>
    ''' <param name="info"> Find Information having the Item name to be searched.</param>
    ''' <remarks></remarks>
    Friend Sub Find(info As IFindInWindowApp.FindInfo)
        ' found becomes True only when the matching row is found and the request is for a Block. A
        ' match for another find type stops the loop with found still False, so the not-found
        ' message is shown.
        Dim found As Boolean = False
        For i As Integer = 0 To uiDataGridView.RowCount - 1
            ' Compares against the block-name cell of each row; a row whose cell value is Nothing
            ' would fail on ToString.
            If info.BlockName = uiDataGridView.GetRowCellValue(i, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString)).ToString Then
                If info.FindObjectType = IFindInWindowApp.FindType.Block Then
                    uiDataGridView.TopRowIndex = i
                    uiDataGridView.FocusedRowHandle = i
                    ' Focuses the third column of the matched row so the focus colour marks it.
                    uiDataGridView.FocusedColumn = uiDataGridView.Columns(2)
                    'In order to show green color in the background use .focusedcolumn instead Of .selectcell
                    found = True
                End If
                Exit For
            End If
        Next

        If found = False Then
            CustomMessageBoxController.ShowMessage(Me, ml_string(1296, "The selected block, input or output is either not assigned or not visible in this window."), "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End If

    End Sub

    Friend Function GetConfigurationPanelCaption() As String
        Return uiConfigurationPanel.Text
    End Function

    ''' <summary>
    ''' Reads a cell in the main grid by the controller's header text for the given column and
    ''' returns it as a string.
    ''' </summary>
    Friend Function GetDataGridViewCellValue(rowHandle As Integer, column As ExecutionController.MainColumns) As String
        Return uiDataGridView.GetRowCellValue(rowHandle, _controller.GetColumnHeaderText(column.ToString)).ToString
    End Function

    ''' <summary>
    ''' Transfers the reference checkbox selection to the controller.
    ''' </summary>
    ''' <returns>configtype of referenced configuration.</returns>
    Friend Function GetReferencedConfigType() As ConfigType
        ' Checks Flash first, then File, then RAM, so if more than one box is checked the earliest
        ' one wins. NA is returned and a trace line is written when none is checked.
        Dim ct As ConfigType = ConfigType.NA
        If uiFlash.Checked Then
            ct = ConfigType.Flash
        ElseIf uiFile.Checked Then
            ct = ConfigType.File
        ElseIf uiRam.Checked Then
            ct = ConfigType.RAM
        Else
            Trace.WriteLine("Error getting referenced config type checkbox selection")
        End If

        Return ct
    End Function

    ''' <summary>
    ''' The enum value is converted to an integer column index, so the MainColumns order must match
    ''' the grid's column order. The column is hidden and also taken off the customization form, so
    ''' users cannot show it again.
    ''' </summary>
    Friend Sub HideColumnFromUsers(column As ExecutionController.MainColumns)
        uiDataGridView.Columns(column).Visible = False
        uiDataGridView.Columns(column).OptionsColumn.ShowInCustomizationForm = False
    End Sub

    ''' <summary>
    ''' Same as the overload above, but for the configuration grid and its column enum.
    ''' </summary>
    Friend Sub HideColumnFromUsers(column As ExecutionController.ConfigGridColumns)
        uiConfigurationGridView.Columns(column).Visible = False
        uiConfigurationGridView.Columns(column).OptionsColumn.ShowInCustomizationForm = False
    End Sub

    ''' <summary>
    ''' Recomputes edit rights after a security change. The limit group is shown only in developer
    ''' mode at level 5 or above, and this check does not look at the configuration type.
    ''' </summary>
    Friend Sub SecurityLevelChanged()
        _isEditable = _controller.SecurityLevel > 1
        uiRamExecutionLimitGroup.Visible = (_app.ProgramData.InDeveloperMode AndAlso _controller.SecurityLevel >= 5)
    End Sub

    ''' <summary>
    ''' Swaps the main grid's data source for a new table.
    ''' </summary>
    Friend Sub RebindMainTable(table As DataTable)
        Me.uiDataGrid.DataSource = table
    End Sub

    ''' <summary>
    ''' Called from other threads, so it re-enters through Invoke. A call that arrives while a
    ''' refresh is running returns at once instead of queuing another refresh.
    ''' </summary>
    Friend Sub RefreshGrid()
        If Me.InvokeRequired Then
            Me.Invoke(New RefreshGridDelegate(AddressOf RefreshGrid))
        Else
            If _isRefreshing = False Then
                SyncLock (_lock)
                    _isRefreshing = True
                End SyncLock
                uiDataGrid.BeginUpdate()
                With uiDataGridView
                    'remember scrollbars
                    Dim firstRow As Integer = .TopRowIndex
                    Dim focusedRow As Integer = .FocusedRowHandle
                    Dim focusedColIndex As Integer = -1
                    If .FocusedColumn IsNot Nothing Then
                        focusedColIndex = .FocusedColumn.VisibleIndex
                    End If
                    Dim scrollBar As Integer = .LeftCoord

                    ' Detaches the grid before the controller rebuilds the main table with
                    ' RefreshMainTableData(True).
                    uiDataGrid.DataSource = Nothing
                    _controller.RefreshMainTableData(True)

                    With uiDataGridView
                        ' Restores the focused row and top row by their saved numbers, not by row
                        ' content. If the rebuilt table has a different order, a different block
                        ' may end up focused.
                        .FocusedRowHandle = focusedRow
                        .TopRowIndex = firstRow
                        If focusedColIndex > -1 Then
                            .FocusedColumn = .GetVisibleColumn(focusedColIndex)
                        End If
                        .LeftCoord = scrollBar
                    End With

                    ' Re-announces the last hit to the controller so its selection-dependent state
                    ' follows the new data. A hit without a column borrows the restored focused
                    ' column.
                    If _currentHitInfo IsNot Nothing Then
                        If _currentHitInfo.Column Is Nothing AndAlso uiDataGridView.FocusedColumn IsNot Nothing Then
                            _currentHitInfo.Column = uiDataGridView.FocusedColumn
                        End If
                        If _currentHitInfo.Column IsNot Nothing Then
                            _controller.ItemSelected(_currentHitInfo.RowHandle, _currentHitInfo.Column.FieldName)
                        End If
                    End If
                End With
                uiDataGrid.EndUpdate()

                ' Column widths are refitted after EndUpdate so they match the new contents.
                uiDataGridView.BestFitColumns()


                SyncLock (_lock)
                    _isRefreshing = False
                End SyncLock
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the configuration panel's caption text.
    ''' </summary>
    ''' <param name="caption">Text to set the caption.</param>
    ''' <remarks></remarks>
    Friend Sub SetConfigurationPanelCaption(caption As String)
        uiConfigurationPanel.Text = caption
    End Sub

    ''' <summary>
    ''' Both sort columns are ascending; the primary gets SortIndex 0 and the secondary 1, so rows
    ''' are ordered by the primary and ties are ordered by the secondary.
    ''' </summary>
    Friend Sub SetDataGridViewSortOrder(primarySortColumn As ExecutionController.MainColumns, secondarySortColumn As ExecutionController.MainColumns)
        uiDataGridView.Columns(primarySortColumn).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        uiDataGridView.Columns(primarySortColumn).SortIndex = 0
        uiDataGridView.Columns(secondarySortColumn).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        uiDataGridView.Columns(secondarySortColumn).SortIndex = 1
    End Sub

    Friend Sub SetHeaderCaption(caption As String)
        ' The caption is applied only when one of the three reference checkboxes is checked; if
        ' none is checked, the header keeps its old text.
        If uiFile.Checked Then
            uiHeader.Caption = caption
        ElseIf uiFlash.Checked Then
            uiHeader.Caption = caption
        ElseIf uiRam.Checked Then
            uiHeader.Caption = caption
        End If
    End Sub

    ''' <summary>
    ''' Marshals the controller value to the checkbox selection.
    ''' </summary>
    ''' <param name="configType"></param>
    ''' <remarks></remarks>
    Friend Sub SetReferencedConfigType(configType As ConfigType)
        ' Checking a box raises its CheckedChanged handler, which also updates the controller's
        ' ReferencedConfigType and refreshes the configuration grid. Values other than the three
        ' types only write a trace line.
        Select Case configType
            Case ConfigType.File
                uiFile.Checked = True
            Case ConfigType.RAM
                uiRam.Checked = True
            Case ConfigType.Flash
                uiFlash.Checked = True
            Case Else
                Trace.WriteLine("Error Getting Configuration Type")
        End Select
    End Sub

#End Region

    '****************************************************************
    ' View Event Handlers
    '****************************************************************
#Region "View Event Handlers"
    ''' <summary>
    ''' Opens Block Properties dialog box for the required block.
    ''' </summary>
    Private Sub cmBlockProperties_Click(sender As Object, e As EventArgs) Handles cmBlockProperties.Click
        ' objectType is only assigned when the block is found, and the dialog opens only when
        ' propString is not empty, so an unassigned objectType is never passed to the dialog.
        Dim propString As String
        Dim objectType As SelectedItemTypes
        If _currentHitInfo IsNot Nothing Then
            ' Negative row handles are not data rows, so no block can be looked up for them.
            If _currentHitInfo.RowHandle < 0 Then
                Exit Sub
            End If

            Using dlg As New BlockPropertiesDialog
                propString = String.Empty
                'configgrid
                Dim blkName As String = _
                    uiDataGridView.GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(AppConfigController.MainColumns.Block_Name.ToString)).ToString
                Dim app_Block As Basler.BESTCOMSPro.ccTool.App.Block = TryCast(_controller.ExeViewUtils.GetBlock(blkName), Basler.BESTCOMSPro.ccTool.App.Block)
                If app_Block IsNot Nothing Then
                    propString = app_Block.Properties
                    objectType = SelectedItemTypes.Block
                End If
                If propString.Length > 0 Then
                    dlg.ShowDialog(Me, _controller.App, propString, objectType)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Shows the help for the block of the clicked row.
    ''' </summary>
    Private Sub cmHelpOnBlock_Click(sender As Object, e As EventArgs) Handles cmHelpOnBlock.Click
        ' GetBlockName returns an empty string for a missing hit or a row before _firstRow, and in
        ' that case no help window opens.
        Dim blockName As String = GetBlockName(_currentHitInfo)
        If Not String.IsNullOrEmpty(blockName) Then
            Call New BlockHelpView().Show(Me, _app, blockName)
        End If
    End Sub

    ''' <summary>
    ''' Opens the reorder dialog with the current block order.
    ''' </summary>
    Private Sub cmReorder_Click(sender As Object, e As EventArgs) Handles cmReorder.Click, uiToolsReorder.ItemClick
        ' CTS devices use their own reorder dialog; both branches pass the same list of block
        ' names in the grid's current row order, starting at _firstRow.
        If _app.DeviceType = DeviceTypes.CTS Then
            Using dlg As New ReorderDialog_CTS
                Dim currentOrder As New List(Of String)
                For rowIndex As Integer = _firstRow To uiDataGridView.RowCount - 1
                    currentOrder.Add(uiDataGridView.GetRowCellValue(rowIndex, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString)).ToString)
                Next
                dlg.ShowDialog(_controller, currentOrder)
            End Using
        Else
            Using dlg As New ReorderDialog
                Dim currentOrder As New List(Of String)
                For rowIndex As Integer = _firstRow To uiDataGridView.RowCount - 1
                    currentOrder.Add(uiDataGridView.GetRowCellValue(rowIndex, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString)).ToString)
                Next
                dlg.ShowDialog(_controller, currentOrder)
            End Using
        End If

    End Sub

    Private Sub cmRightClickMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmRightClickMenu.Opening

        'First check for which pane it is opened
        If (_currentHitInfo Is Nothing) OrElse (_currentHitInfo.RowHandle < Me._firstRow) Then
            e.Cancel = True
            Exit Sub
        End If

        Dim blockName As String = GetBlockName(_currentHitInfo)
        Dim cellIsEditable As Boolean = False

        If Not String.IsNullOrEmpty(blockName) Then
            ' Asks the block whether its execution strategy can be edited in this configuration
            ' type.
            cellIsEditable = _controller.GetBlock(blockName).IsExecutionStrategyEditable(_controller.ConfigurationType)
        End If

        Dim isExeColumnSelected As Boolean = False
        If _currentHitInfo.Column IsNot Nothing AndAlso IsNumeric(_currentHitInfo.Column.FieldName) Then
            isExeColumnSelected = True
        End If

        ' Flash hides the reorder and executions-per-cycle items. File enables them based on edit
        ' rights. RAM also requires the device to be online, for example being offline disables
        ' both items even at a high security level.
        Select Case _controller.ConfigurationType

            Case ConfigType.Flash
                cmReorder.Visible = False
                cmSetExecutionsPerCycle.Visible = False
            Case ConfigType.File
                cmReorder.Visible = True
                cmReorder.Enabled = _isEditable
                ' Executions-per-cycle needs all three conditions: edit rights, a block whose
                ' strategy can be edited, and a click on a numeric execution-slot column.
                cmSetExecutionsPerCycle.Enabled = _isEditable And cellIsEditable And isExeColumnSelected
            Case ConfigType.RAM
                If _app.DeviceState.State = ccTool.DeviceState.Online Then
                    cmReorder.Enabled = _isEditable
                    cmSetExecutionsPerCycle.Enabled = _isEditable And cellIsEditable And isExeColumnSelected
                Else
                    cmReorder.Enabled = False
                    cmSetExecutionsPerCycle.Enabled = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Opens the Set Executions Per Cycle dialog for the selected exe slot.
    ''' </summary>
    Private Sub cmSetExecutionsPerCycle_Click(sender As Object, e As EventArgs) Handles cmSetExecutionsPerCycle.Click

        If _currentHitInfo IsNot Nothing Then

            If _currentHitInfo.RowHandle < Me._firstRow Then
                Exit Sub
            End If

            Using dlg As New ExecutionsPerCycleDialog()

                Dim blkName As String = _
                    uiDataGridView.GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(AppConfigController.MainColumns.Block_Name.ToString)).ToString
                Dim app_Block As Basler.BESTCOMSPro.ccTool.App.Block = TryCast(_controller.ExeViewUtils.GetBlock(blkName), Basler.BESTCOMSPro.ccTool.App.Block)
                Dim exeSlot As Integer = -1

                If _currentHitInfo.Column IsNot Nothing AndAlso IsNumeric(_currentHitInfo.Column.FieldName) Then
                    ' Slot columns are named with 1-based numbers, while the dialog takes a
                    ' 0-based slot, so column "3" becomes slot 2.
                    exeSlot = CInt(_currentHitInfo.Column.FieldName) - 1
                End If

                ' The dialog opens only when the block is found and the click was on a slot
                ' column.
                If (app_Block IsNot Nothing) AndAlso (exeSlot > -1) Then
                    dlg.ShowDialog(Me, _controller, app_Block, exeSlot)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Shared by all find targets. Each menu item's Tag holds the target controller name and type,
    ''' and the block name comes from the last clicked row.
    ''' </summary>
    Private Sub FindInWindowItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmExecutionFile.Click, cmExecutionRAM.Click, cmExecutionFlash.Click, cmDiagramRAM.Click, cmDiagramFlash.Click, cmDiagramFile.Click, cmAppConfiguration.Click
        Dim info As IFindInWindowApp.FindInfo
        info = New IFindInWindowApp.FindInfo
        ' Requests a block-level find with no port, so FindInWindow looks for the block itself.
        info.FindCanceled = False
        info.FindObjectType = IFindInWindowApp.FindType.Block
        info.BlockName = uiDataGridView.GetRowCellValue(_currentHitInfo.RowHandle, uiDataGridView.Columns(_controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString))).ToString
        info.PortType = PortType.None
        info.PortNumber = -1
        info.ControllerNameAndType = TryCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag.ToString

        _findApp.FindInWindow(info)
    End Sub

    ''' <summary>
    ''' Disables the reorder menus depending on the configtype.
    ''' </summary>
    Private Sub ToolsMenu_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsMenu.ItemClick
        ' Recomputes the Tools item states each time the menu is clicked. In RAM mode reordering
        ' also needs the device to be online, and resetting execution times needs security above
        ' 1.
        Select Case _controller.ConfigurationType
            Case ConfigType.Flash
                uiToolsReorder.Enabled = False
                uiToolsResetExecutionTimes.Enabled = False
                uiToolsRefreshExecutionTimes.Enabled = False
            Case ConfigType.File
                uiToolsReorder.Enabled = _isEditable
                uiToolsResetExecutionTimes.Enabled = False
                uiToolsRefreshExecutionTimes.Enabled = False
            Case ConfigType.RAM
                uiToolsReorder.Enabled = _isEditable And _app.DeviceState.State = ccTool.DeviceState.Online
                If _controller.SecurityLevel > 1 Then
                    uiToolsResetExecutionTimes.Visibility = BarItemVisibility.Always
                    uiToolsResetExecutionTimes.Enabled = True
                Else
                    uiToolsResetExecutionTimes.Visibility = BarItemVisibility.Never
                    uiToolsResetExecutionTimes.Enabled = False
                End If
        End Select
    End Sub

    Private Sub uiToolsRefreshExecutionTimes_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsRefreshExecutionTimes.ItemClick
        ' Rebuilds the grid so the execution times it shows are read again.
        RefreshGrid()
    End Sub

    Private Sub uiConfigurationGridView_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiConfigurationGridView.RowCellStyle
        ' The controller decides each configuration-grid cell's font colour.
        _controller.SetFontColor(sender, e)
    End Sub

    Private Sub uiConfigurationsResetExecutionTimes_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsResetExecutionTimes.ItemClick
        ' Resets the timers through the controller, then refreshes so the grid shows the values
        ' after the reset.
        _controller.ExeViewUtils.ResetExecutionTimers()
        RefreshGrid()
    End Sub

    Private Sub uiEditFind_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsFind.ItemClick
        Dim window As IFindInWindowApp.AvailableWindows

        ' Maps the configuration type to the matching find window. An unknown type writes a trace
        ' line and opens no dialog.
        Select Case _controller.ConfigurationType
            Case ConfigType.File
                window = IFindInWindowApp.AvailableWindows.ExecutionFile
            Case ConfigType.Flash
                window = IFindInWindowApp.AvailableWindows.ExecutionFlash
            Case ConfigType.RAM
                window = IFindInWindowApp.AvailableWindows.ExecutionRAM
            Case Else
                Trace.WriteLine(ml_string(1297, "Error getting config type."))
                Exit Sub
        End Select

        ' The dialog's result is passed straight to FindInWindow.
        Dim info As IFindInWindowApp.FindInfo = _findApp.FindDialog(window)

        _findApp.FindInWindow(info)
    End Sub

    Private Sub uiDataGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiDataGrid.MouseDown
        ' Hit info is not updated during a refresh, so a click made then acts on the previous hit.
        If _isRefreshing = False Then
            'Getting the exact location of mouse click.
            _currentHitInfo = uiDataGridView.CalcHitInfo(New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub uiDataGridView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiDataGridView.Click
        ' A click on an execution-slot cell of an editable row sends a 0-based slot to the
        ' controller, for example column "2" gives slot 1. Any other click refreshes the grid,
        ' which puts back the displayed state.
        If _currentHitInfo.Column IsNot Nothing AndAlso _isRefreshing = False Then
            If IsNumeric(_currentHitInfo.Column.FieldName) Then
                If CBool(uiDataGridView.GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Editable.ToString))) = True Then
                    ' The wait cursor is shown only while SetExecutionSlot runs; if it throws, the
                    ' cursor is not reset.
                    Me.Cursor = Cursors.WaitCursor
                    _controller.SetExecutionSlot(uiDataGridView.GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString)).ToString, CInt(_currentHitInfo.Column.FieldName) - 1)
                    Me.Cursor = Cursors.Default
                Else
                    RefreshGrid()
                End If
            Else
                RefreshGrid()
            End If

        End If

    End Sub

    Private Sub uiDataGridView_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiDataGridView.RowCellStyle
        ' Cell styling is skipped while the table is rebuilt.
        If _isRefreshing = False Then
            _controller.SetFontColor(sender, e)
        End If

    End Sub

    Private Sub uiDataGridView_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles uiDataGridView.CustomDrawCell
        ' In RAM views, row 0's sort-order text is drawn in its own background colour so it does
        ' not show.
        If _controller IsNot Nothing AndAlso _controller.ConfigurationType = ConfigType.RAM AndAlso e.Column IsNot Nothing Then
            If e.Column.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.SortOrder.ToString) AndAlso e.RowHandle = 0 Then
                e.Appearance.ForeColor = e.Appearance.BackColor
            End If
        End If

    End Sub

    Private Sub uiDataGridView_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles uiDataGridView.CustomDrawColumnHeader
        If e.Column IsNot Nothing Then
            ' Clears the bounds of the sort-glyph element so no sort arrow is drawn, then draws
            ' the header and marks it handled so the default painter does not draw it again.
            For Each element As DevExpress.Utils.Drawing.DrawElementInfo In CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).InnerElements
                If TypeOf (element.ElementPainter) Is DevExpress.Utils.Drawing.SortedShapeObjectPainter Then
                    CType(element.ElementInfo, DevExpress.Utils.Drawing.GraphicsInfoArgs).Bounds = Rectangle.Empty
                End If
            Next

            e.Painter.DrawObject(e.Info) 'draw the content
            e.Handled = True 'suppress default painter

        End If

    End Sub

    Private Sub uiDataGridView_RowCellDefaultAlignment(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellAlignmentEventArgs) Handles uiDataGridView.RowCellDefaultAlignment
        If _controller IsNot Nothing Then
            ' Aligns the sort-order column to the near edge.
            If e.Column IsNot Nothing AndAlso e.Column.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.SortOrder.ToString) Then
                e.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
            End If
        End If
    End Sub

    Private Sub uiSetRamExecutionLimit_Click(sender As System.Object, e As System.EventArgs) Handles uiSetRamExecutionLimit.Click
        ' Convert.ToInt32 throws on text that is not a number. An empty EditValue gives 0, which
        ' is then written as the limit.
        _controller.ExeViewUtils.MaxSliceTime = Convert.ToInt32(uiRamExecutionLimit.EditValue)
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Sets the controller's referenced config type to flash if flash checkbox is selected.  
    ''' </summary>
    Private Sub uiFlash_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uiFlash.CheckedChanged
        ' Only the box being checked changes the controller; when a box is unchecked, nothing
        ' happens. The _controller check covers events raised before Initialize runs.
        If uiFlash.Checked AndAlso _controller IsNot Nothing Then
            _controller.ReferencedConfigType = ConfigType.Flash
            uiConfigurationGridView.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Sets the controller's referenced config type to file if file checkbox is selected.  
    ''' </summary>
    Private Sub uiFile_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uiFile.CheckedChanged
        If uiFile.Checked AndAlso _controller IsNot Nothing Then
            _controller.ReferencedConfigType = ConfigType.File
            uiConfigurationGridView.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Sets the controller's referenced config type to ram if file ram is selected.  
    ''' </summary>
    Private Sub uiRam_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uiRam.CheckedChanged
        If uiRam.Checked AndAlso _controller IsNot Nothing Then
            _controller.ReferencedConfigType = ConfigType.RAM
            uiConfigurationGridView.RefreshData()
        End If
    End Sub


    ''' <summary>
    ''' Uses fixed column positions 3 and 1, so it depends on Mod By being at those positions in the
    ''' two grids.
    ''' </summary>
    Friend Sub SyncModifiedByWithCheckbox()
        uiDataGridView.Columns(3).Visible = chkModifiedBy.Checked
        uiConfigurationGridView.Columns(1).Visible = chkModifiedBy.Checked


    End Sub

    ''' <summary>
    ''' Sync between the mod by column in datagridview and the chkModifiedBy checkbox visibility
    ''' </summary>
    Private Sub chkModifiedBy_CheckedChanged(sender As Object, e As EventArgs) Handles chkModifiedBy.CheckedChanged
        ' Finds each grid's Mod By column by header text and sets its visibility to the checkbox
        ' state, with _allowSync off so the column handlers do not echo the change back to the
        ' checkbox.
        Dim chkbx As CheckBox = TryCast(sender, CheckBox)
        If chkbx IsNot Nothing Then
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In uiDataGridView.Columns
                If column.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.Mod_By.ToString) Then
                    _allowSync = False
                    column.Visible = chkbx.Checked
                    _allowSync = True
                    Exit For
                End If
            Next
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In uiConfigurationGridView.Columns
                If column.FieldName = _controller.GetColumnHeaderText(ExecutionController.ConfigGridColumns.Mod_By.ToString) Then
                    _allowSync = False
                    column.Visible = chkbx.Checked
                    _allowSync = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sync between the mod by column in datagridview and the chkModifiedBy checkbox visibility
    ''' </summary>
    Private Sub uiDataGridView_ColumnPositionChanged(sender As Object, e As EventArgs) Handles uiDataGridView.ColumnPositionChanged
        ' Copies the Mod By column's visibility to the checkbox, but only when sender is a grid
        ' column and no checkbox-driven change is in progress.
        Dim dgColumn As DevExpress.XtraGrid.Columns.GridColumn = TryCast(sender, DevExpress.XtraGrid.Columns.GridColumn)
        If dgColumn IsNot Nothing Then
            If _allowSync Then
                If dgColumn.FieldName = _controller.GetColumnHeaderText(ExecutionController.MainColumns.Mod_By.ToString) Then
                    chkModifiedBy.Checked = dgColumn.Visible
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sync between the mod by column in datagridview and the chkModifiedBy checkbox visibility
    ''' </summary>
    Private Sub uiConfigurationGridView_ColumnPositionChanged(sender As Object, e As EventArgs) Handles uiConfigurationGridView.ColumnPositionChanged
        ' The same sync as the handler above, for the configuration grid's Mod By column.
        Dim dgColumn As DevExpress.XtraGrid.Columns.GridColumn = TryCast(sender, DevExpress.XtraGrid.Columns.GridColumn)
        If dgColumn IsNot Nothing Then
            If _allowSync Then
                If dgColumn.FieldName = _controller.GetColumnHeaderText(ExecutionController.ConfigGridColumns.Mod_By.ToString) Then
                    chkModifiedBy.Checked = dgColumn.Visible
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns an empty string for a missing hit or a row before _firstRow. Otherwise it reads the
    ''' block-name cell of the hit row.
    ''' </summary>
    Private Function GetBlockName(hitInfo As GridHitInfo) As String
        Dim blockName As String = String.Empty
        If hitInfo IsNot Nothing AndAlso hitInfo.RowHandle >= Me._firstRow Then
            blockName = uiDataGridView.GetRowCellValue(hitInfo.RowHandle, _controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString)).ToString
        End If
        Return blockName
    End Function

#Region "IPrintable"
    ''' <summary>
    ''' Token set through the printing interface; this class only stores it.
    ''' </summary>
    Public Property CancelToken As CancellationToken Implements IPrintable.CancelToken

    ''' <summary>
    ''' An unknown configuration type throws before any progress is raised. Document errors are
    ''' caught and reported through a Failed progress event instead of being rethrown.
    ''' </summary>
    Public Sub Generate(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.Generate
        Dim progressMessage As String = String.Empty
        Dim reportName As String = String.Empty

        Select Case _controller.ConfigurationType
            Case ConfigType.File
                progressMessage = ml_string(1341, "Printing File Execution View")
                reportName = ml_string(1342, "File Execution View")
            Case ConfigType.Flash
                progressMessage = ml_string(1343, "Printing Flash Execution View")
                reportName = ml_string(1344, "Flash Execution View")
            Case ConfigType.RAM
                progressMessage = ml_string(1345, "Printing RAM Execution View")
                reportName = ml_string(1346, "RAM Execution View")
            Case Else
                Throw New NotImplementedException(String.Format(ml_string(1338, "Unrecognized configuration type ({0})"), _controller.ConfigurationType))
        End Select

        RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.InProgress, .Message = progressMessage})

        Try
            ' Only the main execution grid is printed; the configuration grid is not included.
            link.Component = uiDataGrid
            link.CreateDocument()
        Catch ex As Exception
            Dim errorMessage As String = String.Format(ml_string(1347, "An error occurred generating the {0} report."), reportName)
            RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.Failed, .Message = errorMessage})
        End Try
    End Sub

    ''' <summary>
    ''' No custom scaling is applied, which matches HasCustomScaling returning False.
    ''' </summary>
    Public Sub ApplyCustomScaling(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.ApplyCustomScaling
    End Sub

    Public Function HasCustomScaling() As Boolean Implements IPrintable.HasCustomScaling
        Return False
    End Function

    ''' <summary>
    ''' Builds the configuration name, a line break, and the type in parentheses, for example name
    ''' "Gen1" in RAM gives "Gen1" and then "(RAM Configuration)" on the next line. For an unknown
    ''' type both parts stay empty, so the title is just a line break and "()".
    ''' </summary>
    Public Function GetReportTitle() As String Implements IPrintable.GetReportTitle
        Dim configName As String = String.Empty
        Dim configTypeName As String = String.Empty

        Select Case _controller.ConfigurationType
            Case ConfigType.File
                configName = _app.FileConfigName
                configTypeName = ml_string(524, "File Configuration")
            Case ConfigType.RAM
                configName = _app.RAMConfigName
                configTypeName = ml_string(525, "RAM Configuration")
            Case ConfigType.Flash
                configName = _app.FlashConfigName
                configTypeName = ml_string(526, "Flash Configuration")
        End Select

        Return String.Format("{0}{1}({2})", configName, Environment.NewLine, configTypeName)
    End Function
#End Region

#Region "Workspace"
    ''' <summary>
    ''' Saves the reference type's enum name and the checkbox state, keyed by the checkbox control's
    ''' Name. Dictionary Add throws if either key is already present.
    ''' </summary>
    Protected Overrides Sub SerializeWorkspace(dict As IDictionary(Of String, String))
        If dict IsNot Nothing Then
            dict.Add(REFERENCE_COLUMN, GetReferencedConfigType().ToString)
            dict.Add(chkModifiedBy.Name, chkModifiedBy.Checked.ToString)
        End If
    End Sub

    Protected Overrides Sub DeSerializeWorkspace(dict As IDictionary(Of String, String))
        If dict IsNot Nothing Then
            Try
                ' Unknown keys are ignored. A reference value that matches no enum name is
                ' skipped, and the checkbox keeps its current state.
                For Each kvp As KeyValuePair(Of String, String) In dict
                    Select Case kvp.Key
                        Case REFERENCE_COLUMN
                            ' Matches the saved name against each ConfigType name, because the
                            ' value was saved with ToString.
                            For Each ct As ConfigType In [Enum].GetValues(GetType(ConfigType))
                                If ct.ToString = kvp.Value Then
                                    SetReferencedConfigType(ct)
                                    Exit For
                                End If
                            Next
                        Case chkModifiedBy.Name
                            ' A value that is not a valid boolean throws; the exception is logged
                            ' and the remaining entries are not read.
                            chkModifiedBy.Checked = Convert.ToBoolean(kvp.Value)
                    End Select
                Next
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End If
    End Sub
#End Region

End Class
