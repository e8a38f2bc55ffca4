' Shows alarm history and the device log in two tab-page grids and raises events for the handlers
' of IAlarmHistoryView to clear, refresh and export them; the view itself only binds the
' DataTables it is given. A refresh is framed by a Begin/End pair: Begin suspends grid updates,
' starts a timer that animates a loading legend, and sets an in-progress flag, and End undoes all
' three. While a flag is set, refresh and export requests for that tab are dropped. The selected
' tab index (0 for history, any other for the device log) decides which grid is exported,
' refreshed or printed.
Imports System.Threading
Imports Basler.BESTCOMSPro.MainLibrary
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrintingLinks

Public Class AlarmHistoryView2
    Inherits BaseSettingsView
    Implements IAlarmHistoryView
    Implements IPrintable

    Friend Event ClearAlarms(ByVal sender As Object, ByVal e As EventArgs) Implements IAlarmHistoryView.ClearAlarms
    Friend Event ClearAll(ByVal sender As Object, ByVal e As EventArgs) Implements IAlarmHistoryView.ClearAll
    Friend Event ClearEvents(ByVal sender As Object, ByVal e As EventArgs) Implements IAlarmHistoryView.ClearEvents
    Friend Event ExportDeviceLog(ByVal gridControl As DevExpress.XtraGrid.GridControl, ByVal e As EventArgs) Implements IAlarmHistoryView.ExportDeviceLog
    Friend Event ExportHistory(ByVal gridControl As DevExpress.XtraGrid.GridControl, ByVal e As EventArgs) Implements IAlarmHistoryView.ExportHistory
    Friend Event RefreshDeviceLog(ByVal sender As Object, ByVal e As EventArgs) Implements IAlarmHistoryView.RefreshDeviceLog
    Friend Event RefreshHistory(ByVal sender As Object, ByVal e As EventArgs) Implements IAlarmHistoryView.RefreshHistory

    ''' <summary>
    ''' Raised only from Generate, and only when building the print document fails.
    ''' </summary>
    Private Event Progress As IPrintable.ReportProgressEventHandler Implements IPrintable.ReportProgress

    Private _app As IApplication
    ''' <summary>
    ''' Counts timer ticks since the legend text was last reset; the Tick handler resets it once it
    ''' passes 10.
    ''' </summary>
    Private _alarmTicks As Integer = 0
    Private _alarmLegend As String = String.Empty
    Private _deviceLogTicks As Integer = 0
    Private _deviceLogLegend As String = String.Empty
    ''' <summary>
    ''' Set by the Begin and cleared by the End refresh methods; OnExportData and OnRefreshData read
    ''' these flags to ignore requests while that grid is loading.
    ''' </summary>
    Private _refreshDeviceLogInProgress As Boolean
    Private _refreshHistoryInProgress As Boolean

    ''' <summary>
    ''' When connected, the device log tab is selected first. When not connected, that tab is
    ''' removed, leaving history at index 0, and "show all devices" is forced on and locked. The
    ''' localized legends are cached so the timer ticks can restore the base text.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        If controller.App.IsConnected Then
            uiTabControl.SelectedIndex = 1
        Else
            uiTabControl.TabPages.Remove(uiDeviceLogTab)
            uiShowAllDevices.Enabled = False
            uiShowAllDevices.Checked = True
        End If

        _alarmLegend = MLString.ml_string(3, "Loading Alarm History ")
        _deviceLogLegend = MLString.ml_string(12, "Loading Device Log ")
    End Sub

    Public Property ShowAllDevices As Boolean Implements IAlarmHistoryView.ShowAllDevices
        Get
            Return uiShowAllDevices.Checked
        End Get
        Set(ByVal value As Boolean)
            uiShowAllDevices.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Must be followed by EndRefreshAlarmHistory: BeginDataUpdate holds back grid updates until
    ''' EndDataUpdate, and the in-progress flag would otherwise block refresh and export of this tab
    ''' for good.
    ''' </summary>
    Public Sub BeginRefreshAlarmHistory() Implements IAlarmHistoryView.BeginRefreshAlarmHistory
        _refreshHistoryInProgress = True
        uiHistoryGridView.BeginDataUpdate()
        uiAlarmHistoryLegend.Visible = True
        _alarmTicks = 0
        uiHistoryTimer.Enabled = True
    End Sub

    Public Sub BeginRefreshDeviceLog() Implements IAlarmHistoryView.BeginRefreshDeviceLog
        _refreshDeviceLogInProgress = True
        uiDeviceLogGridView.BeginDataUpdate()
        uiDeviceLogLegend.Visible = True
        _deviceLogTicks = 0
        uiDeviceLogTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Existing sorting is cleared first so that any sort the user chose does not mix with the
    ''' fixed order: controller name, then LogID, then TimeValue, each ascending.
    ''' </summary>
    Public Sub BindAlarmHistory(ByVal table As DataTable) Implements IAlarmHistoryView.BindAlarmHistory
        uiHistoryGridControl.DataSource = table
        uiHistoryGridView.ClearSorting()

        uiHistoryGridView.Columns("[ControllerName]").SortOrder = ColumnSortOrder.Ascending
        uiHistoryGridView.Columns("LogID").SortOrder = ColumnSortOrder.Ascending
        uiHistoryGridView.Columns("TimeValue").SortOrder = ColumnSortOrder.Ascending
    End Sub

    ''' <summary>
    ''' The device log is sorted on LogID alone, after any earlier sort is cleared.
    ''' </summary>
    Public Sub BindDeviceLog(ByVal table As DataTable) Implements IAlarmHistoryView.BindDeviceLog
        uiDeviceLogGridControl.DataSource = table
        uiDeviceLogGridView.ClearSorting()

        uiDeviceLogGridView.Columns("LogID").SortOrder = ColumnSortOrder.Ascending
    End Sub

    ''' <summary>
    ''' Resets the counter so the next Begin starts a new animation cycle.
    ''' </summary>
    Public Sub EndRefreshAlarmHistory() Implements IAlarmHistoryView.EndRefreshAlarmHistory
        _alarmTicks = 0
        uiHistoryTimer.Enabled = False
        uiAlarmHistoryLegend.Visible = False
        uiHistoryGridView.EndDataUpdate()
        _refreshHistoryInProgress = False
    End Sub

    Public Sub EndRefreshDeviceLog() Implements IAlarmHistoryView.EndRefreshDeviceLog
        _deviceLogTicks = 0
        uiDeviceLogTimer.Enabled = False
        uiDeviceLogGridView.EndDataUpdate()
        uiDeviceLogLegend.Visible = False
        _refreshDeviceLogInProgress = False
    End Sub

    ''' <summary>
    ''' Export is silently skipped while the grid on the selected tab is still being refreshed, so a
    ''' half-loaded table is never handed out.
    ''' </summary>
    Private Sub OnExportData(ByVal e As EventArgs)
        If uiTabControl.SelectedIndex = 0 Then
            If Not _refreshHistoryInProgress Then
                RaiseEvent ExportHistory(uiHistoryGridControl, e)
            End If
        Else
            If Not _refreshDeviceLogInProgress Then
                RaiseEvent ExportDeviceLog(uiDeviceLogGridControl, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same tab routing and in-progress guard as OnExportData, so a second refresh cannot
    ''' start before the first one ends.
    ''' </summary>
    Private Sub OnRefreshData(ByVal e As EventArgs)
        If uiTabControl.SelectedIndex = 0 Then
            If Not _refreshHistoryInProgress Then
                RaiseEvent RefreshHistory(Me, e)
            End If
        Else
            If Not _refreshDeviceLogInProgress Then
                RaiseEvent RefreshDeviceLog(Me, e)
            End If
        End If
    End Sub

    Private Sub uiToolsClearAlarms_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsClearAlarms.ItemClick
        RaiseEvent ClearAlarms(Me, e)
    End Sub

    Private Sub uiToolsClearAll_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsClearAll.ItemClick
        RaiseEvent ClearAll(Me, e)
    End Sub

    Private Sub uiToolsClearEvents_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsClearEvents.ItemClick
        RaiseEvent ClearEvents(Me, e)
    End Sub

    Private Sub uiExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiExport.Click
        OnExportData(e)
    End Sub

    Private Sub uiRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiRefresh.Click
        OnRefreshData(e)
    End Sub

    ''' <summary>
    ''' Raises RefreshHistory directly, whichever tab is selected and without checking the
    ''' in-progress flag.
    ''' </summary>
    Private Sub uiShowAllDevices_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiShowAllDevices.CheckedChanged
        RaiseEvent RefreshHistory(Me, e)
    End Sub

    ''' <summary>
    ''' Runs each time the Tools item is clicked, so the clear commands follow the current security
    ''' level: level 1 disables them, level 2 or higher enables them.
    ''' </summary>
    Private Sub uiTools_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiTools.ItemClick
        Dim isEnabled = _app.SecurityLevel > 1
        uiToolsClear.Enabled = isEnabled
        uiToolsClearAll.Enabled = isEnabled
        uiToolsClearAlarms.Enabled = isEnabled
        uiToolsClearEvents.Enabled = isEnabled
    End Sub

    Private Sub uiToolsExport_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsExport.ItemClick
        OnExportData(e)
    End Sub

    Private Sub uiToolsRefresh_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsRefresh.ItemClick
        OnRefreshData(e)
    End Sub

    ''' <summary>
    ''' With the counter starting at 0, ticks 1 to 11 each append "..". Tick 12 restores the base
    ''' text and sets the counter to 1, so later cycles append 10 times before each reset.
    ''' </summary>
    Private Sub uiHistoryTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles uiHistoryTimer.Tick
        If _alarmTicks > 10 Then
            uiAlarmHistoryLegend.Text = _alarmLegend
            _alarmTicks = 1
        Else
            _alarmTicks += 1
            uiAlarmHistoryLegend.Text &= ".."
        End If
    End Sub

    ''' <summary>
    ''' Uses its own counter and legend, separate from the history timer, so both grids can show
    ''' progress at the same time.
    ''' </summary>
    Private Sub uiDeviceLogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles uiDeviceLogTimer.Tick
        If _deviceLogTicks > 10 Then
            uiDeviceLogLegend.Text = _deviceLogLegend
            _deviceLogTicks = 1
        Else
            _deviceLogTicks += 1
            uiDeviceLogLegend.Text &= ".."
        End If
    End Sub

    Public Property CancelToken As CancellationToken Implements IPrintable.CancelToken

    Public Sub ApplyCustomScaling(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.ApplyCustomScaling
    End Sub

    ''' <summary>
    ''' Prints whichever grid the selected tab shows. A failure in CreateDocument is logged and
    ''' reported through the Progress event with Error state instead of being thrown to the caller.
    ''' </summary>
    Public Sub Generate(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.Generate
        If uiTabControl.SelectedIndex = 0 Then
            link.Component = uiHistoryGridControl
        Else
            link.Component = uiDeviceLogGridControl
        End If

        Try
            link.CreateDocument()
        Catch ex As Exception
            Log.Error(ex)
            Dim message = MLString.ml_string(1328, "An error occurred generating the Alarms History report.")
            RaiseEvent Progress(Me, New IPrintable.Progress With {.State = IPrintable.Status.Error, .Message = message})
        End Try
    End Sub

    ''' <summary>
    ''' Returns False, which matches the empty ApplyCustomScaling, so the report keeps the link's
    ''' default scaling.
    ''' </summary>
    Public Function HasCustomScaling() As Boolean Implements IPrintable.HasCustomScaling
        Return False
    End Function

    ''' <summary>
    ''' The report carries an empty title string.
    ''' </summary>
    Public Function GetReportTitle() As String Implements IPrintable.GetReportTitle
        Return String.Empty
    End Function
End Class
