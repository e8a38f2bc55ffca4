' Shows one device monitor as a data grid, with toolbox controls for refresh, export to file and
' address-column visibility. Initialize ties the form to a MonitorViewController, loads the
' toolbox from the controller's settings and subscribes to MonitorBL.MonitorChanged; FormClosing
' removes that handler and shuts the monitor down. The controller sends data back through
' BindMonitorData and UpdateDeviceState. Edits made in the embedded monitor control set
' _changedByMe, so the matching MonitorBL event that follows does not refresh the grid a second
' time.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool

Public Class MonitorView

#Region "Member Variables"

    Private _controller As MonitorViewController
    ''' <summary>
    ''' Background of every grid column, and the RAM value text colour when the device is neither
    ''' monitoring nor stateless.
    ''' </summary>
    Private NON_EDITABLE_COLOR As Color = Color.LightGray
    Private RAM_VALUE_COLOR As Color = Color.Blue
    ''' <summary>
    ''' Taken from ViewNameSuffix; MonitorBL events carrying any other ID are ignored.
    ''' </summary>
    Private _monitorID As String
    ''' <summary>
    ''' Set before a local edit is written and cleared by the next MonitorBL event for this monitor.
    ''' </summary>
    Private _changedByMe As Boolean = False

#End Region

#Region "Public Methods"
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller, DockManager1)
        _controller = CType(controller, MonitorViewController)
        _monitorID = ViewNameSuffix
        uiMonitorControl.Initialize(Me, controller.App, True)
        ' The window title without the localized "Monitor: " prefix is the monitor's name, so
        ' "Monitor: Voltages" passes "Voltages".
        uiMonitorControl.EditMonitorView(_monitorID, Me.Text.Replace(ml_string(1044, "Monitor: "), String.Empty), True)
        uiEnableRefresh.Checked = _controller.RefreshEnable
        uiRefreshInterval.EditValue = _controller.RefreshInterval.TotalSeconds
        ' Export stays disabled until uiFileName_Click yields a non-empty file name.
        uiEnableExport.Enabled = False
        uiViewData.Enabled = False
        uiMaxFileSize.EditValue = _controller.MaxFileSize
        ' Removed again in MonitorView_FormClosing.
        AddHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged
    End Sub

    Friend Sub BindMonitorData(ByVal data As Data.DataTable, ByVal selectedRowIndex As Integer, ByVal selectedColumnIndex As Integer, ByVal scrollRowIndex As Integer, ByVal scrollColumnIndex As Integer)
        uiDataGrid.DataSource = data
        Try
            ' Restores selection and scroll position after rebinding; an index the new table
            ' cannot hold throws ArgumentOutOfRangeException, which is caught so the grid keeps
            ' its default position.
            If (selectedRowIndex <= uiDataGrid.RowCount) Then
                uiDataGrid.CurrentCell = uiDataGrid.Rows(selectedRowIndex).Cells(selectedColumnIndex)
                uiDataGrid.FirstDisplayedScrollingRowIndex = scrollRowIndex
                uiDataGrid.FirstDisplayedScrollingColumnIndex = scrollColumnIndex
            End If
        Catch ex As ArgumentOutOfRangeException
        End Try
        ' Colours are reapplied on each bind.
        For Each column As DataGridViewColumn In uiDataGrid.Columns
            column.DefaultCellStyle.BackColor = NON_EDITABLE_COLOR
        Next
        SetColorByState(_controller.App.DeviceState.State)
        ' Keeps the address column in step with its checkbox after rebinding.
        uiDataGrid.Columns(_controller.GetColumnName(MonitorViewController.MonitorViewColumns.Address)).Visible = chkAddressColumn.Checked
    End Sub

    Friend Sub SecurityLevelChanged()
        ' Below programmer level, the export tab is hidden and export unchecked, which runs
        ' uiEnableExport_CheckedChanged and stops any running export.
        If Controller.App.SecurityLevel < CommandLevel.eSecurityLevel.eProgrammer Then
            uiToolbox.TabPages.Remove(uiExportTab)
            uiEnableExport.Checked = False
        Else
            uiToolbox.TabPages.Add(uiExportTab)
        End If
    End Sub

    Friend Sub UpdateDeviceState(ByVal state As DeviceState)
        SetColorByState(state)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Only Monitor and Stateless states show RAM values in blue; every other state greys them. The
    ''' Contains check covers a grid that has not been bound yet.
    ''' </summary>
    Private Sub SetColorByState(ByVal state As DeviceState)
        Dim stateColor As Color = NON_EDITABLE_COLOR
        Select Case state
            Case DeviceState.eState_Monitor, DeviceState.eState_Stateless
                stateColor = Color.Blue
        End Select
        If uiDataGrid.Columns.Contains(_controller.GetColumnName(MonitorViewController.MonitorViewColumns.RamValue)) Then
            uiDataGrid.Columns(_controller.GetColumnName(MonitorViewController.MonitorViewColumns.RamValue)).DefaultCellStyle.ForeColor = stateColor
        End If
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub chkAddressColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddressColumn.CheckedChanged
        ' Before the first bind the grid has no columns, so the address column cannot be looked
        ' up.
        If uiDataGrid.Columns.Count > 0 Then
            uiDataGrid.Columns(_controller.GetColumnName(MonitorViewController.MonitorViewColumns.Address)).Visible = chkAddressColumn.Checked
        End If
    End Sub

    Private Sub MonitorView_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Unsubscribes first so no shared event reaches a closing form, then stops the control's
        ' updates before the controller shuts the monitor down.
        RemoveHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged
        uiMonitorControl.AbortUpdates()
        If Not _controller Is Nothing Then
            _controller.ShutdownMonitor()
        End If
    End Sub

    Private Sub MonitorView_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.SecurityLevelChanged()
    End Sub

    Private Sub uiMonitorControl_MonitorChanged(sender As Object, e As System.EventArgs) Handles uiMonitorControl.MonitorChanged
        ' Events arriving while the form is being disposed are ignored.
        If Not Me.IsDisposing AndAlso Not Me.IsDisposed Then
            ' Raised before the database update so the MonitorBL event it causes skips its
            ' refresh, since RefreshGrid is called directly below.
            _changedByMe = True
            uiMonitorControl.PerformDBUpdate()
            _controller.RefreshGrid()
        End If
    End Sub

    Private Sub uiRefreshInterval_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRefreshInterval.EditValueChanged
        ' Non-numeric text is ignored; the value is in seconds, so "2.5" sets a 2.5 second
        ' interval.
        If Not _controller Is Nothing AndAlso IsNumeric(uiRefreshInterval.EditValue.ToString) Then
            _controller.RefreshInterval = TimeSpan.FromSeconds(Convert.ToSingle(uiRefreshInterval.EditValue.ToString))
        End If
    End Sub

    Private Sub uiEnableRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiEnableRefresh.CheckedChanged
        If Not _controller Is Nothing Then
            _controller.RefreshEnable = uiEnableRefresh.Checked
        End If
    End Sub

    Private Sub uiFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiFileName.Click
        ' An empty result leaves export disabled.
        uiFileName.Text = _controller.GetExportFileName(True)
        If Not String.IsNullOrEmpty(uiFileName.Text) Then
            uiEnableExport.Enabled = True
        End If
    End Sub

    Private Sub uiEnableExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiEnableExport.CheckedChanged
        ' Checking with no file name falls to the Else branch, so export is stopped rather than
        ' started.
        If uiEnableExport.Checked AndAlso Not String.IsNullOrEmpty(uiFileName.Text) Then
            uiEnableExport.Text = ml_string(1045, "Stop")
            uiExportState.Text = ml_string(1046, "Running")
            uiFileNameGroup.Enabled = False
            uiViewData.Enabled = True
            _controller.StartExport()
        Else
            uiEnableExport.Text = ml_string(511, "Start")
            uiExportState.Text = ml_string(517, "Stopped")
            uiFileNameGroup.Enabled = True
            uiViewData.Enabled = False
            _controller.StopExport()
        End If
    End Sub

    Private Sub uiMaxFileSize_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiMaxFileSize.EditValueChanged
        If Not _controller Is Nothing Then
            _controller.MaxFileSize = Convert.ToInt32(uiMaxFileSize.EditValue)
        End If
    End Sub

    Private Sub uiViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiViewData.Click
        _controller.ViewGraph()
    End Sub

    Private Sub MonitorBL_MonitorChanged(ByVal sender As Object, ByVal e As MonitorDataEventArgs)
        ' Deletion updates the screen through the controller's thread-safe path. Element changes
        ' refresh the grid only when they did not come from this form's own edit. View changes
        ' need no action.
        If Not String.IsNullOrEmpty(e.MonitorID) AndAlso e.MonitorID.Equals(_monitorID) Then
            Select Case e.ReasonForChange
                Case MonitorDataEventArgs.ChangeReason.MonitorDeleted
                    _controller.UpdateScreenThreadSafe()
                Case MonitorDataEventArgs.ChangeReason.UpdateMonitorElements
                    If Not _changedByMe Then
                        _controller.RefreshGrid()
                    End If
                Case MonitorDataEventArgs.ChangeReason.UpdateMonitorView
            End Select
            ' Cleared after any event for this monitor, so one local edit suppresses at most one
            ' refresh.
            _changedByMe = False
        End If
    End Sub
#End Region

End Class
