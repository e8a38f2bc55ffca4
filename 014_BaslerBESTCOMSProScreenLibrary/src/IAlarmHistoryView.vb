' Declares a view that shows alarm history and a device log in grids. The view raises clear,
' refresh and export events and receives DataTables to bind. Each export event passes the
' GridControl to export as its first argument.
Imports DevExpress.XtraGrid

Interface IAlarmHistoryView

    Event ClearAll(sender As Object, e As EventArgs)
    Event ClearAlarms(sender As Object, e As EventArgs)
    Event ClearEvents(sender As Object, e As EventArgs)
    Event ExportHistory(gridControl As GridControl, e As EventArgs)
    Event ExportDeviceLog(gridControl As GridControl, e As EventArgs)
    Event RefreshHistory(sender As Object, e As EventArgs)
    Event RefreshDeviceLog(sender As Object, e As EventArgs)

    Sub BindAlarmHistory(table As DataTable)
    Sub BindDeviceLog(table As DataTable)
    Sub BeginRefreshAlarmHistory()
    Sub EndRefreshAlarmHistory()
    Sub BeginRefreshDeviceLog()
    Sub EndRefreshDeviceLog()
    Property ShowAllDevices As Boolean

End Interface
