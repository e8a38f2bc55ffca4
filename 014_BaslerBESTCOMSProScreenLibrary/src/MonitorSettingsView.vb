''' <summary>
''' Settings panel used to create, import, edit and delete monitor views
''' </summary>
Public Class MonitorSettingsView
    Inherits MainLibrary.BaseSettingsView
    Implements IMonitorView

#Region "Fields"
    ''' <summary>
    ''' The MonitorSettingsController instance
    ''' </summary>
    Private _controller As MonitorSettingsController

    ''' <summary>
    ''' Indicates if an existing monitor view is being edited
    ''' </summary>
    Private _isEditMode As Boolean = False

    ''' <summary>
    ''' The ID of the monitor view currently being selected
    ''' </summary>
    Private _selectedMonitorID As String = String.Empty

#End Region

#Region "Methods"

    ''' <summary>
    ''' Initializes the view for user interaction. Registers for monitor change notifications
    ''' </summary>
    ''' <param name="controller">Controller instance creating the view</param>
    Public Overrides Sub Initialize(controller As MainLibrary.BaseController)

        MyBase.Initialize(controller)
        _controller = DirectCast(controller, MonitorSettingsController)

        ' MonitorBL keeps this handler until FormClosing removes it, so any other path that adds
        ' it must also remove it, or a closed view keeps getting change events.
        AddHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged

        ' Initialize the monitor control
        uiMonitorControl.Initialize(Me, controller.App, False)
        ShowHideMonitorControl(False)
    End Sub

    ''' <summary>
    ''' Sets the DisplayMember and ValueMember properties of the uiMonitorList, and binds the provided table
    ''' to serve as the datasource for the list box.
    ''' </summary>
    ''' <param name="table">The table to bind</param>
    Friend Sub BindMonitorViewList(table As DataTable) Implements IMonitorView.BindMonitorViewList
        ' The members are set before DataSource so that SelectedValue returns unique_id, which the
        ' add, edit and remove handlers use.
        uiMonitorList.DisplayMember = DataLibrary.AppTables.MonitorViews.Header.ToString()
        uiMonitorList.ValueMember = DataLibrary.AppTables.MonitorViews.unique_id.ToString()
        uiMonitorList.DataSource = table

        UpdateButtonVisibility()
    End Sub

    ''' <summary>
    ''' Returns the datatable containing the monitor views
    ''' </summary>
    ''' <returns>Datatable of monitor views</returns>
    Friend Function GetData() As DataTable Implements IMonitorView.GetData
        Return MonitorBL.MonitorViews.GetMonitorList()
    End Function

    ''' <summary>
    ''' Reverts the changes made to the monitor datasource
    ''' </summary>
    Private Sub CancelChanges()
        Dim table As DataTable = TryCast(uiMonitorList.DataSource, DataTable)
        ' RejectChanges removes rows added since the last accept and restores edited rows to their
        ' accepted values.
        table.RejectChanges()
    End Sub

    ''' <summary>
    ''' Releases the edit lock on the monitor view currently being selected
    ''' </summary>
    Private Sub ResetEditLock()
        ' The ID is cleared only when UnLockMonitor returns True; if it fails, the ID is kept so a
        ' later cancel or close tries again.
        If Not String.IsNullOrEmpty(_selectedMonitorID) Then
            If MonitorBL.MonitorViews.UnLockMonitor(_selectedMonitorID) Then
                _selectedMonitorID = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows and hides the monitor control and the monitor list panel so that users can create/edit or select monitor views to edit
    ''' </summary>
    ''' <param name="showControl">True shows the control, False shows the list</param>
    Private Sub ShowHideMonitorControl(showControl As Boolean)
        ' Disabling the list while the control is shown keeps the selection, and so
        ' _selectedMonitorID, fixed for the whole edit.
        uiSplitContainer.Panel2.Visible = showControl
        uiMonitorListPanel.Enabled = Not showControl
    End Sub

    ''' <summary>
    ''' Changes the state of buttons based on the status of the list box
    ''' Disables the Remove, Edit, and Export buttons if there aren't any items
    ''' in the list box
    ''' </summary>
    Private Sub UpdateButtonVisibility()
        ' Add and Import stay enabled even when the list is empty.
        If uiMonitorList.Items.Count > 0 Then
            uiRemoveMonitor.Enabled = True
            uiEditMonitor.Enabled = True
            uiExport.Enabled = True
        Else
            uiRemoveMonitor.Enabled = False
            uiEditMonitor.Enabled = False
            uiExport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a monitor to the monitor list, populates the monitor data, and
    ''' updates the button visibility
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiAddMonitor_Click(sender As Object, e As EventArgs) Handles uiAddMonitor.Click
        _isEditMode = False

        Dim table As DataTable = TryCast(uiMonitorList.DataSource, DataTable)

        Dim newRow As DataRow = table.NewRow()

        'Populate monitor data
        Dim newGuid As Guid = Guid.NewGuid()
        newRow(DataLibrary.AppTables.MonitorViews.unique_id) = newGuid
        newRow(DataLibrary.AppTables.MonitorViews.Header) = "monitorView"
        newRow(DataLibrary.AppTables.MonitorViews.device_name) = _controller.App.ConnectionParms.DeviceName
        newRow(DataLibrary.AppTables.MonitorViews.mod_add) = _controller.App.ConnectionParms.ModBusAddress
        newRow(DataLibrary.AppTables.MonitorViews.cause_effect) = False
        newRow(DataLibrary.AppTables.MonitorViews.cause_effect_threshold) = 10
        newRow(DataLibrary.AppTables.MonitorViews.trigger) = False
        newRow(DataLibrary.AppTables.MonitorViews.trigger_length) = 10000

        ' False leaves the row in the Added state, so CancelChanges can still remove it with
        ' RejectChanges if the user cancels.
        newRow = table.LoadDataRow(newRow.ItemArray, False)

        'Set selected value for binding
        uiMonitorList.SelectedValue = newGuid.ToString()

        ' This uses the same placeholder header as the row above, so the list and the control
        ' match until the user renames the view.
        uiMonitorControl.EditMonitorView(newGuid.ToString(), "monitorView", False)

        UpdateButtonVisibility()
        ShowHideMonitorControl(True)

        ' Cancel and close pass this ID to ResetEditLock.
        _selectedMonitorID = newGuid.ToString()
    End Sub

    ''' <summary>
    ''' Toggles between displaying the list panel and the monitor control, populates the data for the selected monitor
    ''' in the control, and registers the monitor as in edit mode
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiEditMonitor_Click(sender As Object, e As EventArgs) Handles uiEditMonitor.Click

        If uiMonitorList.SelectedItem IsNot Nothing Then
            ' Registers the monitor view as being in edit mode
            _isEditMode = True

            _selectedMonitorID = uiMonitorList.SelectedValue.ToString()

            ' A lock held elsewhere means the view is open in the Metering Panel, so editing is
            ' refused before any lock is attempted.
            If MonitorBL.MonitorViews.IsMonitorLocked(_selectedMonitorID) Then
                Utilities.CustomMessageBoxController.ShowMessage(Me,
                                          MLString.ml_string(1041, "You cannot edit this view because it is open in the Metering Panel."),
                                                               "",
                                                               "BESTCOMS™Pro Message",
                                                               MessageBoxButtons.OK,
                                                               MessageBoxIcon.Information,
                                                               False,
                                                               True)
                _selectedMonitorID = String.Empty
            Else
                If MonitorBL.MonitorViews.TryLockMonitor(uiMonitorList.SelectedValue.ToString()) Then

                    uiMonitorControl.EditMonitorView(uiMonitorList.SelectedValue.ToString(), uiMonitorList.Text, False)
                    ShowHideMonitorControl(True)
                Else
                    ' The ID is cleared when no lock was taken, so ResetEditLock never unlocks a
                    ' view that this screen does not hold.
                    _selectedMonitorID = String.Empty
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the selected monitor view
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiExport_Click(sender As Object, e As EventArgs) Handles uiExport.Click
        ' -1 means nothing is selected; the export is keyed by the displayed header, not the ID.
        If uiMonitorList.SelectedIndex > -1 Then
            _controller.ExportMonitor(uiMonitorList.Text)
        End If
    End Sub

    ''' <summary>
    ''' Imports a monitor from dialog and refreshes the treeview
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiImportMonitor_Click(sender As Object, e As EventArgs) Handles uiImportMonitor.Click
        _controller.ImportMonitor()
        UpdateButtonVisibility()
        _controller.App.MainView.UpdateTreeViews()
    End Sub

    ''' <summary>
    ''' Handles the FormClosing event of the view; cancels any changes made to the view
    ''' and resets the monitor edit lock
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub MonitorSettingsView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' The handler is removed first so that no merge or rebind runs while the view is being
        ' torn down.
        RemoveHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged

        CancelChanges()
        ResetEditLock()
    End Sub

    ''' <summary>
    ''' Removes a monitor view from the database and updates the GUI
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiRemoveMonitor_Click(sender As Object, e As EventArgs) Handles uiRemoveMonitor.Click
        Dim uid As String = uiMonitorList.SelectedValue.ToString()

        ' A locked view is open in the Metering Panel and is not deleted.
        If MonitorBL.MonitorViews.IsMonitorLocked(uid) Then
            MessageBox.Show(
                MLString.ml_string(1042, "You cannot remove this view because it is open in the Metering Panel."),
                MLString.ml_string(1043, "Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MonitorBL.MonitorViews.DeleteMonitor(uid)
            _controller.App.MainView.UpdateTreeViews()
        End If
    End Sub

    ''' <summary>
    ''' Handles the CancelEdits event of the MonitorView control
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiMonitorControl_CancelEdits(sender As Object, e As EventArgs) Handles uiMonitorControl.CancelEdits
        ' Rejecting changes can remove a newly added row and empty the list, so button state is
        ' updated last.
        CancelChanges()
        ResetEditLock()
        ShowHideMonitorControl(False)
        UpdateButtonVisibility()
    End Sub

    ''' <summary>
    ''' Handles the SaveMonitor event of the MonitorView control
    ''' </summary>
    ''' <param name="sender">Object raising the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub uiMonitorControl_SaveMonitor(sender As Object, e As EventArgs) Handles uiMonitorControl.SaveMonitor
        Dim saveSuccessful As Boolean = False

        'Check to see if we are in edit mode or not
        If _isEditMode Then
            ' A failed rename does not block the save; only the tree refresh depends on it.
            If MonitorBL.MonitorViews.TryUpdateMonitorName(_selectedMonitorID, uiMonitorControl.MonitorName) Then
                _controller.App.MainView.UpdateTreeViews()
            End If

            saveSuccessful = True
        Else
            'If we aren't in edit mode, we want to save the newly created monitor
            Dim table As DataTable = TryCast(uiMonitorList.DataSource, DataTable)

            If table IsNot Nothing Then
                ' The selected row is the one added in uiAddMonitor_Click, because the list is
                ' disabled while editing. It is taken before the merge, which under Mono leaves the
                ' list with no selection.
                Dim selectedRowView As DataRowView = TryCast(uiMonitorList.SelectedItem, DataRowView)

                ' The stored rows are merged into the bound table before it is written back, and
                ' the new unsaved row stays in the same table instance.
                table.Merge(MonitorBL.MonitorViews.GetMonitorList())

                'set the monitor name in the listbox so that it doesn't take us a second to see it change in the list
                selectedRowView.Row(DataLibrary.AppTables.MonitorViews.Header) = uiMonitorControl.MonitorName
                saveSuccessful = MonitorBL.MonitorViews.UpdateMonitorViewTable(table)
            End If
        End If

        If saveSuccessful Then
            ' The control's own data is written only after the view row has been saved.
            uiMonitorControl.PerformDBUpdate()
            ShowHideMonitorControl(False)
            ResetEditLock()
            _controller.App.MainView.UpdateTreeViews()
        End If
    End Sub

    Private Sub MonitorBL_MonitorChanged(sender As Object, e As MonitorDataEventArgs)

        Select Case e.ReasonForChange
            Case MonitorDataEventArgs.ChangeReason.UpdateMonitorView
                Dim monTable = TryCast(uiMonitorList.DataSource, DataTable)
                If monTable IsNot Nothing Then

                    ' Merging into the bound table keeps any pending new row, whereas rebinding a
                    ' fresh list would drop it.
                    monTable.Merge(MonitorBL.MonitorViews.GetMonitorList())
                    BindMonitorViewList(monTable)

                End If

            Case MonitorDataEventArgs.ChangeReason.MonitorDeleted
                ' After a delete, a fresh table from the store is bound, so any unsaved row in the
                ' old table is discarded.
                BindMonitorViewList(MonitorBL.MonitorViews.GetMonitorList())
        End Select
    End Sub

#End Region

End Class
