' Shows a connected controller's alarm configuration and logs in a settings view. Initialize fills
' a property grid with the alarm list's header values and a grid with one row per alarm class, and
' each row carries its Alarm object. Clicking a class row reads that class's current and old bit
' bytes from the device and lists its entries. The load button fills a second grid from the device
' event log, but only while connected. LoadSOEFromDB builds the same grid from database SOE and
' alarm log rows instead.
Imports System.Text
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Class AlarmView
    Inherits BaseSettingsView


    ''' <summary>
    ''' Set in Initialize before any load runs; every loader and the click handler read alarms,
    ''' connection and product info through it.
    ''' </summary>
    Private _app As BESTCOMSPro.MainLibrary.IApplication
    ''' <summary>
    ''' Time adds TimeFraction*10 milliseconds, so a fraction of 5 adds 50 ms. AlarmActive '0' maps
    ''' to Active, '1' to Set and anything else to Cleared. The column names match SOE_QUERY so the
    ''' two result tables line up when merged.
    ''' </summary>
    Private Const ALARMS_QUERY As String = "SELECT ast.Name, DATEADD(ms,TimeFraction*10,Time) AS Time, ad.Description, CASE al.AlarmActive WHEN '0' THEN 'Active' WHEN '1' THEN 'Set' ELSE 'Cleared' END AS State " &
                                            "FROM AlarmLog al INNER JOIN AlarmDescriptions ad ON al.AlarmStructureID = ad.AlarmStructureID INNER JOIN AlarmStructures ast ON al.AlarmStructureID = ast.AlarmStructureID INNER JOIN ControllerTypes ct ON ast.ControllerTypeID = ct.ControllerTypeID"
    ''' <summary>
    ''' State '0' becomes 'True' and every other value 'False'. The WHERE and ORDER BY clauses are
    ''' appended by LoadSOEFromDB.
    ''' </summary>
    Private Const SOE_QUERY As String = "SELECT PortName as Name, DATEADD(ms, TimeFraction * 10, Time) AS Time, Description, Case State WHEN '0' then 'True' ELSE 'False' END as State  FROM SOE"

    ''' <summary>
    ''' The base is initialized first, then _app is taken from the controller, because both loaders
    ''' dereference _app immediately.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        Me.LoadAlarmLog()
        Me.LoadAlarmClasses()
        'this set the correct border displayed for the panels within the splitter control
        Me.SplitContainerControl1.Panel1.Tag = "LftPnl"
        Me.SplitContainerControl1.Panel2.Tag = "RitPnl"
        Me.SplitContainerControl2.Panel1.Tag = "LftPnl"
        Me.SplitContainerControl2.Panel2.Tag = "RitPnl"
        SplitContainerControl3.Panel1.Tag = "TopPnl"
        SplitContainerControl3.Panel2.Tag = "BotPnl"


    End Sub

    Private Sub LoadAlarmLog()
        With Me.uiAlarmListProperties
            ' "X" gives uppercase hex with no padding, so 255 shows as 0xFF.
            .Rows.Add("Log Pointer", String.Format("0x{0}", _app.Alarms.AlarmsList.LogPointer.ToString("X")))
            .Rows.Add("Start Addr", String.Format("0x{0}", _app.Alarms.AlarmsList.StartAddress.ToString("X")))
            .Rows.Add("End Addr", String.Format("0x{0}", _app.Alarms.AlarmsList.EndAddress.ToString("X")))
            .Rows.Add("Entry Size", _app.Alarms.AlarmsList.EntrySize.ToString())
        End With
    End Sub
    Private Sub LoadAlarmClasses()
        For Each _alarmclass As Alarm In _app.Alarms.AlarmsList
            ' Both start addresses are padded to eight hex digits, but the description start
            ' address is not padded. Rows.Add returns the new index so the row can be tagged.
            Dim row As Integer = Me.uiAlarmClasses.Rows.Add(_alarmclass.Source, _alarmclass.Classification, _alarmclass.SecurityLevel, _alarmclass.Count, _alarmclass.DescriptionStartAddress.ToString("X"), _alarmclass.DescriptionSize, _alarmclass.StartAddress.ToString("X8"), _alarmclass.OldStartAddress.ToString("X8"))
            ' The tag is how the click handler gets back the Alarm behind a row.
            Me.uiAlarmClasses.Rows(row).Tag = _alarmclass
        Next
    End Sub

    Private Sub uiAlarmClasses_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles uiAlarmClasses.CellClick
        ' CurrentRow can be Nothing, for example when the grid has no rows.
        If Me.uiAlarmClasses.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' Rows whose tag is not an Alarm are ignored.
        Dim _alarmclass As Alarm = TryCast(Me.uiAlarmClasses.CurrentRow.Tag, Alarm)
        If _alarmclass IsNot Nothing Then
            LoadAlarmsAndState(_alarmclass)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the entries grid from scratch. Only the first entry row shows the current bit bytes
    ''' and only the second shows the old bit bytes, so a class with two or more entries costs two
    ''' device reads per click.
    ''' </summary>
    Private Sub LoadAlarmsAndState(ByVal alarmClass As Alarm)
        Me.uiAlarms.Rows.Clear()
        Dim _count As Integer = 0
        For Each _alarm As AlarmEntry In alarmClass.AlarmEntryList

            Dim _statusDesc As String = _alarm.GetStatusDescription

            _count += 1

            Select Case _count
                Case 1
                    'For first row, need to display all bits

                    Dim byteToRead As Integer = CInt(Math.Ceiling(alarmClass.Count / 8))
                    Dim _deviceData As Communications.DeviceReadData = _app.Connection.ReadDevice(CUInt(alarmClass.StartAddress), byteToRead)
                    Dim _sb As New StringBuilder

                    ' Each byte is written as hex followed by a space, so two bytes read as "XX YY
                    ' ".
                    For Each _byte As Byte In _deviceData.Buffer
                        _sb.Append(String.Format("{0} ", BinaryUtils.ByteToHex(_byte)))
                    Next

                    Me.uiAlarms.Rows.Add(_alarm.BitNumber.ToString(), _alarm.Description, _statusDesc, "Current Bits", _sb.ToString())
                Case 2

                    Dim byteToRead As Integer = CInt(Math.Ceiling(alarmClass.Count / 8))
                    ' Reads the same number of bytes, but from the old-state address.
                    Dim _deviceData As Communications.DeviceReadData = _app.Connection.ReadDevice(CUInt(alarmClass.OldStartAddress), byteToRead)
                    Dim _sb As New StringBuilder

                    For Each _byte As Byte In _deviceData.Buffer
                        _sb.Append(String.Format("{0} ", BinaryUtils.ByteToHex(_byte)))
                    Next

                    Me.uiAlarms.Rows.Add(_alarm.BitNumber.ToString(), _alarm.Description, _statusDesc, "Old Bits", _sb.ToString())

                Case Else
                    Me.uiAlarms.Rows.Add(_alarm.BitNumber.ToString(), _alarm.Description, _statusDesc)
            End Select


        Next
    End Sub

    Private Sub uiLoadSOE_Click(sender As Object, e As EventArgs) Handles uiLoadSOE.Click
        LoadDeviceLogs()
    End Sub

    ''' <summary>
    ''' Loads SOE rows and then alarm log rows for the current controller, each query sorted by
    ''' Time, into two tables with matching column names.
    ''' </summary>
    Private Sub LoadSOEFromDB()
        Dim _sql As New StringBuilder
        _sql.Append(SOE_QUERY)
        _sql.Append(String.Format(" where ControllerID = {0}", _app.ProductInfo.ControllerID))
        _sql.Append(" order by Time")
        Dim _dt As New DataTable
        Dim _alarmTable As New DataTable
        Using _db As New AppDatabase
            Using _reader As IDataReader = _db.ReadData(_sql.ToString)
                _dt.Load(_reader)
            End Using

            _sql = New StringBuilder
            _sql.Append(ALARMS_QUERY)
            _sql.Append(String.Format(" where ControllerID = {0}", _app.ProductInfo.ControllerID))
            _sql.Append(" order by Time")

            Using _reader As IDataReader = _db.ReadData(_sql.ToString)
                _alarmTable.Load(_reader)
            End Using
            ' Neither table has a primary key, so Merge appends the alarm rows after the SOE rows
            ' instead of interleaving them by time.
            _dt.Merge(_alarmTable, True)
        End Using

        Me.GridControl1.DataSource = _dt
        Me.GridView1.Columns("Time").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ' "G" is the general date plus long time pattern.
        Me.GridView1.Columns("Time").DisplayFormat.FormatString = "G"
    End Sub
    Private Sub LoadDeviceLogs()

        ' The device log comes from the live device, so nothing is built without a connection.
        If Not _app.IsConnected Then
            CustomMessageBoxController.ShowMessage(Me, "Not available unless connected to device", "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
            Exit Sub
        End If

        Dim _dt As New DataTable

        ' Columns added by name alone hold strings, so sortable values are formatted to sort
        ' correctly as text.
        _dt.Columns.Add("#")
        _dt.Columns.Add("Time")
        _dt.Columns.Add("TimeDisplay")
        _dt.Columns.Add("Description")
        _dt.Columns.Add("State")

        ' Bound before the rows are added so the view has these columns when their sort settings
        ' are set below.
        GridControl1.DataSource = _dt

        Dim msFormat As String = DateTimeUtils.GetGeneralFormatWithMsec


        With Me.GridView1

            'On first run, sort by data in the display time column - after sorting once, 
            'subsequent initializations will re-sort according to existing sort order of columns.
            With .Columns("#")
                .SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
                .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            End With

            With .Columns("Time")
                .Visible = False  'never display
                .SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
                .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            End With

            With .Columns("TimeDisplay")
                .SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
                .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

            End With
        End With


        Dim _count As Integer = 0
        For Each _entry As LogEntry In _app.Alarms.DeviceLog.Log
            _count += 1
            Dim _row As DataRow = _dt.NewRow
            ' Zero-padding to five digits makes text order match numeric order: 7 becomes "00007"
            ' and sorts before "00010".
            _row("#") = _count.ToString("D5")
            ' Raw ticks are kept in the hidden column so time order does not depend on the display
            ' format.
            _row("Time") = _entry.EntryTime.Ticks
            _row("TimeDisplay") = _entry.EntryTime.ToString(msFormat)
            _row("Description") = _entry.Description
            _row("State") = _entry.State.ToString
            _dt.Rows.Add(_row)
        Next

        ' Rebinding after filling makes the grid show the rows that were added.
        GridControl1.DataSource = _dt
    End Sub


End Class
