Option Explicit On
Option Strict Off

Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Friend Class AlarmsView
    Inherits BaseMeterView

#Region " Constructors and Destructors "
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " TableColumns Enumeration "
    ''' <summary>
    ''' Lists the columns in the alarms data table
    ''' </summary>
    Private Enum TableColumns
        ''' <summary>
        ''' Only the member names are used, as column names.
        ''' </summary>
        Controller = 0
        Source
        Description
        Status
        SetDate
        ClearedDate
    End Enum
#End Region

#Region " Fields "
    ''' <summary>
    ''' The reference to the application object
    ''' </summary>
    Private _app As MainLibrary.IApplication

    ''' <summary>
    ''' Used to store current data
    ''' </summary>
    Private _table As DataTable

    ''' <summary>
    ''' Saves the state of the first load. 
    ''' </summary>
    Private _initialized As Boolean = False

    ''' <summary>
    ''' Loads the alarms in the background
    ''' </summary>
    Private WithEvents _loadAlarms As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' The two letter language code of the UI culture
    ''' </summary>
    Private _currentLanguage As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
#End Region

#Region " Delegates "
    ''' <summary>
    ''' Delegate to support cross thread control access
    ''' </summary>
    ''' <param name="dt">the data table with the new results</param>
    Private Delegate Sub UpdateDataSourceDelegate(ByVal dt As DataTable)

#End Region

#Region " BaseMeterView Methods "
    ''' <inheritdoc/>
    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        ' The table and data source are set up before the first load starts, and the NewAlarm
        ' handler is added afterwards. A completed load always finds _table ready to merge into.
        MyBase.Initialize(controller)

        'Saves the reference to the application object
        _app = controller.App

        'Initializes the table
        _table = CreateDataTable()

        'Initially set the data source so populating the table can be done
        'on the constructor rather than the initial asynchronous load.  
        'This also enables the grid to initialize and group properly.
        uiAlarmsGrid.DataSource = _table

        'Log the culture data
        Log.VerboseFormat("Current Culture {0}, UI Culture {1}, Language {2}", _
                              CurrentCulture.Name, CurrentUICulture.Name, _currentLanguage)

        'Asynchronously load the data
        RefreshAlarms()

        'Subscribes to the NewAlarm Event
        AddHandler _app.OnNewAlarm, AddressOf RefreshAlarms

    End Sub

#End Region

