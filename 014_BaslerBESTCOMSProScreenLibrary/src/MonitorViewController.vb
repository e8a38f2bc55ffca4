' Runs a monitor screen that lists the points watched by one view, refreshes their values through
' a monitor utility object, and can log those values to tab-separated text files.
' PreInitializeController first loads the view's refresh settings from MonitorViews.
' InitializeController then gets the utility for the view suffix, applies those settings, builds
' the grid columns, fills the utility's entries from MonitorElements and calls RunOnce. After
' that, each OnTaskComplete event or screen update goes through Refresh, which rebuilds the grid
' rows and, while export is on, appends one line to the export file. _monitorUtils is the shared
' state at the centre of all this: ShutdownMonitor disposes it and sets it to Nothing, and the
' members that check for Nothing then do nothing.
Imports STP = Basler.BESTCOMSPro.Utilities.SignalTypeEnum
Imports CC = Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary

Public Class MonitorViewController
    Inherits MainLibrary.BaseDataController
    Implements IDisposable


    ''' <summary>
    ''' Value in seconds. It is used as the starting interval and again when the stored interval is
    ''' empty.
    ''' </summary>
    Private Const DEFAULT_REFRESH_INTERVAL As Integer = 10
    ''' <summary>
    ''' The placeholder takes the numeric address, so address 40 becomes "H Reg 40".
    ''' </summary>
    Private Const HOLDREG_FORMAT_STR As String = "H Reg {0}"
    Private Const COIL_FORMAT_STR As String = "Coil {0}"

    Private _app As MainLibrary.IApplication
    Private _plugin As MainLibrary.IDeviceApp
    Private _view As MonitorView
    ''' <summary>
    ''' The view name suffix. It is the ViewID key for the MonitorViews and MonitorElements queries
    ''' and selects which monitor utility is used.
    ''' </summary>
    Private _monitorID As String
    Private _viewText As String
    ''' <summary>
    ''' Backs the grid. InitializeGrid adds its columns once, and LoadMonitor replaces its rows on
    ''' every refresh.
    ''' </summary>
    Private _dataTable As New DataTable
    ''' <summary>
    ''' Declared WithEvents so that OnTaskComplete drives refreshes. It is Nothing before
    ''' InitializeController and after ShutdownMonitor.
    ''' </summary>
    Private WithEvents _monitorUtils As ccTool.App.MonitorViewUtils


    Private _busyFlag As Boolean = False
    ''' <summary>
    ''' Base path of the export file. GetExportFileName derives the numbered rollover names from it.
    ''' </summary>
    Private _exportFileName As String = String.Empty
    Private _exportMonitor As Boolean = False
    ''' <summary>
    ''' Rollover number. 0 means the base file, and n means the file with "_n" in its name.
    ''' </summary>
    Private _exportCount As Integer = 0
    Private _mvcontrollerName As String
    Private _contrllerAddress As String
    Private _refreshEnabled As Boolean = True
    ''' <summary>
    ''' Default value only. GetMonitorProperties replaces it with the stored setting when a
    ''' MonitorViews row exists.
    ''' </summary>
    Private _refreshInterval As TimeSpan = TimeSpan.FromSeconds(DEFAULT_REFRESH_INTERVAL)
    Private _eventView As EvntView
    Private _gcMonitorController As GphChannelMonitorController = Nothing
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs before InitializeController, so the stored refresh settings are already in the fields
    ''' when the monitor utility is created.
    ''' </summary>
    Protected Overrides Sub PreInitializeController(app As MainLibrary.IApplication, viewname As String, viewnamesuffix As String, viewText As String)
        MyBase.PreInitializeController(app, viewname, viewnamesuffix, viewText)

        _app = app
        _monitorID = viewnamesuffix

        ' Needs _monitorID to be set first, because it is the query key.
        GetMonitorProperties()
    End Sub


    Protected Overrides Sub InitializeController(app As MainLibrary.IApplication, viewname As String, viewnamesuffix As String, viewText As String)

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)


        ' The application must also implement IDeviceApp. DirectCast throws InvalidCastException
        ' if it does not.
        _plugin = DirectCast(app, MainLibrary.IDeviceApp)
        _view = DirectCast(Me.View, MonitorView)
        _monitorID = viewnamesuffix
        _viewText = viewText

        _monitorUtils = _plugin.GetMonitorUtils(viewnamesuffix)
        _monitorUtils.Enable = _refreshEnabled
        _monitorUtils.Interval = _refreshInterval

        ' The columns must exist before LoadMonitor adds its three-value rows.
        InitializeGrid()

        GenerateMonitorList()

        ' Shows rows for the newly built entry list before any refresh event arrives.
        LoadMonitor(_monitorUtils.MonitorList)

        _monitorUtils.RunOnce()
    End Sub

    ''' <summary>
    ''' Limit in kilobytes, because ExportMonitor divides the byte size by 1024. With 5000, a file
    ''' rolls over once the next line would take it past 5,120,000 bytes.
    ''' </summary>
    Friend Property MaxFileSize As Integer = 5000


    ''' <summary>
    ''' The setter writes the value to MonitorViews before applying it. Before InitializeController
    ''' the utility is Nothing, so only the field and the database change, and InitializeController
    ''' applies the field later.
    ''' </summary>
    Friend Property RefreshEnable As Boolean
        Get
            Return _refreshEnabled
        End Get
        Set(value As Boolean)

            _refreshEnabled = value
            MonitorBL.MonitorViews.UpdateRefreshEnable(_monitorID, value)

            If _monitorUtils IsNot Nothing Then
                _monitorUtils.Enable = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same order as RefreshEnable: store the field, persist it, then push it to the
    ''' utility if one exists.
    ''' </summary>
    Friend Property RefreshInterval As TimeSpan
        Get
            Return _refreshInterval
        End Get
        Set(value As TimeSpan)

            _refreshInterval = value
            MonitorBL.MonitorViews.UpdateRefreshRate(_monitorID, value)

            If _monitorUtils IsNot Nothing Then
                _monitorUtils.Interval = value
            End If

        End Set
    End Property


    ''' <summary>
    ''' Order of teardown: the graph controller, then the monitor (which stops export and disposes
    ''' the utility), then the base class.
    ''' </summary>
    Public Overrides Sub Destroy()

        If _gcMonitorController IsNot Nothing Then
            _gcMonitorController.Destroy()
            _gcMonitorController = Nothing
        End If

        ShutdownMonitor()
        MyBase.Destroy()
    End Sub

    ''' <summary>
    ''' Used to re-generate the monitor list in the event a controller has been added, deleted, or edited.
    ''' </summary>
    Friend Sub RefreshGrid()
        ' The check is False after ShutdownMonitor, so calling RefreshGrid on a shut-down view
        ' does nothing.
        If _monitorUtils IsNot Nothing Then

            ' Pause and Resume bracket the rebuild, because GenerateMonitorList clears the
            ' utility's entry list before refilling it.
            _monitorUtils.Pause()

            GenerateMonitorList()
            LoadMonitor(_monitorUtils.MonitorList)

            _monitorUtils.Resume()
        End If
    End Sub

    Friend Sub ShutdownMonitor()

        If _monitorUtils IsNot Nothing Then

            _monitorUtils.Enable = False
            ' StopExport dereferences _monitorUtils, so it has to run before Dispose and before
            ' the field is set to Nothing.
            StopExport()
            _monitorUtils.Dispose()
            _monitorUtils = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Doubles single quotes so that a value stays one literal inside the quoted WHERE text; for
    ''' example, O'Neil becomes O''Neil. A Nothing value becomes an empty string, which gives ViewID
    ''' = ''.
    ''' </summary>
    Private Shared Function EscapeSqlValue(value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True when at least one MonitorViews row exists for this view. When there is none, it
    ''' disables the utility and stops its export.
    ''' </summary>
    Private Function CheckRule_MonitorIsScreenAvailable(ruleID As String) As Boolean

        If String.IsNullOrEmpty(_monitorID) Then
            Return False
        End If

        Dim whereClause As String = String.Format("ViewID = '{0}'", EscapeSqlValue(_monitorID))
        Dim retVal As Boolean = False

        Using db As New AppDatabase
            Using dataReader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorViews", whereClause))
                ' The loop only drains the reader; reading any row means the view still exists.
                While dataReader.Read
                    retVal = True
                End While
            End Using
        End Using

        If retVal = False Then
            ' If we've been deleted from the DB, then stop the monitor. 
            If _monitorUtils IsNot Nothing Then
                _monitorUtils.Enable = False
                _monitorUtils.StopExport()
            End If
        End If

        Return retVal
    End Function

    Private Sub InitializeGrid()
        ' Initialize the Datatable columns
        For Each col As MonitorViewColumns In [Enum].GetValues(GetType(MonitorViewColumns))
            _dataTable.Columns.Add(New DataColumn(GetColumnName(col)))
        Next
    End Sub

    ''' <summary>
    ''' Returns a localized header for known members and falls back to the enum member's name for
    ''' any other.
    ''' </summary>
    Friend Function GetColumnName(item As MonitorViewColumns) As String
        Dim colName As String = item.ToString
        Select Case item
            Case MonitorViewColumns.Address
                Return MLString.ml_string(109, "Address")
            Case MonitorViewColumns.AddressName
                Return MLString.ml_string(1047, "Address Name")
            Case MonitorViewColumns.RamValue
                Return MLString.ml_string(1048, "Ram Value")
            Case Else
                Return colName
        End Select
    End Function

    Private Sub LoadMonitor(monitorList As IEnumerable(Of CC.MonitorEntry))
        ' When called off the UI thread, the call is queued with BeginInvoke and this call returns
        ' at once, before the grid has been updated.
        If _view.InvokeRequired Then
            _view.BeginInvoke(New LoadMonitorDel(AddressOf LoadMonitor), monitorList)
            Exit Sub
        End If

        Dim selectedRow As Integer
        Dim selectedCol As Integer
        Dim firstDisplayedRow As Integer
        Dim firstDisplayedCol As Integer

        ' Scroll and selection positions are captured only when the grid has a visible row, a
        ' visible column and a selected cell. Otherwise all four stay 0 and BindMonitorData
        ' receives zeros.
        If _view.uiDataGrid.FirstDisplayedScrollingRowIndex > -1 AndAlso _view.uiDataGrid.FirstDisplayedScrollingColumnIndex > -1 AndAlso _view.uiDataGrid.SelectedCells.Count > 0 Then
            selectedRow = _view.uiDataGrid.SelectedCells(0).RowIndex
            selectedCol = _view.uiDataGrid.SelectedCells(0).ColumnIndex
            firstDisplayedRow = _view.uiDataGrid.FirstDisplayedScrollingRowIndex
            firstDisplayedCol = _view.uiDataGrid.FirstDisplayedScrollingColumnIndex
        End If

        _dataTable.Rows.Clear()

        For Each item In monitorList
            Dim addrName As String = item.Name
            Dim addrValue As Integer = item.Address
            Dim blockNumber As Integer = item.BlockNumber
            Dim portNumber As Integer = item.PortNumber

            ' Coil and holding-register entries show their formatted address, and ports show the
            ' block's port name. String inputs show the address in hex, so 255 gives "0xFF". Other
            ' entry types keep their Name.
            Select Case item.EntryType
                Case CC.MonitorEntryType.Coil
                    ' addrName is actually a number here
                    addrName = String.Format(COIL_FORMAT_STR, addrValue)
                Case CC.MonitorEntryType.HoldingRegister
                    ' addrName is actually a number here
                    addrName = String.Format(HOLDREG_FORMAT_STR, addrValue)
                Case CC.MonitorEntryType.InputPort
                    addrName = GetInputPortName(blockNumber, portNumber)
                Case CC.MonitorEntryType.OutputPort
                    addrName = GetOutputPortName(blockNumber, portNumber)
                Case CC.MonitorEntryType.StringInput
                    addrName = String.Format("0x{0}", addrValue.ToString("X"))
            End Select

            ' The upper bound is the member count minus one, so there is one slot per column.
            ' Index 0 gets the entry name, 1 the display address computed above, and 2 the value
            ' text.
            Dim rowValues([Enum].GetValues(GetType(MonitorViewColumns)).Length - 1) As String
            rowValues(0) = item.Name

            ' Invalid entries, such as ports whose block or port was not found in
            ' GenerateMonitorList, show the localized "Undefined" text with an empty value.
            If item.Valid Then
                rowValues(1) = addrName
                If item.Value IsNot Nothing Then
                    rowValues(2) = item.Value.StringValue
                Else
                    rowValues(2) = String.Empty
                End If

            Else
                rowValues(1) = MLString.ml_string(1049, "Undefined")
                rowValues(2) = String.Empty
            End If

            _dataTable.Rows.Add(rowValues)
        Next

        ' Passes the saved positions so that the view can restore selection and scrolling after it
        ' rebinds.
        _view.BindMonitorData(_dataTable, selectedRow, selectedCol, firstDisplayedRow, firstDisplayedCol)

    End Sub

    ''' <summary>
    ''' Rebuilds the utility's entries from this view's MonitorElements rows, ordered by EntryIndex.
    ''' That order becomes the row order of the grid and the column order of the export.
    ''' </summary>
    Private Sub GenerateMonitorList()
        _monitorUtils.Clear()
        Using db As New AppDatabase
            Dim whereClause As String = String.Format("ViewID = '{0}' order by EntryIndex", EscapeSqlValue(_monitorID))
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorElements", whereClause))

            ' Stays True only when the query returned no rows.
            Dim eof As Boolean = True

            While reader.Read

                Dim item As New CC.MonitorEntry
                Dim unitID As String = String.Empty
                eof = False

                ' The stored Address is hex text, so "1A" parses to 26. A failed parse or
                ' conversion on any column throws out of this method and leaves the utility
                ' holding only the entries added before the failure.
                With item
                    ' address
                    .Address = Integer.Parse(reader("Address").ToString, Globalization.NumberStyles.AllowHexSpecifier)
                    ' block number
                    .BlockNumber = Convert.ToInt32(reader("BlockNumber").ToString)
                    ' data type
                    .DataType = CType(Convert.ToInt16(reader("DataType").ToString), Utilities.IODataType)
                    ' display as
                    .DisplayType = CType(Convert.ToInt16(reader("DisplayType").ToString), Utilities.NumberBaseType)
                    ' entry type
                    .EntryType = CType(Convert.ToInt32(reader("ElementTypeID").ToString), CC.MonitorEntryType)
                    ' name
                    .Name = reader("Name").ToString
                    ' port number
                    .PortNumber = Convert.ToInt32(reader("PortNumber").ToString)
                    ' eng unit ID
                    unitID = reader("EngUnitID").ToString
                    ' estation
                    .ControllerID = Convert.ToInt32(reader("ControllerID").ToString)
                    'Register Count
                    .RegisterCount = Convert.ToInt32(reader(AppTables.MonitorElements.RegisterCount.ToString).ToString)
                    'SizeInBytes
                    .SizeInBytes = Convert.ToInt32(reader(AppTables.MonitorElements.SizeInBytes.ToString).ToString)
                    'SwapRegisters
                    .SwapRegisters = Convert.ToBoolean(reader(AppTables.MonitorElements.SwapRegisters.ToString))

                    ' Units are looked up only when EngUnitID is set. If several rows match, the
                    ' last one wins; with no match, EngUnits keeps whatever values it had.
                    If Not String.IsNullOrEmpty(unitID) Then
                        Using unitReader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("EngineeringUnits", String.Format("EngUnitID = '{0}'", EscapeSqlValue(unitID))))
                        While unitReader.Read
                            .EngUnits.Offset = Convert.ToInt32(unitReader("Offset").ToString)
                            .EngUnits.Precision = Convert.ToByte(unitReader("Precision").ToString)
                            .EngUnits.ScaleFactor = Convert.ToSingle(unitReader("ScaleFactor").ToString)
                            .EngUnits.StringUnits = unitReader("StringUnits").ToString
                        End While
                        End Using
                    End If

                    ' A port entry is valid only if its block exists and has that input or output.
                    ' Every other entry type is valid.
                    If (.EntryType = CC.MonitorEntryType.InputPort _
                    Or .EntryType = CC.MonitorEntryType.OutputPort) Then
                        .Valid = False

                        Dim blockObj As CC.IBlock = _app.BlockList.GetBlock(.BlockNumber)
                        If blockObj IsNot Nothing Then
                            If .EntryType = CC.MonitorEntryType.InputPort Then
                                If blockObj.GetInput(.PortNumber) IsNot Nothing Then
                                    .Valid = True
                                End If
                            ElseIf .EntryType = CC.MonitorEntryType.OutputPort Then
                                If blockObj.GetOutput(.PortNumber) IsNot Nothing Then
                                    .Valid = True
                                End If
                            End If
                        End If
                    Else
                        .Valid = True
                    End If

                End With

                ' Invalid entries are still added, so they appear as Undefined rows and keep their
                ' place in the order.
                _monitorUtils.AddEntry(item)
            End While

            ' With no MonitorElements rows for this view, the grid table is emptied here as well.
            If eof Then
                _dataTable.Rows.Clear()
            End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Any failure along the chain, such as a missing block or port returning Nothing, is caught
    ''' and becomes the "Undefined" text.
    ''' </summary>
    Private Function GetInputPortName(blockNumber As Integer, portNumber As Integer) As String
        Try
            Return _app.BlockList.GetBlock(blockNumber).GetInput(portNumber).Name
        Catch ex As Exception
            Return MLString.ml_string(1049, "Undefined")
        End Try
    End Function

    Private Function GetOutputPortName(blockNumber As Integer, portNumber As Integer) As String
        Try
            Return _app.BlockList.GetBlock(blockNumber).GetOutput(portNumber).Name
        Catch ex As Exception
            Return MLString.ml_string(1049, "Undefined")
        End Try
    End Function

    ''' <summary>
    ''' Gets the monitor's controller type, address and refresh status from the MonitorViews table 
    ''' and sets the appropriate module level variables. 
    ''' </summary>
    Private Sub GetMonitorProperties()
        Using db As New AppDatabase
            Dim whereClause As String = String.Format("ViewID = '{0}'", EscapeSqlValue(_monitorID))
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorViews", whereClause))

            ' Only the first matching row is used; Exit While stops after it.
            While reader.Read
                _mvcontrollerName = reader("ControllerName").ToString()
                _contrllerAddress = reader("ControllerAddress").ToString()
                Dim RefreshFlag As String = reader("RefreshEnabled").ToString()
                If String.IsNullOrEmpty(RefreshFlag) Then
                    ' there would be no entries in the table if 
                    ' we are stepping through the upgrade process 
                    ' from InitializeDatabase in AppDatabase 
                    ' un-defined state would come over as empty strings 
                    _refreshEnabled = True
                Else
                    ' CBool accepts "True" or "False" or numeric text, so "1" gives True. Any
                    ' other text throws.
                    _refreshEnabled = CBool(RefreshFlag)
                End If

                RefreshFlag = reader("RefreshIntervalMsec").ToString()
                If String.IsNullOrEmpty(RefreshFlag) Then
                    _refreshInterval = TimeSpan.FromSeconds(DEFAULT_REFRESH_INTERVAL)
                Else
                    ' The column holds milliseconds, so "2500" gives a 2.5-second interval.
                    _refreshInterval = TimeSpan.FromMilliseconds(Convert.ToInt32(RefreshFlag))
                End If
                Exit While
            End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Skips the update while another one is running, when the view is gone or disposing, or when
    ''' the screen is not enabled.
    ''' </summary>
    Private Sub Refresh(monitorList As IEnumerable(Of CC.MonitorEntry))
        ' Make the refreshing re-entrant
        ' Check for null refs when shutting down.
        If Not _busyFlag AndAlso Me.View IsNot Nothing AndAlso Not Me.View.IsDisposing AndAlso Me.IsScreenEnabled Then
            ' this use of the busy flag seems to be unnecessary, but it doesn't hurt anything
            ' except performance.  Worst case scenario is we do an unnecessary refresh when
            ' another one doesn't quite finish before this one starts.
            _busyFlag = True
            ' Updates the grid first, then the export; both use the same list.
            LoadMonitor(monitorList)
            ExportMonitor(monitorList)
            _busyFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Refreshes with the utility's current list each time the utility reports a completed task.
    ''' </summary>
    Private Sub _monitorUtils_OnTaskComplete() Handles _monitorUtils.OnTaskComplete
        Refresh(_monitorUtils.MonitorList)
    End Sub

    ''' <summary>
    ''' With showDialog, it asks for a new file and resets the rollover count; if no file is
    ''' created, the previous name is kept. Without it, it returns the current target, so "log.txt"
    ''' with a count of 2 gives "log_2.txt".
    ''' </summary>
    Friend Function GetExportFileName(Optional showDialog As Boolean = False) As String
        If showDialog Then
            Dim defaultDir As String = AppDatabase.ReadSettingShared(AppSettingsEnum.MonitorsDefaultPath)

            ' Falls back to My Documents when the stored default folder does not exist.
            If Not IO.Directory.Exists(defaultDir) Then
                defaultDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If

            Dim filename As String = String.Empty
            If Utilities.FileUtils.CreateTextFile(String.Empty, filename, "*EMPTY*", 1, "*EMPTY*", defaultDir) Then
                _exportFileName = filename
                _exportCount = 0
            End If

            Return _exportFileName
        Else
            If _exportCount = 0 Then
                Return _exportFileName
            Else
                Return _exportFileName.Replace(".txt", String.Empty) & "_" & _exportCount & ".txt"
            End If
        End If
    End Function

    Friend Sub StartExport()
        _exportMonitor = True
        ' Turns polling on even when refresh is disabled, so that export keeps receiving values.
        ' StopExport restores the user's refresh setting.
        _monitorUtils.Enable = True
        _monitorUtils.StartExport()
    End Sub

    Friend Sub StopExport()
        _exportMonitor = False
        _monitorUtils.Enable = _refreshEnabled
        _monitorUtils.StopExport()
    End Sub


    Private Sub ExportMonitor(monitorList As IEnumerable(Of CC.MonitorEntry))
        ' A Static local keeps its value between calls for this instance; it marks that headers
        ' still have to be written.
        Static isNewFile As Boolean = True

        If _exportMonitor AndAlso Not String.IsNullOrEmpty(_exportFileName) Then
            ' A missing file is recreated and marked as new so that headers go in first.
            If Not IO.File.Exists(_exportFileName) Then
                Using IO.File.Create(_exportFileName)
                    isNewFile = True
                End Using
            End If

            ' The first call after a file is created writes only the headers and returns. Data
            ' lines start with the next refresh.
            If isNewFile Then
                InitializeFile(monitorList)
                isNewFile = False
                Exit Sub
            End If

            Dim sb As New System.Text.StringBuilder
            ' Points at the current numbered target; its length is read before this line is
            ' appended.
            Dim fi As IO.FileInfo = New IO.FileInfo(GetExportFileName)

            ' Each line is the time, then the values tab-separated in list order, with an empty
            ' field where a value is missing.
            sb.Append(String.Format("{0}{1}", Date.Now.ToString("HH:mm:ss"), vbTab))

            For Each item In monitorList
                If item.Value IsNot Nothing Then
                    sb.Append(String.Format("{0}{1}", item.Value.StringValue, vbTab))
                Else
                    sb.Append(vbTab)
                End If
            Next

            ' calculate new file length after adding the next value
            ' use separate line to be sure that getting the count of the string before appending the vbCrLf is handled correctly.
            Dim newFileSize = fi.Length + System.Text.Encoding.UTF8.GetByteCount(sb.ToString)

            ' file sizes supported by the storage system are in multiples of 1024, the yellow icon .csv file uses 5120, and enterprise storage doesn't follow the 1,000,000 bytes per megabyte, so using this conversion.
            If (newFileSize / 1024) > MaxFileSize Then
                ' Raising the count moves GetExportFileName to the next numbered file.
                ' InitializeFile writes headers there, and the line below is then appended to that
                ' new file.
                _exportCount += 1
                InitializeFile(monitorList)
                ' we could just wait for the next save and append the next data line, but it adds clarity to add the next data line as soon as possible after initializing a file
                ' otherwise it appears that the file was never written, you don't know if the save is on-going, or if it's stopped writing, until the next value change.
            End If

            ' Writes to the current target, which is the new file when a rollover just happened.
            Utilities.FileUtils.AppendLineToFile(sb.ToString, GetExportFileName)
        End If
    End Sub

    Private Sub InitializeFile(monitorList As IEnumerable(Of CC.MonitorEntry))
        Dim sb As New System.Text.StringBuilder

        ' The first header line holds the export date plus the controller name and address,
        ' separated by tabs.
        sb.AppendLine(String.Format("RAM Export Date: {0}{1}Controller:  {2}{3}Address:  {4}", Date.Now.ToShortDateString, vbTab, _plugin.ControllerName, vbTab, _plugin.ControllerAddress))

        ' The column line is "Time" followed by each entry name, which matches the order of the
        ' values in ExportMonitor.
        sb.Append(String.Format("Time{0}", vbTab))
        For Each item In monitorList
            sb.Append(String.Format("{0}{1}", item.Name, vbTab))
        Next

        'the header is on the first line
        Utilities.FileUtils.AppendLineToFile(sb.ToString, GetExportFileName)

        'while the first value is on the second line
        Utilities.FileUtils.AppendLineToFile(String.Empty, GetExportFileName)
    End Sub

    ''' <summary>
    ''' Only one graph exists at a time, because the previous one is destroyed first. Setting Owner
    ''' to this view keeps the graph window tied to it.
    ''' </summary>
    Friend Sub ViewGraph()
        ' remove old chart if it exists
        If _gcMonitorController IsNot Nothing Then
            _gcMonitorController.Destroy()
            _gcMonitorController = Nothing
        End If

        _gcMonitorController = New GphChannelMonitorController

        ' The graph is built from the monitor utility's document.
        _eventView = _gcMonitorController.Initialize(_app, _monitorUtils.GetDocument())
        _eventView.Owner = Me._view

        _eventView.Show()
    End Sub

    ''' <summary>
    ''' Screen updates refresh the grid from the current list, and do nothing after shutdown.
    ''' </summary>
    Private Sub MonitorViewController_ScreenUpdated() Handles Me.ScreenUpdated
        If _monitorUtils IsNot Nothing Then
            Refresh(_monitorUtils.MonitorList)
        End If
    End Sub

    ''' <summary>
    ''' Passes the new security level change on to the view.
    ''' </summary>
    Private Sub MonitorViewController_SecurityLevelChanged(newSecurityLevel As Integer) Handles Me.SecurityLevelChanged
        _view.SecurityLevelChanged()
    End Sub

    ''' <summary>
    ''' Passes the controller's new state on to the view.
    ''' </summary>
    Private Sub MonitorViewController_StateChanged(newState As CC.ControllerState) Handles Me.StateChanged
        _view.UpdateDeviceState(newState.State)
    End Sub

    ''' <summary>
    ''' The declaration order sets the grid column order and the rowValues indices in LoadMonitor.
    ''' </summary>
    Friend Enum MonitorViewColumns
        <ComponentModel.Description("Address Name")> AddressName
        <ComponentModel.Description("Address")> Address
        <ComponentModel.Description("Ram Value")> RamValue
    End Enum

    ''' <summary>
    ''' Has the same signature as LoadMonitor, so BeginInvoke can re-queue it on the UI thread.
    ''' </summary>
    Public Delegate Sub LoadMonitorDel(monitorList As IEnumerable(Of CC.MonitorEntry))

    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The data table and the graph window are released only on the first Dispose(True) call.
        ' Later calls find disposedValue set and skip the cleanup.
        If Not Me.disposedValue Then
            If disposing Then
                If _dataTable IsNot Nothing Then
                    _dataTable.Clear()
                    _dataTable.Dispose()
                    _dataTable = Nothing
                End If
                If _eventView IsNot Nothing Then
                    _eventView.Dispose()
                    _eventView = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
