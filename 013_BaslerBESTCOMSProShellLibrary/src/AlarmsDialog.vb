' Shows one modeless window that lists the unacknowledged alarms and events reported by the
' connected device plugins, kept in a single shared instance. A BackgroundWorker builds a fresh
' keyed DataTable on each load. On completion, that table is merged into the table bound to the
' grid: rows that are no longer reported are deleted, and groups that gained rows are expanded. A
' device's OnNewAlarm event, the Refresh button and the shared RefreshAlarms all start a reload,
' and a reload requested while a load is running is dropped. Closing the window discards the bound
' table and the shared instance, so a load result that arrives afterwards is ignored.
Imports System.Globalization
Imports System.ComponentModel
Imports System.Threading
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.BESTCOMSPro.Utilities

Friend Class AlarmsDialog

#Region "Members"

    ''' <summary>
    ''' Each member's ToString is used as a column name. The first four members together form the
    ''' primary key that identifies a row across reloads.
    ''' </summary>
    Private Enum TableColumns

        PluginID
        Controller
        Source
        Description
        Status
        SetDate
        ClearedDate
    End Enum

    ''' <summary>
    ''' These are captured once, from the thread that first uses the class, and are reapplied on the
    ''' worker thread so that localized text and table locale match the UI.
    ''' </summary>
    Private Shared _currentUICCulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private Shared _currentCulture As CultureInfo = Thread.CurrentThread.CurrentCulture

    ''' <summary>
    ''' Holds the single window instance. It is non-null from creation until FormClosed, and
    ''' IsActive reports exactly that.
    ''' </summary>
    Private Shared _frm As AlarmsDialog = Nothing

    Private _table As DataTable

    ''' <summary>
    ''' Holds the controller IDs, as eight-digit hex strings, whose OnNewAlarm event this instance
    ''' has already subscribed to.
    ''' </summary>
    Private _activeHandlers As New List(Of String)
    Private WithEvents _loadAlarms As New BackgroundWorker

    ''' <summary>
    ''' Holds a two-letter code such as "en", used as the key for an alarm entry's description text.
    ''' </summary>
    Private _currentLanguage As String = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

    ''' <summary>
    ''' Used to marshal UpdateDataSource onto the UI thread when it is called from another thread.
    ''' </summary>
    Private Delegate Sub UpdateDataSourceDelegate(ByVal dt As DataTable)

#End Region