#Region " Methods "
    ''' <summary>
    ''' Triggers the asynchronous alarms loading
    ''' </summary>
    Public Sub RefreshAlarms()
        ' RunWorkerAsync throws while a load is running. An alarm raised during a load therefore
        ' starts no second load.
        If Not _loadAlarms.IsBusy Then
            _loadAlarms.RunWorkerAsync()
        End If
    End Sub
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Actions performed when the form is closed
    ''' </summary>
    Private Sub AlarmsView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Unsubscribes from the NewAlarm Event
        RemoveHandler _app.OnNewAlarm, AddressOf RefreshAlarms

        'Dispose the table
        If _table IsNot Nothing Then
            ' Setting the field to Nothing makes a load that completes after closing skip the
            ' merge.
            _table.Clear()
            _table.Dispose()
            _table = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Defines the cultures for the backgroundworker, so resource strings work
    ''' </summary>
    Private Sub loadAlarms_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _loadAlarms.DoWork
        'Update the Threads Ui culture information
        System.Threading.Thread.CurrentThread.CurrentUICulture = CurrentUICulture

        'Update the Threads culture information
        System.Threading.Thread.CurrentThread.CurrentCulture = CurrentCulture

        'Initializes the thread table
        Dim threadTable = CreateDataTable()

        'Loads the alarm sources to the threads table
        LoadAlarms(threadTable)

        'Loads the events to the threads table
        LoadEvents(threadTable)

        'Passes the result back to the completion method
        e.Result = threadTable
    End Sub

    ''' <summary>
    ''' Updates the datasource with the new values
    ''' </summary>
    ''' <remarks>This uses information that changed from last load to merge with the existing datasource.  This is done so alarms can exist in two tables and not be deleted when one table is refreshed.</remarks>
    Private Sub loadAlarms_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _loadAlarms.RunWorkerCompleted
        ' Reading e.Result rethrows any exception from DoWork, wrapped in a
        ' TargetInvocationException.
        If e.Error IsNot Nothing Then
            Log.Error(e.Error)
            Exit Sub
        End If
        UpdateDataSource(e.Result)
    End Sub

    ''' <summary>
    ''' Updates the datasource with the new values
    ''' </summary>
    ''' <remarks>This uses information that changed from last load to merge with the existing datasource.  This is done so alarms can exist in two tables and not be deleted when one table is refreshed.</remarks>
    Private Sub UpdateDataSource(ByVal dt As DataTable)

        'Checks if cross thread access is required
        If Me.InvokeRequired Then
            ' RunWorkerCompleted arrives on a pool thread when the load was started off the UI
            ' thread, so the grid's data source is only touched after marshalling here.
            Me.Invoke(New UpdateDataSourceDelegate(AddressOf UpdateDataSource), New Object() {dt})
            Exit Sub
        End If

        ' The merge treats every row still Unchanged afterwards as absent from the fresh load and
        ' deletes it. This only works because _table holds nothing but accepted rows when a load
        ' starts. Checking _table for Nothing also drops a result that arrives after FormClosing
        ' has released the table.
        If dt IsNot Nothing AndAlso _table IsNot Nothing Then
            'Merge the loaded table with the existing content
            _table.Merge(dt)

            'Delete the deleted rows
            Using tableChanges As DataTable = _table.GetChanges(DataRowState.Unchanged)
                If tableChanges IsNot Nothing Then
                    For Each row As DataRow In tableChanges.Rows
                        ' The key values are read in PrimaryKey order (Source, then Description),
                        ' which is the order Rows.Find expects. The rows come from a copy of
                        ' _table, so each one is found in _table itself.
                        _table.Rows.Find(New Object() {row(row.Table.PrimaryKey(0).ColumnName), row(row.Table.PrimaryKey(1).ColumnName)}).Delete()
                    Next
                End If
            End Using
            ' Must come after the deletes: it removes the deleted rows for good and resets every
            ' kept row to Unchanged, which the next merge relies on to spot stale rows.
            _table.AcceptChanges()

            'Expand all groups
            If Not _initialized Then
                _initialized = True
                uiAlarmsView.ExpandAllGroups()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the alarms table to be used for this view
    ''' </summary>
    ''' <returns>the data table</returns>
    Private Function CreateDataTable() As DataTable
        Dim table As New DataTable
        ' Key lookups and sorting use this locale's string comparison rules.
        table.Locale = CurrentCulture

        ' Columns.Add with only a name creates String columns, so dates are kept as formatted
        ' text. The enum names are the column names and must match the grid columns' FieldName
        ' values.
        table.Columns.Add(TableColumns.Controller.ToString)
        table.Columns.Add(TableColumns.Source.ToString)
        table.Columns.Add(TableColumns.Description.ToString)
        table.Columns.Add(TableColumns.Status.ToString)
        table.Columns.Add(TableColumns.SetDate.ToString)
        table.Columns.Add(TableColumns.ClearedDate.ToString)

        ' The key leaves out Controller, so a second row with the same source and description in
        ' one load fails to add. Find calls in UpdateDataSource and LoadEvents pass the key values
        ' in this same order.
        table.PrimaryKey = New DataColumn() {table.Columns(TableColumns.Source.ToString), table.Columns(TableColumns.Description.ToString)}

        Return table
    End Function

#Region " Is Clear Allowed "
    ''' <summary>
    ''' Gets the alarm source with the specified name
    ''' </summary>
    ''' <param name="pluginID">the plugin ID</param>
    ''' <param name="alarmSourceName">the alarm source name</param>
    ''' <returns>the alarm source</returns>
    Private Function GetAlarm(ByVal pluginID As String, _
                              ByVal alarmSourceName As String) As Alarm
        Return _app.Alarms.GetAlarm(alarmSourceName)
    End Function

    ''' <summary>
    ''' Determines if the alarm's clear is valid: you can clear it from the unit. 
    ''' </summary>
    ''' <param name="pluginID">the plugin ID</param>
    ''' <param name="alarmSourceName">the alarm source name</param>
    ''' <returns>true if the alarm source can be cleared, false otherwise</returns>
    Private Function IsClearAllowed(ByVal pluginID As String, _
                                ByVal alarmSourceName As String) As Boolean
        'Confirm application security
        If _app.SecurityLevel < 2 Then
            'Get the alarm source
            Dim alarmSource As Alarm = GetAlarm(pluginID, alarmSourceName)
            ' An unknown source cannot be cleared at security levels below 2.
            If alarmSource IsNot Nothing Then
                Dim clearAllowed As Boolean = True

                ' A single Active or Repeated entry blocks clearing the whole source.
                For Each entry As AlarmEntry In alarmSource.AlarmEntryList

                    'Confirm only if the alarm is active
                    If entry.Status = AlarmState.Active OrElse entry.Status = AlarmState.Repeated Then
                        clearAllowed = False
                        Exit For
                    End If
                Next
                Return clearAllowed
            Else
                Return False
            End If
        Else
            ' At security level 2 or above, clearing is allowed without looking at the alarm
            ' state.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Determines if the alarm bit's clear is valid: you can clear it from the unit. 
    ''' </summary>
    ''' <param name="pluginID">the plugin ID</param>
    ''' <param name="alarmSourceName">the alarm source name</param>
    ''' <param name="bitNumber">the bit number</param>
    ''' <returns>true if the alarm source can be cleared, false otherwise</returns>
    Private Function IsClearAllowed(ByVal pluginID As String, _
                                ByVal alarmSourceName As String, _
                                ByVal bitNumber As Integer) As Boolean
        'Confirm application security
        If _app.SecurityLevel < 2 Then
            'Get the alarm source
            Dim alarmSource As Alarm = GetAlarm(pluginID, alarmSourceName)
            ' The first entry with this bit number decides; a missing source or bit falls through
            ' to False.
            If alarmSource IsNot Nothing Then
                'Search for the bits
                For Each alarmEntry As AlarmEntry In alarmSource.AlarmEntryList
                    'Find the applicable bit number
                    If alarmEntry.BitNumber = bitNumber Then
                        'Confirm if the alarm is active
                        If (alarmEntry.Status = AlarmState.Repeated Or alarmEntry.Status = AlarmState.Active) Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Next alarmEntry
            End If
        Else
            Return True
        End If
        Return False
    End Function

