Imports System.ComponentModel
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Basler.ConfigSettings

Partial Public Class AppConfigView
    Inherits BaseSettingsView

    Private Sub chkFullInputOutputNames_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles chkFullInputOutputNames.CheckedChanged
        ' The setting is stored before the names are rebuilt. Only detail views that already exist
        ' are updated, since GetDetailView returns Nothing for details that have not been created.
        UserSettings.Get.AppConfigView.ShowFullNames = chkFullInputOutputNames.Checked 'update this when the user selects a Show name option
        ' DataRowCount covers data rows only, so group rows are never visited here.
        For i As Integer = 0 To uiDataGridView.DataRowCount - 1 'loop through each record
            For r As Integer = 0 To uiDataGridView.GetRelationCount(i) - 1 'get the child relationships
                Dim detailView As GridView = TryCast(uiDataGridView.GetDetailView(i, r), GridView)
                If detailView IsNot Nothing Then
                    UpdateInputOutputNames(detailView)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' When moving the mouse over the panel show scroll bar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub uiOptionsDock_MouseMove(sender As Object, e As MouseEventArgs)
        ' Focus only moves while this view is activated, so hovering over the panel does not pull
        ' focus from another window.
        If Me.IsActivated Then
            Dim panel As DockPanel = TryCast(sender, DockPanel)
            If panel IsNot Nothing AndAlso Not panel.Focused Then
                Me.sclPropertiesScrollbar.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When clicking on the assignment in the grid, show the dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiAssignmentEditRepository_ButtonClick(sender As Object, e As ButtonPressedEventArgs) _
        Handles uiAssignmentEditRepository.ButtonClick
        ' This uses the hit saved by the last uiData_MouseDown. Only the File and RAM input
        ' columns open the assign dialog, so the Flash input button does nothing here.
        If _currentHitInfo IsNot Nothing AndAlso _currentHitInfo.Column IsNot Nothing Then
            Select Case _currentHitInfo.Column.FieldName
                Case AppConfigController.IOColumns.File_Input.ToString()
                    ShowAssignInputDialog(ConfigType.File)
                Case AppConfigController.IOColumns.RAM_Input.ToString()
                    ShowAssignInputDialog(ConfigType.RAM)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' function that gets triiger when display option changes.
    ''' It will set the XtraTabControl1 multiline property to show muliline options
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiTabOrientation_CheckedChanged(sender As Object, e As EventArgs) Handles uiTabOrientation.CheckedChanged
        XtraTabControl1.MultiLine = CType(uiTabOrientation.Checked, DevExpress.Utils.DefaultBoolean)
        UserSettings.Get.AppConfigView.ShowSingleTabRow = uiTabOrientation.Checked 'save the setting 
    End Sub


    ''' <summary>
    ''' When the mouse is clicked on the view, save the row info for the
    ''' row that the click ocurred on
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiData_MouseDown(sender As Object, e As MouseEventArgs) Handles uiData.MouseDown
        Dim focusView As GridView = Nothing
        Dim grid As GridControl = TryCast(sender, GridControl)
        focusView = TryCast(grid.FocusedView, GridView)
        Dim ghti As GridHitInfo = focusView.CalcHitInfo(New Point(e.X, e.Y))
        Dim ht As GridHitTest = ghti.HitTest
        ' A press on any grid element turns grid refresh off until uiData_MouseUp turns it back
        ' on. A press on empty space (HitTest None) leaves the flag as it was, so the data can't
        ' refresh while the user is clicking a cell.
        If ht <> GridHitTest.None Then _controller.AllowGridRefresh = False

        ' In a detail (port) view, a press on a column header clears the saved hit info. The
        ' context menu and the menu handlers then treat the click as if nothing were selected.
        If focusView.IsDetailView Then
            If ht = GridHitTest.Column Then
                _currentHitInfo = Nothing
            Else
                _currentHitInfo = ghti
            End If
        Else
            _currentHitInfo = ghti
        End If
    End Sub

    ''' <summary>
    ''' After completing a mouseclick, then enable grid refresh
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiData_MouseUp(sender As Object, e As MouseEventArgs) Handles uiData.MouseUp
        _controller.AllowGridRefresh = True
    End Sub

    ''' <summary>
    ''' When the hot tracking handler is registered
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiData_ViewRegistered(sender As Object, e As ViewOperationEventArgs) Handles uiData.ViewRegistered
        ' This runs each time the grid registers a view, including detail views created when a row
        ' is expanded.
        RegisterScrollBarHandlers(False)
    End Sub

    ''' <summary>
    ''' Pressing a toolbar also pauses grid refresh, the same way a press in the grid does.
    ''' </summary>
    Private Sub BarMouseDown(sender As Object, e As MouseEventArgs)
        _controller.AllowGridRefresh = False
    End Sub

    Private Sub BarMouseUp(sender As Object, e As MouseEventArgs)
        _controller.AllowGridRefresh = True
    End Sub

    ''' <summary>
    ''' Refreshes all the open ports aand then repopulates the screen with RAM values
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiViewRefreshRAMValues_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles uiViewRefreshRAMValues.ItemClick
        ' Pending messages are processed first so the screen repaints before the blocking refresh
        ' starts.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        ' Ports are refreshed before RAM values are read, so the values come from the refreshed
        ' ports.
        _controller.ACTUtils.RefreshAllPorts()
        _controller.RefreshRamValues()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens up the find options and searches for the name selected
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiEditFind_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles uiEditFind.ItemClick
        Dim findInfo As IFindInWindowApp.FindInfo = _
                _findApp.FindDialog(IFindInWindowApp.AvailableWindows.AppConfigView)
        _findApp.FindInWindow(findInfo)
    End Sub

    ''' <summary>
    ''' Disables the toolbar button to search for differences then enables it.
    ''' It simulates needing time to find all the differences
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiEditFindDifferences_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles uiEditFindDifferences.ItemClick
        ' The Enabled check and the disable guard against a second run while one is in progress.
        ' Finally re-enables the button even when the search throws.
        If uiEditFindDifferences.Enabled Then
            Try
                uiEditFindDifferences.Enabled = False
                _controller.FindConfigDifferences(Me)
            Finally
                uiEditFindDifferences.Enabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disables the toolbar button to search for next differences then enables it.
    ''' It simulates needing time to find all the differences
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiEditFindNextDifference_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles uiEditFindNextDifference.ItemClick
        ' Same reentry guard as for Find Differences, for stepping to the next difference.
        If uiEditFindNextDifference.Enabled Then
            Try
                uiEditFindNextDifference.Enabled = False
                _controller.FindNextDifference(Me)
            Finally
                uiEditFindNextDifference.Enabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears all the highlights and set the focus to the uiDataGridView
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiClearHighlights_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles uiClearHighlights.ItemClick
        ClearHighlights()
        ' Focus goes back to the grid so keyboard navigation continues there after the highlights
        ' are cleared.
        uiDataGridView.Focus()
    End Sub

    Private Sub uiEditSearchGrid_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiEditSearchGrid.ItemClick
        If _controller IsNot Nothing Then _controller.ShowSearchDialog()
    End Sub

    ''' <summary>
    ''' Exports the active grid to a Excel spreadsheet
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiExport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiExport.ItemClick
        If _controller IsNot Nothing Then _controller.ExportToXLS()
    End Sub

    ''' <summary>
    ''' Collect the blocks associated with the selected rows and
    ''' refresh the RAM values for all the ports on those blocks
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiViewRefreshSelectedRAM_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewRefreshSelectedRAM.ItemClick
        _controller.RefreshSelectedRamValues()
    End Sub

    ''' <summary>
    ''' This routine clears selection in all detail views.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiViewClearSelectedRAM_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiViewClearSelectedRAM.ItemClick
        ClearAllDetailViewSelections()
    End Sub

    ''' <summary>
    ''' Will display the main context menu. Will base on the current area
    ''' in the grid, which context menu to use.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmMainContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmMainContextMenu.Opening
        Try
            Dim bEditable As Boolean
            Dim mView As GridView

            mView = TryCast(uiData.FocusedView, GridView)

            ' The menu is cancelled when there is no saved hit, no column, or a negative row
            ' handle. XtraGrid uses negative handles for group and special rows, which have no
            ' block or port behind them.
            If _currentHitInfo Is Nothing OrElse _currentHitInfo.Column Is Nothing OrElse _currentHitInfo.RowHandle < 0 Then
                'if current hititinfo is nothing dont display menu
                e.Cancel = True

            Else

                ' Copying into RAM from a File or Flash column needs both a live connection (not
                ' ConfigFileOnly) and an editable view.
                bEditable = Not _app.ConfigFileOnly AndAlso IsEditable

                'RAM assignment is only enabled if fiobject is not configfileonly 
                mnuRAMAssignment.Enabled = Not _app.ConfigFileOnly AndAlso _app.SecurityLevel >= 3

                mnuFileAssignment.Enabled = _controller.App.SecurityLevel >= 3

                'enable editing engineering units
                mnuEngineeringUnits.Enabled = IsEditable

                ' The focused column sets the copy direction. A RAM column can only copy to File,
                ' a File column only to RAM, and a Flash column to both. Any other column turns
                ' off every copy item, pan to connection and engineering units.
                Select Case mView.FocusedColumn.FieldName
                    Case AppConfigController.MainColumns.RAM_Input.ToString, AppConfigController.MainColumns.RAM_User_Description.ToString
                        'gets context ram
                        mnuCopyToRAM.Enabled = False
                        mnuCopyDescriptionToRAM.Enabled = False
                        mnuCopyToFile.Enabled = True
                        mnuCopyDescriptionToFile.Enabled = True
                        'enables pan to connections for only the input column
                        If mView.FocusedColumn.FieldName = AppConfigController.MainColumns.RAM_Input.ToString Then
                            mnuPanToConnection.Enabled = True
                        End If
                    Case AppConfigController.MainColumns.File_Input.ToString, AppConfigController.MainColumns.File_User_Description.ToString
                        'gets context file
                        mnuCopyToRAM.Enabled = bEditable
                        mnuCopyDescriptionToRAM.Enabled = bEditable
                        mnuCopyToFile.Enabled = False
                        mnuCopyDescriptionToFile.Enabled = False
                        'enables pan to connections for only the input column
                        If mView.FocusedColumn.FieldName = AppConfigController.MainColumns.File_Input.ToString Then
                            mnuPanToConnection.Enabled = True
                        End If
                    Case AppConfigController.MainColumns.Flash_Input.ToString, AppConfigController.MainColumns.Flash_User_Description.ToString
                        'gets context flash
                        mnuCopyToRAM.Enabled = bEditable
                        mnuCopyDescriptionToRAM.Enabled = bEditable
                        mnuCopyToFile.Enabled = True
                        mnuCopyDescriptionToFile.Enabled = True
                        'enables pan to connections for only the input column
                        If mView.FocusedColumn.FieldName = AppConfigController.MainColumns.Flash_Input.ToString Then
                            mnuPanToConnection.Enabled = True
                        End If
                    Case Else
                        mnuCopyToRAM.Enabled = False
                        mnuCopyDescriptionToRAM.Enabled = False
                        mnuCopyToFile.Enabled = False
                        mnuCopyDescriptionToFile.Enabled = False
                        mnuPanToConnection.Enabled = False
                        mnuEngineeringUnits.Enabled = False
                End Select

                ' Visibility follows the port type of the detail row. Outputs hide copy and
                ' assignment, parameters hide pan to connection, and all other types show
                ' everything.
                If mView.IsDetailView Then
                    ' The port type is lowercased so the match does not depend on the case stored
                    ' in the cell.
                    Dim portTypeText As String = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString.ToLower
                    Select Case portTypeText
                        Case "output"
                            mnuHelpOnInput.Text = MLString.ml_string(1202, "Help on Output...")
                            mnuProperties.Text = MLString.ml_string(990, "Output Properties...")
                            mnuCopyToFile.Visible = False
                            mnuCopyToRAM.Visible = False
                            mnuFileAssignment.Visible = False
                            mnuRAMAssignment.Visible = False
                            mnuPanToConnection.Visible = True
                            mnuEngineeringUnits.Visible = True
                        Case "parameter"
                            mnuHelpOnInput.Text = MLString.ml_string(1123, "Help on Input...")
                            mnuProperties.Text = MLString.ml_string(989, "Input Properties...")
                            mnuCopyToFile.Visible = True
                            mnuCopyToRAM.Visible = True
                            mnuFileAssignment.Visible = True
                            mnuRAMAssignment.Visible = True
                            mnuPanToConnection.Visible = False
                            mnuEngineeringUnits.Visible = True
                        Case Else
                            mnuHelpOnInput.Text = MLString.ml_string(1123, "Help on Input...")
                            mnuProperties.Text = MLString.ml_string(989, "Input Properties...")
                            mnuCopyToFile.Visible = True
                            mnuCopyToRAM.Visible = True
                            mnuFileAssignment.Visible = True
                            mnuRAMAssignment.Visible = True
                            mnuPanToConnection.Visible = True
                            mnuEngineeringUnits.Visible = True
                    End Select

                Else
                    'set visiblity of find row menu items
                    mnuHelpOnInput.Text = MLString.ml_string(1205, "Help on Block...")
                    mnuProperties.Text = MLString.ml_string(1206, "Block Properties...")
                    mnuCopyToFile.Visible = False
                    mnuCopyToRAM.Visible = False
                    mnuFileAssignment.Visible = False
                    mnuRAMAssignment.Visible = False
                    mnuPanToConnection.Visible = False
                    mnuEngineeringUnits.Visible = False

                End If
            End If

        Catch ex As Exception
            ' An exception is logged, and the menu still opens with whatever state was set before
            ' the failure.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' This selected menu item is for getting helpful information about
    ''' the control that was clicked on.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuHelpOnInput_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpOnInput.Click
        Dim blockName As String
        Dim mView As GridView

        Dim curBlock As Block

        If _currentHitInfo IsNot Nothing Then
            mView = TryCast(uiData.FocusedView, GridView)
            ' A view with a parent is a detail (port) view, which holds the block name in
            ' Main_Block_Name. Master rows use Block_Name instead.
            If mView.ParentView IsNot Nothing Then
                blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
            Else
                blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.MainColumns.Block_Name.ToString).ToString
            End If

            ' If no block matches the name, curBlock is Nothing.
            curBlock = TryCast(_controller.ACTUtils.GetBlock(blockName), Block)
            If curBlock IsNot Nothing Then
                _controller.DisplayBlockHelp(curBlock.BlockName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the properties for the port or the block
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuProperties_Click(sender As System.Object, e As System.EventArgs) Handles mnuProperties.Click
        Dim blockName As String
        Dim mView As GridView
        Dim curPortNumber As Integer
        Dim curBlock As Block
        Dim curIO As BlockIO
        Dim selectedType As SelectedItemTypes
        Dim properties As String = String.Empty

        If _currentHitInfo IsNot Nothing Then
            Using dialog As New BlockPropertiesDialog
                properties = String.Empty
                mView = TryCast(uiData.FocusedView, GridView)
                If mView IsNot Nothing Then
                    If mView.ParentView IsNot Nothing Then
                        blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
                        curPortNumber = CInt(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortNumber.ToString))
                        curIO = TryCast(_controller.ACTUtils.GetInput(blockName, curPortNumber), BlockIO)

                        ' Output rows are looked up as outputs. Every other port type is looked up
                        ' as an input.
                        Select Case mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString.ToLower
                            Case "output"
                                selectedType = SelectedItemTypes.Output
                                curIO = TryCast(_controller.ACTUtils.GetOutput(blockName, curPortNumber), BlockIO)
                            Case Else
                                selectedType = SelectedItemTypes.Input
                                curIO = TryCast(_controller.ACTUtils.GetInput(blockName, curPortNumber), BlockIO)
                        End Select

                        If curIO IsNot Nothing Then
                            properties = curIO.Properties
                        End If
                    Else
                        blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.MainColumns.Block_Name.ToString).ToString
                        curBlock = TryCast(_controller.ACTUtils.GetBlock(blockName), Block)

                        ' selectedType is only set to Block when the block is found. When it is
                        ' not found, properties stays empty and no dialog opens.
                        If curBlock IsNot Nothing Then
                            properties = curBlock.Properties
                            selectedType = SelectedItemTypes.Block
                        End If
                    End If

                    ' An empty properties string means there is nothing to show, so no dialog
                    ' opens.
                    If properties.Length > 0 Then
                        dialog.ShowDialog(Me, _controller.App, properties, selectedType)
                    End If
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Will initiate a pan to connection for the off-screen connection,
    ''' allowing the user to follow the connection.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuPanToConnection_Click(sender As System.Object, e As System.EventArgs) Handles mnuPanToConnection.Click
        Dim blockToShow As IBlockIO
        Dim curBlockName As String
        Dim curPortNumber As Integer
        Dim curPortType As PortType
        Dim mView As GridView
        Dim user_val As DialogResult

        If _currentHitInfo IsNot Nothing Then
            Using portDialog As New SelectPortDialog
                mView = TryCast(uiData.FocusedView, GridView)

                curBlockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
                curPortNumber = CInt(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortNumber.ToString))
                ' The port type text from the cell is turned into a PortType so the port lookup
                ' can tell inputs, outputs and parameters apart.
                curPortType = AppConfigController.GetBlockIOType(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString)
                blockToShow = _controller.ACTUtils.GetPort(curBlockName, curPortNumber, curPortType)

                If blockToShow IsNot Nothing Then
                    ' The config type comes from the clicked column. Columns that are not File,
                    ' RAM or Flash input or description fall back to RAM.
                    user_val = portDialog.ShowDialog(Me, _controller.App, blockToShow, GetConfigTypeBasedOnHeaderColumnDisplayText(_currentHitInfo.Column.FieldName), True, True)

                    If user_val = Windows.Forms.DialogResult.OK Then
                        Dim foundInfo As IFindInWindowApp.FindInfo = New IFindInWindowApp.FindInfo
                        ' FindInfo is built from the port picked in the dialog, not from the row
                        ' that was clicked.
                        foundInfo.BlockName = portDialog.SelectedPort.Block.BlockName
                        foundInfo.FindCanceled = False
                        foundInfo.ControllerNameAndType = "AppConfigController"

                        If portDialog.SelectedPort.IOPoint.Type = PortType.Output Then
                            foundInfo.FindObjectType = IFindInWindowApp.FindType.Output
                        Else
                            foundInfo.FindObjectType = IFindInWindowApp.FindType.Input
                        End If

                        foundInfo.PortNumber = CInt(portDialog.SelectedPort.IOPoint.IONumber)
                        foundInfo.PortType = portDialog.SelectedPort.IOPoint.Type

                        ' The search runs in this same view, so the grid moves to the chosen
                        ' port's block.
                        _controller.Find(Me, foundInfo)
                    End If
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' This menu item allows the user to edit the engineering units
    ''' on the current port.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuEngineeringUnits_Click(sender As System.Object, e As System.EventArgs) Handles mnuEngineeringUnits.Click
        Dim blockName As String
        Dim mView As GridView
        Dim curPortNumber As Integer
        Dim curIO As BlockIO

        If _currentHitInfo IsNot Nothing Then
            mView = TryCast(uiData.FocusedView, GridView)
            blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
            curPortNumber = CInt(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortNumber.ToString))
            ' The port is looked up by the row's port type. If nothing is found, the dialog is not
            ' shown.
            curIO = TryCast(_controller.ACTUtils.GetPort(blockName, curPortNumber, AppConfigController.GetBlockIOType(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString)), BlockIO)

            If curIO IsNot Nothing Then

                Using unitsDialog As New EngineeringUnitsDialog

                    If unitsDialog.ShowDialog(_controller.App, blockName, curIO, GetConfigTypeBasedOnHeaderColumnDisplayText(_currentHitInfo.Column.FieldName)) = DialogResult.OK Then
                        ' The grid is refreshed only when the user confirms the dialog.
                        _controller.RefreshGrid(False, False, "")
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' This menu item displays the FILE assignment window,
    ''' allowing the user to use an input.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuFileAssignment_Click(sender As System.Object, e As System.EventArgs) Handles mnuFileAssignment.Click
        ShowAssignInputDialog(ConfigType.File)
    End Sub

    ''' <summary>
    ''' This menu item displays the RAM assignment window,
    ''' allowing the user to use an input.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuRAMAssignment_Click(sender As System.Object, e As System.EventArgs) Handles mnuRAMAssignment.Click
        ShowAssignInputDialog(ConfigType.RAM)
    End Sub

    ''' <summary>
    ''' This menu item will copy the selected input to the file setting (in RAM).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuCopyToFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyToFile.Click
        CopyCurrentInputTo(ConfigType.File)
    End Sub

    ''' <summary>
    ''' This menu item will copy the selected input to the RAM setting (in RAM).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuCopyToRAM_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyToRAM.Click
        CopyCurrentInputTo(ConfigType.RAM)
    End Sub

    Private Sub CopyCurrentInputTo(ByVal destConfigType As ConfigType)
        Dim blockName As String
        Dim mView As GridView
        Dim curPortNumber As Integer
        Dim curPortType As String
        Dim curIO As BlockIO
        Dim curSourceEnum As ConfigType

        If _currentHitInfo IsNot Nothing Then
            mView = TryCast(uiData.FocusedView, GridView)
            blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
            curPortNumber = CInt(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortNumber.ToString))
            curPortType = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString()
            ' The source is the clicked column and the destination comes from the menu item. For
            ' example, clicking Flash_Input and choosing Copy to RAM copies from Flash to RAM.
            curSourceEnum = GetConfigTypeBasedOnHeaderColumnDisplayText(_currentHitInfo.Column.FieldName)

            'Get the appropriate Port
            If curPortType.ToLower = "input" Then
                curIO = TryCast(_controller.ACTUtils.GetInput(blockName, curPortNumber), BlockIO)
            Else
                curIO = TryCast(_controller.ACTUtils.GetParameter(blockName, curPortNumber), BlockIO)
            End If

            If curIO IsNot Nothing Then
                Dim bSuccess As Boolean = False

                'Call the method to copy
                If curPortType.ToLower = "input" Then
                    bSuccess = _controller.ACTUtils.CopyInputAssignment(blockName, curPortNumber, curSourceEnum, destConfigType)
                Else
                    bSuccess = _controller.ACTUtils.CopyParameterAssignment(blockName, curPortNumber, curSourceEnum, destConfigType)
                End If

                'If method returns true, Set edited time since something was modified
                If bSuccess Then
                    _controller.LastEditTime = DateTime.Now

                    UpdateFocusedAssignment(mView, blockName, curPortNumber, curPortType, destConfigType)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This maps an IO input or description column's field name to its ConfigType, for example
    ''' Flash_Input or Flash_User_Description to Flash. Any other field name maps to RAM.
    ''' </summary>
    Private Shared Function GetConfigTypeBasedOnHeaderColumnDisplayText(ByVal columnHeaderText As String) As ConfigType
        Dim origConfig As ConfigType

        Select Case columnHeaderText
            Case AppConfigController.IOColumns.RAM_Input.ToString, AppConfigController.IOColumns.RAM_User_Description.ToString
                origConfig = ConfigType.RAM
            Case AppConfigController.IOColumns.Flash_Input.ToString, AppConfigController.IOColumns.Flash_User_Description.ToString
                origConfig = ConfigType.Flash
            Case AppConfigController.IOColumns.File_Input.ToString, AppConfigController.IOColumns.File_User_Description.ToString
                origConfig = ConfigType.File
            Case Else
                origConfig = ConfigType.RAM
        End Select

        Return origConfig
    End Function

    ''' <summary>
    ''' This menu item will copy the selected input's description to the file setting (in RAM).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuCopyDescriptionToFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyDescriptionToFile.Click
        CopyCurrentDescriptionTo(ConfigType.File)
    End Sub

    ''' <summary>
    ''' This menu item will copy the selected input's description to the RAM setting (in RAM).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuCopyDescriptionToRAM_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyDescriptionToRAM.Click
        CopyCurrentDescriptionTo(ConfigType.RAM)
    End Sub

    Private Sub CopyCurrentDescriptionTo(ByVal destConfigType As ConfigType)
        Dim blockName As String
        Dim mView As GridView
        Dim curPortNumber As Integer
        Dim curPortType As PortType
        Dim curPortTypeString As String
        Dim sourceDescriptionColumn As String

        If _currentHitInfo IsNot Nothing Then
            mView = TryCast(uiData.FocusedView, GridView)

            'Set the port and block information
            If mView.ParentView IsNot Nothing Then
                blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.Main_Block_Name.ToString).ToString

                curPortNumber = CInt(mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortNumber.ToString))
                curPortTypeString = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.IOColumns.PortType.ToString).ToString.ToLower

                ' An unrecognized port type leaves the description unchanged.
                Select Case curPortTypeString
                    Case "output"
                        curPortType = PortType.Output
                    Case "parameter"
                        curPortType = PortType.Param
                    Case "input"
                        curPortType = PortType.Input
                    Case Else
                        Exit Sub
                End Select

                'Set the source to use
                Select Case destConfigType
                    Case ConfigType.File
                        sourceDescriptionColumn = AppConfigController.IOColumns.RAM_User_Description.ToString
                    Case ConfigType.RAM
                        sourceDescriptionColumn = AppConfigController.IOColumns.File_User_Description.ToString
                    Case Else
                        ' Only File and RAM are valid destinations. Any other destination changes
                        ' nothing.
                        Exit Sub
                End Select

                If GetConfigTypeBasedOnHeaderColumnDisplayText(_currentHitInfo.Column.FieldName) = ConfigType.Flash Then
                    sourceDescriptionColumn = AppConfigController.IOColumns.Flash_User_Description.ToString
                End If

                _controller.ACTUtils.SetUserDescription(destConfigType, blockName, curPortNumber, curPortType, mView.GetRowCellValue(_currentHitInfo.RowHandle, sourceDescriptionColumn).ToString)

                ' Only the focused row is updated after the description is set.
                UpdateFocusedDescription(mView, blockName, destConfigType, curPortNumber, curPortTypeString)
            Else
                blockName = mView.GetRowCellValue(_currentHitInfo.RowHandle, AppConfigController.MainColumns.Block_Name.ToString).ToString

                'Set the source to use
                Select Case destConfigType
                    Case ConfigType.File
                        sourceDescriptionColumn = AppConfigController.MainColumns.RAM_User_Description.ToString
                    Case ConfigType.RAM
                        sourceDescriptionColumn = AppConfigController.MainColumns.File_User_Description.ToString
                    Case Else
                        Exit Sub
                End Select

                If GetConfigTypeBasedOnHeaderColumnDisplayText(_currentHitInfo.Column.FieldName) = ConfigType.Flash Then
                    sourceDescriptionColumn = AppConfigController.MainColumns.Flash_User_Description.ToString
                End If

                ' The overload without port arguments sets the description of the block itself.
                _controller.ACTUtils.SetUserDescription(destConfigType, blockName, mView.GetRowCellValue(_currentHitInfo.RowHandle, sourceDescriptionColumn).ToString)

                ' A port number of -1 and an empty type mark this as a block-level update.
                UpdateFocusedDescription(mView, blockName, destConfigType, -1, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handles menu options under Edit->"Find In Window"
    ''' This will determine the block name for which was clicked,
    ''' and have the main window navigate to the same block name
    ''' in the other window.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FindInWindowItems_Click(sender As Object, e As EventArgs) _
        Handles cmDiagramFile.Click, cmDiagramRAM.Click, cmDiagramFlash.Click, cmExecutionFile.Click, cmExecutionRAM.Click, cmExecutionFlash.Click
        Dim findInfo As IFindInWindowApp.FindInfo
        'The reason these do not call _controller.GetBlock is that we want to retain specific information about the block that is not kept
        'in the BSTAppBlock object we need.
        findInfo = New IFindInWindowApp.FindInfo
        findInfo.FindCanceled = False
        findInfo.FindObjectType = IFindInWindowApp.FindType.Unknown
        findInfo.PortNumber = -1
        findInfo.PortType = PortType.Input
        ' Each Find In Window menu item must be a ToolStripMenuItem whose Tag holds the
        ' destination controller name.
        findInfo.ControllerNameAndType = TryCast(sender, ToolStripMenuItem).Tag.ToString  'This gets the destination window's controller

        Dim index As Integer
        ' In a detail view, SourceRowHandle gives the parent master row, so the block name is
        ' always read from the master grid.
        If uiData.FocusedView.IsDetailView Then
            index = uiData.FocusedView.SourceRowHandle
        Else
            index = _currentHitInfo.RowHandle
        End If
        findInfo.BlockName = uiDataGridView.GetRowCellValue(index, uiDataGridView.Columns(ExecutionController.MainColumns.Block_Name.ToString)).ToString
        _findApp.FindInWindow(findInfo)
    End Sub

    Private Sub RemoveHandlers()
        ' The typed For Each casts every control in the layout, so each one must be a
        ' BaslerCheckBox. Removing a handler that was never added does nothing.
        For Each chkbox As BaslerCheckBox In loMainColumns.Controls
            RemoveHandler chkbox.CheckedChanged, AddressOf mainCheckboxes_CheckedChanged
        Next

        ' Same rule as above for the IO column check boxes.
        For Each chkbox As BaslerCheckBox In loIOColumns.Controls
            RemoveHandler chkbox.CheckedChanged, AddressOf ioCheckboxes_CheckedChanged
        Next
    End Sub

End Class