#Region "Constructor/disposer"

    Private Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Public Functions and Properties"

    ''' <summary>
    ''' Creates and shows the window on the first call. If the window exists but is hidden, it is
    ''' reinitialized before being shown again. In every case the window is then brought to the
    ''' front.
    ''' </summary>
    Public Shared Sub ShowDialog(ByVal owner As IWin32Window)

        If _frm Is Nothing Then
            _frm = New AlarmsDialog
            _frm.Initialize()
            _frm.Show(owner)
        Else
            If Not _frm.Visible Then
                _frm.Initialize()
                _frm.Show(owner)
            End If
            _frm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' The grid is bound to an empty table first, and the worker fills it asynchronously through
    ''' UpdateDataSource.
    ''' </summary>
    Private Sub Initialize()

        _table = CreateDataTable()
        uiAlarmsGrid.DataSource = _table
        _loadAlarms.RunWorkerAsync()

        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    Public Shared ReadOnly Property IsActive() As Boolean
        Get
            Return (_frm IsNot Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The field is copied to a local so that the window closing between the null check and the
    ''' call cannot cause a null dereference. This shared method is also the OnNewAlarm handler.
    ''' </summary>
    Public Shared Sub RefreshAlarms()
        Dim frm As AlarmsDialog = _frm
        If frm IsNot Nothing Then
            frm.DoRefreshAlarms()
        End If
    End Sub

#End Region

#Region "Events"

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click

        ' Releasing the table before closing makes any pending worker result a no-op in
        ' UpdateDataSource.
        Destroy()
        Me.Close()
    End Sub

    Private Sub AlarmsDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Destroy runs a second time after the Close button, but its null check makes that
        ' harmless.
        Destroy()

        _frm.Dispose()
        _frm = Nothing
    End Sub

    Private Sub uiRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRefresh.Click

        DoRefreshAlarms()
    End Sub

    ''' <summary>
    ''' Runs on a pool thread, so the captured cultures are set before any localized strings are
    ''' read. The result is a new table that is never shared with the grid.
    ''' </summary>
    Private Sub loadAlarms_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _loadAlarms.DoWork

        Thread.CurrentThread.CurrentCulture = _currentCulture
        Thread.CurrentThread.CurrentUICulture = _currentUICCulture

        Dim table = CreateDataTable()
        LoadAlarms(table)
        e.Result = table
    End Sub

    Private Sub loadAlarms_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _loadAlarms.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            EventUtils.AddExceptionToEventLog(e.Error, True)
            Exit Sub
        End If
        ' Reached on success only. On error the exception is logged and the grid keeps its
        ' previous contents.
        UpdateDataSource(CType(e.Result, DataTable))
    End Sub

    Private Sub UpdateDataSource(ByVal dt As DataTable)

        If Me.InvokeRequired Then
            Me.Invoke(New UpdateDataSourceDelegate(AddressOf UpdateDataSource), New Object() {dt})
        Else
            ' A null table means the window was closed while the load was running.
            If _table Is Nothing Then
                Exit Sub
            End If

            Dim myTable As DataTable = dt
            ' After AcceptChanges, every existing row starts this step Unchanged. Rows the new
            ' load still reports are matched by the four-column key. Any row left Unchanged after
            ' the merge is treated as no longer reported and is deleted below.
            _table.Merge(myTable)

            Dim notChanged As DataTable = _table.GetChanges(DataRowState.Unchanged)
            If notChanged IsNot Nothing Then
                ' GetChanges returns a copy, so each row is located in the bound table by its key
                ' values before it is deleted.
                For Each Row As DataRow In notChanged.Rows
                    _table.Rows.Find(New Object() {Row(TableColumns.PluginID.ToString), Row(TableColumns.Controller.ToString), Row(TableColumns.Source.ToString), Row(TableColumns.Description.ToString)}).Delete()
                Next
            End If

            ' DevExpress group row handles are negative: they start at -1 and count down until the
            ' handle is no longer valid. A group is expanded when its first data row is newly
            ' added. This must run before AcceptChanges, which resets every row state to
            ' Unchanged.
            Dim groupHandle As Integer = -1
            Do While uiAlarmsView.IsValidRowHandle(groupHandle)
                Dim dataRowHandle As Integer = uiAlarmsView.GetDataRowHandleByGroupRowHandle(groupHandle)
                If uiAlarmsView.GetDataRow(dataRowHandle).RowState = DataRowState.Added Then
                    uiAlarmsView.ExpandGroupRow(groupHandle)
                End If
                groupHandle -= 1
            Loop

            _table.AcceptChanges()
            uiAlarmsView.BestFitColumns()
        End If
    End Sub

    ''' <summary>
    ''' All seven columns are strings, timestamps included. Adding a second row with the same
    ''' controller ID, title, source and description raises a constraint error.
    ''' </summary>
    Private Shared Function CreateDataTable() As DataTable

        Dim table As New DataTable With {.Locale = _currentCulture}
        table.Columns.Add(TableColumns.PluginID.ToString)
        table.Columns.Add(TableColumns.Controller.ToString)
        table.Columns.Add(TableColumns.Source.ToString)
        table.Columns.Add(TableColumns.Description.ToString)
        table.Columns.Add(TableColumns.Status.ToString)
        table.Columns.Add(TableColumns.SetDate.ToString)
        table.Columns.Add(TableColumns.ClearedDate.ToString)

        table.PrimaryKey = New DataColumn() {table.Columns(TableColumns.PluginID.ToString), table.Columns(TableColumns.Controller.ToString), table.Columns(TableColumns.Source.ToString), table.Columns(TableColumns.Description.ToString)}
        Return table
    End Function

    Private Sub Destroy()
        If _table IsNot Nothing Then
            _table.Clear()
            _table.Dispose()
            _table = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Starts a load directly. Unlike DoRefreshAlarms, it does not check IsBusy, so RunWorkerAsync
    ''' throws InvalidOperationException if a load is already running.
    ''' </summary>
    Private Sub LoadAlarms(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

        _loadAlarms.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Fills the given table with each unacknowledged alarm entry, then each controller's events.
    ''' Only plugins that are valid and whose domain is connected are read.
    ''' </summary>
    Private Sub LoadAlarms(ByVal table As DataTable)

        Dim timeFormat As String = DateTimeUtils.GetGeneralFormatWithMsec()
        Dim addedControllerTitles As New List(Of String)


        For Each obj As Object In ShellUtils.ActivePlugins
            ' The enumeration yields DictionaryEntry items, and the plugin is in Value. Values
            ' that are not IDevicePlugin are skipped.
            Dim kvp As DictionaryEntry = CType(obj, DictionaryEntry)

            Dim plugIn As IDevicePlugin = TryCast(kvp.Value, IDevicePlugin)
            If plugIn IsNot Nothing AndAlso plugIn.PluginState = PluginState.Valid AndAlso plugIn.Domain.IsConnected Then

                ' Each controller subscribes to OnNewAlarm at most once per dialog instance, the
                ' handler an earlier instance added being removed first. The
                ' key is the ID as eight uppercase hex digits, for example 255 becomes "000000FF".
                If Not _activeHandlers.Contains(plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture)) Then
                    _activeHandlers.Add(plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture))
                    RemoveHandler plugIn.Domain.OnNewAlarm, AddressOf RefreshAlarms
                    AddHandler plugIn.Domain.OnNewAlarm, AddressOf RefreshAlarms
                End If

                ' The title is combined with the hex ID, for example "Relay - 000000FF". This
                ' makes sure a controller reached through more than one plugin entry is loaded
                ' only once per pass.
                Dim controllerTitle As String = String.Format(CultureInfo.InvariantCulture, "{0} - {1}", plugIn.ControllerTitle, plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture))

                If Not addedControllerTitles.Contains(controllerTitle) Then
                    addedControllerTitles.Add(controllerTitle)

                    For Each itm As Alarm In plugIn.Domain.Alarms.AlarmsList
                        ' An alarm is skipped when it has no active entries or when its security
                        ' level is above the domain's current level.
                        If itm.ActiveAlarmsCount > 0 AndAlso itm.SecurityLevel <= plugIn.Domain.SecurityLevel Then
                            For Each alEntry In itm.AlarmEntryList
                                Dim statusDescription As String = alEntry.GetStatusDescription(alEntry.Status)
                                If alEntry.Status = AlarmState.UNACKNOWLEDGED_ALARM Then
                                    Try
                                        Dim dtrow As DataRow = table.NewRow
                                        If dtrow IsNot Nothing Then
                                            dtrow.Item(TableColumns.PluginID.ToString) = plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture)
                                            dtrow.Item(TableColumns.Controller.ToString) = plugIn.ControllerTitle
                                            dtrow.Item(TableColumns.Source.ToString) = itm.Source
                                            ' The description comes from the entry's indexer, in
                                            ' the UI language captured for this instance.
                                            dtrow.Item(TableColumns.Description.ToString) = alEntry(_currentLanguage)
                                            dtrow.Item(TableColumns.Status.ToString) = statusDescription


                                            ' DateTime.MinValue marks a missing time and is shown
                                            ' as an empty cell. Other times are formatted
                                            ' invariantly with milliseconds.
                                            If alEntry.SetTime > DateTime.MinValue Then
                                                dtrow.Item(TableColumns.SetDate.ToString) = alEntry.SetTime.ToString(timeFormat, CultureInfo.InvariantCulture)
                                            Else
                                                dtrow.Item(TableColumns.SetDate.ToString) = String.Empty
                                            End If

                                            If alEntry.ClearTime > DateTime.MinValue Then
                                                dtrow.Item(TableColumns.ClearedDate.ToString) = alEntry.ClearTime.ToString(timeFormat, CultureInfo.InvariantCulture)
                                            Else
                                                dtrow.Item(TableColumns.ClearedDate.ToString) = String.Empty
                                            End If
                                        End If
                                        table.Rows.Add(dtrow)
                                    Catch ex As Exception
                                        ' A failing row, such as one that duplicates a key, is
                                        ' logged and skipped, and the remaining entries still
                                        ' load.
                                        EventUtils.AddExceptionToEventLog(ex, True)
                                    End Try
                                End If
                            Next
                        End If
                    Next

                    LoadEvents(plugIn, table)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the alarm log in order, so a later entry for the same description overrides an earlier
    ''' one. For example, if an unacknowledged event is followed by an acknowledged one, the first
    ''' adds a row and the second deletes it. Deleting an Added row removes it outright, so a third
    ''' unacknowledged entry would add the row again.
    ''' </summary>
    Private Sub LoadEvents(ByVal plugIn As IDevicePlugin, ByVal table As DataTable)

        Dim timeFormat As String = DateTimeUtils.GetGeneralFormatWithMsec()
        ' Every event row uses this localized source name, which places all events of a controller
        ' under one Source value.
        Dim sourceName As String = MLString.ml_string(178, "Events")

        For Each itm As LogEntry In plugIn.Domain.Alarms.AlarmLog.Log

            If itm.EntryType = AlarmLogEntryType.EVENT Then
                Dim dataRowExist As Boolean = False

                Dim foundRow As DataRow = table.Rows.Find(New Object() {plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture), plugIn.ControllerTitle, sourceName, itm.Description})
                If foundRow IsNot Nothing Then
                    If itm.State = AlarmState.UNACKNOWLEDGED_EVENT Then
                        foundRow(TableColumns.Status.ToString) = itm.GetStatusDescription
                        foundRow(TableColumns.SetDate.ToString) = itm.EntryTime.ToString(timeFormat, CultureInfo.InvariantCulture)
                    Else
                        foundRow.Delete()
                    End If
                    dataRowExist = True
                End If

                If Not dataRowExist AndAlso itm.State = AlarmState.UNACKNOWLEDGED_EVENT Then

                    Dim newRow As DataRow = table.NewRow
                    If newRow IsNot Nothing Then
                        newRow.Item(TableColumns.PluginID.ToString) = plugIn.Domain.ProductInfo.ControllerID.ToString("X8", CultureInfo.InvariantCulture)
                        newRow.Item(TableColumns.Controller.ToString) = plugIn.ControllerTitle
                        newRow.Item(TableColumns.Source.ToString) = sourceName
                        newRow.Item(TableColumns.Description.ToString) = itm.Description
                        newRow.Item(TableColumns.Status.ToString) = itm.GetStatusDescription

                        If itm.EntryTime > DateTime.MinValue Then
                            newRow.Item(TableColumns.SetDate.ToString) = itm.EntryTime.ToString(timeFormat, CultureInfo.InvariantCulture)
                        Else
                            newRow.Item(TableColumns.SetDate.ToString) = String.Empty
                        End If

                        newRow.Item(TableColumns.ClearedDate.ToString) = String.Empty
                    End If

                    table.Rows.Add(newRow)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up the plugin by its key in ActivePlugins.
    ''' </summary>
    Private Function GetPlugin(ByVal pluginID As String) As Interfaces.IDevicePlugin

        Return ShellUtils.ActivePlugins(pluginID)
    End Function

    ''' <summary>
    ''' Tree nodes at level 1 carry the plugin ID in their parent's Tag, and nodes at level 2 carry
    ''' it in their grandparent's Tag. Hits that are not on a cell, or on any other level, yield
    ''' Nothing.
    ''' </summary>
    Private Function GetPlugin(ByVal hitInfo As TreeListHitInfo) As IDevicePlugin

        Dim plugin As IDevicePlugin = Nothing
        If hitInfo.HitInfoType = HitInfoType.Cell Then

            If hitInfo.Node.Level = 1 Then
                plugin = GetPlugin(hitInfo.Node.ParentNode.Tag.ToString())
            ElseIf hitInfo.Node.Level = 2 Then
                plugin = GetPlugin(hitInfo.Node.ParentNode.ParentNode.Tag.ToString())
            End If
        End If

        Return plugin
    End Function

    ''' <summary>
    ''' Returns Nothing when no plugin matches the ID.
    ''' </summary>
    Private Function GetAlarm(ByVal pluginID As String, ByVal alarmSourceName As String) As Alarm

        Dim plugin As IDevicePlugin = GetPlugin(pluginID)
        Dim foundAlarm As Alarm = Nothing

        If plugin IsNot Nothing Then
            foundAlarm = plugin.Domain.Alarms.GetAlarm(alarmSourceName)
        End If

        Return foundAlarm
    End Function

    ''' <summary>
    ''' A domain security level of 2 or more always allows clearing. Below that, clearing is allowed
    ''' only when the alarm exists and none of its entries is in an acknowledged or unacknowledged
    ''' alarm state. If the alarm is not found, clearing is refused.
    ''' </summary>
    Private Function IsClearAllowed(ByVal pluginID As String, ByVal alarmSourceName As String) As Boolean

        Dim plugin As IDevicePlugin = GetPlugin(pluginID)
        If plugin.Domain.SecurityLevel < 2 Then
            Dim foundAlarm As Alarm = GetAlarm(pluginID, alarmSourceName)

            If foundAlarm IsNot Nothing Then
                For Each aEntry As AlarmEntry In foundAlarm.AlarmEntryList
                    Select Case aEntry.Status
                        Case AlarmState.UNACKNOWLEDGED_ALARM, AlarmState.ACKNOWLEDGED_ALARM
                            Return False
                    End Select
                Next

                Return True
            End If
        Else
            Return True
        End If


        Return False
    End Function

    ''' <summary>
    ''' Same level rule as the two-argument overload, but decided by the first entry with the given
    ''' bit number. If no entry has that bit, or the alarm is not found, clearing is refused when
    ''' the level is below 2.
    ''' </summary>
    Private Function IsClearAllowed(ByVal pluginID As String, ByVal alarmSourceName As String, ByVal bitNumber As Integer) As Boolean

        Dim plugin As IDevicePlugin = GetPlugin(pluginID)
        If plugin.Domain.SecurityLevel < 2 Then
            Dim foundAlarm As Alarm = GetAlarm(pluginID, alarmSourceName)

            If foundAlarm IsNot Nothing Then

                For Each aEntry As AlarmEntry In foundAlarm.AlarmEntryList
                    If aEntry.BitNumber = bitNumber Then
                        Return Not (aEntry.Status = AlarmState.ACKNOWLEDGED_ALARM Or aEntry.Status = AlarmState.UNACKNOWLEDGED_ALARM)
                    End If
                Next
            End If
        Else
            Return True
        End If

        Return False
    End Function

    Private Sub DoRefreshAlarms()
        Try
            ' The IsBusy check drops refresh requests while a load runs. The catch covers a load
            ' that starts between the check and the call, which makes RunWorkerAsync throw.
            If _loadAlarms IsNot Nothing AndAlso Not _loadAlarms.IsBusy Then
                _loadAlarms.RunWorkerAsync()
            End If
        Catch iex As InvalidOperationException
        End Try
    End Sub

#End Region
End Class