#End Region


#Region " Read Alarms "
    ''' <summary>
    ''' Reads the alarms for the specified controller
    ''' </summary>
    ''' <param name="table">the data table to be filled</param>
    Private Sub LoadAlarms(ByVal table As DataTable)
        Dim dateFormat As String = DateTimeUtils.GetGeneralFormatWithMsec

        'Iterate through Each alarm source
        For Each alarmSource As Alarm In _app.Alarms.AlarmsList
            ' Sources without active alarms, or above the application's security level, add no
            ' rows.
            If alarmSource.ActiveAlarmsCount > 0 AndAlso alarmSource.SecurityLevel <= _app.SecurityLevel Then
                'Iterate the alarm bit information of each alarm source.
                For Each alarmEntry As AlarmEntry In alarmSource.AlarmEntryList
                    Dim alarmStatus As String = alarmEntry.GetStatusDescription
                    ' Only Active entries become rows; Repeated entries are not listed here.
                    If (alarmEntry.Status = AlarmState.Active) Then
                        Try
                            Dim row As DataRow = table.NewRow()
                            If row IsNot Nothing Then

                                row(TableColumns.Controller.ToString) = _app.ControllerTitle
                                row(TableColumns.Source.ToString) = alarmSource.Source
                                row(TableColumns.Description.ToString) = alarmEntry(_currentLanguage)
                                row(TableColumns.Status.ToString) = alarmStatus

                                ' Date.MinValue marks an unset time and is shown as an empty cell.
                                ' Set times are formatted with the invariant culture, not the
                                ' table locale.
                                If alarmEntry.SetTime > Date.MinValue Then
                                    row(TableColumns.SetDate.ToString) = alarmEntry.SetTime.ToString(dateFormat, Globalization.CultureInfo.InvariantCulture)
                                Else
                                    row(TableColumns.SetDate.ToString) = String.Empty
                                End If

                                If alarmEntry.ClearTime > Date.MinValue Then
                                    row(TableColumns.ClearedDate.ToString) = alarmEntry.ClearTime.ToString(dateFormat, Globalization.CultureInfo.InvariantCulture)
                                Else
                                    row(TableColumns.ClearedDate.ToString) = String.Empty
                                End If

                            End If
                            table.Rows.Add(row)
                        Catch ex As Exception
                            ' A failing entry, such as a duplicate source and description, is
                            ' logged and skipped while the rest of the load continues.
                            Log.Error(ex)
                        End Try
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the events for the specified controller
    ''' </summary>
    ''' <param name="table">the data table to be filled</param>
    Private Sub LoadEvents(ByVal table As DataTable)
        Dim dateFormat As String = DateTimeUtils.GetGeneralFormatWithMsec
        Dim eventsSource As String = ml_string(21, "Events")

        'load the alarm log
        For Each alarmEntry As LogEntry In _app.Alarms.AlarmLog.Log
            If (alarmEntry.EntryType = AlarmLogEntryType.Event) Then
                ' The lookup searches rows added earlier in this same pass, so the last log entry
                ' for a description decides the outcome. Log [A Utility t1, A other, A Utility t3]
                ' ends with one row A at t3: deleting a newly added row removes it outright, and
                ' the third entry adds A again.
                Dim foundRow As DataRow = table.Rows.Find(New Object() {eventsSource, alarmEntry.Description})
                If foundRow IsNot Nothing Then
                    If alarmEntry.State = AlarmState.Utility Then
                        foundRow(TableColumns.Status.ToString) = alarmEntry.GetStatusDescription
                        foundRow(TableColumns.SetDate.ToString) = alarmEntry.EntryTime.ToString(dateFormat, Globalization.CultureInfo.InvariantCulture)
                    Else
                        foundRow.Delete()
                    End If
                Else
                    If alarmEntry.State = AlarmState.Utility Then
                        Dim row As DataRow = table.NewRow()
                        If row IsNot Nothing Then

                            row(TableColumns.Controller.ToString) = _app.ControllerTitle
                            row(TableColumns.Source.ToString) = eventsSource
                            row(TableColumns.Description.ToString) = alarmEntry.Description
                            row(TableColumns.Status.ToString) = alarmEntry.GetStatusDescription

                            If alarmEntry.EntryTime > Date.MinValue Then
                                row(TableColumns.SetDate.ToString) = alarmEntry.EntryTime.ToString(dateFormat, Globalization.CultureInfo.InvariantCulture)
                            Else
                                row(TableColumns.SetDate.ToString) = String.Empty
                            End If

                            ' Events never carry a cleared time.
                            row(TableColumns.ClearedDate.ToString) = String.Empty
                        End If
                        table.Rows.Add(row)
                    End If
                End If
            End If
        Next
    End Sub

#End Region

#End Region

End Class
