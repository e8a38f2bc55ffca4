' Presents a device's blocks as master rows and their ports as detail rows in a DevExpress grid,
' comparing each port's assignment as held in RAM, in flash and in a configuration file. Data
' moves from the repository's MainTable and MainIOTable into the grid in two ways: a background
' RefreshThread run by an AsyncManager, whose results UpdateViewData applies on the UI thread, and
' two WinForms timers that write RAM values straight into MainIOTable through UpdateGridDirectly.
' Filters combine the IsAssigned flag, user-definition matches and selected block groups, and
' search and difference finding walk the filtered grid and highlight cells. InitializeController
' must run first, because every other member relies on _app, _deviceApp, _actUtils, _view and
' _repo being set. The _forceFullRefreshNextPass flag is the shared state that makes sure a
' configuration refresh requested while a worker is busy still runs once the worker finishes.
Imports System.ComponentModel
Imports System.Text
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.BlockGroups

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Manage Application Configuration Interface main controller and related interaction
''' </summary>
''' <remarks></remarks>
Public Class AppConfigController
    Inherits BaseDataController
    Implements IFindController
    Implements Utilities.IObserver
    Implements IDisposable

#Region "Structures"

    ''' <summary>
    ''' Container of arguments iused by the refresh thread.
    ''' </summary>
    ''' <remarks></remarks>
    Private Class RefreshArguments
        Public refreshMode As AppConfigController.RefreshMode
        ''' <summary>
        ''' Passed as the first argument of RefreshDataSet, so the repository can tell a RAM-value
        ''' refresh from a configuration refresh.
        ''' </summary>
        Public ramRefresh As Boolean
        ''' <summary>
        ''' Passed unchanged to RefreshDataSet; RefreshGrid fills it from its own expandedBlocks
        ''' argument, which defaults to an empty string.
        ''' </summary>
        Public expandedBlocks As String = String.Empty
        ''' <summary>
        ''' Holds the repository, not the form; DoWork skips the refresh entirely when it is
        ''' Nothing.
        ''' </summary>
        Public view As AppConfigViewRepository
        ''' <summary>
        ''' Stamped with Date.Now when RefreshGrid creates the worker; stays DateTime.MinValue
        ''' otherwise.
        ''' </summary>
        Public startTime As DateTime = DateTime.MinValue
    End Class

    ''' <summary>
    ''' Container of arguments used to find configuration differences
    ''' </summary>
    ''' <remarks></remarks>
    Private Class FindArguments
        ''' <summary>
        ''' Written by the Process* handlers on the UI thread while the wait dialog is open and read
        ''' after ShowDialog returns; False makes the caller show the "no differences" message.
        ''' </summary>
        Public result As Boolean
    End Class

#End Region

#Region "Members"

    ''' <summary>
    ''' Keyword used to indicate no configuration file has been selected
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly UNCONFIGURED_TEXT As String = MLString.ml_string(1259, "Unconfigured")

    ''' <summary>
    ''' Device application object
    ''' </summary>
    ''' <remarks></remarks>
    Private _app As IApplication

    ''' <summary>
    ''' Device application interface
    ''' </summary>
    ''' <remarks></remarks>
    Private _deviceApp As IDeviceApp

    ''' <summary>
    ''' True when associated to a file only
    ''' </summary>
    ''' <remarks></remarks>
    Private _isFileOnly As Boolean

    ''' <summary>
    ''' True when shutdown method has been called;
    ''' false otherwise.
    ''' </summary>
    ''' <remarks></remarks>
    Private _shutdown As Boolean

    ''' <summary>
    ''' Worker running the refresh grid thread
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents _refreshGridWorker As AsyncManager(Of Boolean, RefreshArguments)

    ''' <summary>
    ''' Read-only flag to enable user Definition modes
    ''' </summary>
    ''' <remarks></remarks>
    Private Const _enableUserDefinitionsFilter As Boolean = False

    ''' <summary>
    ''' Read-only flag to enable option  to show selected definitions
    ''' </summary>
    ''' <remarks></remarks>
    Private Const _showSelectedDefinitions As Boolean = True

    ''' <summary>
    ''' Selected application extended user Definition
    ''' </summary>
    ''' <remarks></remarks>
    Private _selectedDefinitions As UserDefinitionsList

#End Region

#Region "Fields"

    ''' <summary>
    ''' Repository for Main board application parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private _repo As AppConfigViewRepository

    ''' <summary>
    ''' Class object representing the application configuration interface
    ''' </summary>
    ''' <remarks></remarks>
    Private _view As AppConfigView

#End Region

#Region "Properties/Methods"

    ''' <summary>
    ''' Set once in InitializeController from the device app, so it is Nothing before initialization
    ''' and every port, RAM-refresh and user-description call goes through it afterwards.
    ''' </summary>
    Friend ReadOnly Property ACTUtils As ACTViewUtils
        Get
            Return _actUtils
        End Get
    End Property
    ''' <summary>
    ''' Disposed in Destroy; declared WithEvents so handlers for its events can be attached with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents _actUtils As ACTViewUtils
    ''' <summary>
    ''' When False, UpdateViewData applies repository data only if forced, UpdateGridDirectly writes
    ''' nothing, and RefreshGrid drops RAM-only requests while still accepting configuration
    ''' refreshes; Destroy clears it before tearing anything down.
    ''' </summary>
    Friend Property AllowGridRefresh As Boolean = True

#Region "Configuration Fields"

    ''' <summary>
    ''' Master row handle of the last difference found; -1 means none, so the next search starts
    ''' from master row 0 (masterHandle + 1).
    ''' </summary>
    Private _currentDifferenceMasterHndl As Integer = -1
    ''' <summary>
    ''' Detail row handle of the last difference found within its master row; the next search
    ''' resumes at this value + 1, and -1 resumes at detail row 0.
    ''' </summary>
    Private _currentDifferenceDetailHndl As Integer = -1
    ''' <summary>
    ''' Lock object that serializes the tasks from RefreshGridAsyncNoCancellation, so two full
    ''' refreshes never touch the repository at the same time.
    ''' </summary>
    Private ReadOnly _syncRoot As New Object()
    ''' <summary>
    ''' Kept so ShowSearchDialog can tell whether a dialog is already visible, and so Shutdown and
    ''' Destroy can close or dispose it.
    ''' </summary>
    Private _searchDialog As SearchGridDialog

    ''' <summary>
    ''' Last RAM configuration name seen; the ConfigFileChanged and ScreenUpdated handlers compare
    ''' it with the application's current name to decide whether the view's name labels need
    ''' updating.
    ''' </summary>
    Private _ramConfigName As String = String.Empty
    Private _flashConfigName As String = String.Empty
    ''' <summary>
    ''' Compared with String.Equals rather than an instance Equals, because the application's file
    ''' configuration name can be Nothing.
    ''' </summary>
    Private _fileConfigName As String = String.Empty

    ''' <summary>
    ''' Port most recently marked for RAM refresh by RefreshThisPort; stays Nothing until the first
    ''' call, which then clears nothing.
    ''' </summary>
    Private _currBlockNameForRefresh As String
    Private _currPortNumberForRefresh As Integer
    Private _currPortTypeForRefresh As PortType

    ''' <summary>
    ''' Set when a configuration refresh is requested while the worker is busy, or when the
    ''' configuration names or screen change; the worker-done handler and UpdateGridDirectly clear
    ''' it and call RefreshGrid(True) so the pending pass runs.
    ''' </summary>
    Private _forceFullRefreshNextPass As Boolean

    ''' <summary>
    ''' Block groups chosen in the group filter dialog; Nothing or an empty list means
    ''' ApplyViewFilters adds no group criterion.
    ''' </summary>
    Private _selectedBlockGroups As List(Of BlockGroup)

    ''' <summary>
    ''' Snapshot of the master grid's column visibility, keyed by field name, taken each time
    ''' ShowSearchDialog opens a new dialog.
    ''' </summary>
    Private ReadOnly _mainColumnsVisible As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Snapshot of the detail grid's column visibility; SearchGrid searches port data in a
    ''' DataTable rather than in grid cells, so only this snapshot tells it which port columns the
    ''' user can see.
    ''' </summary>
    Private ReadOnly _ioColumnsVisible As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' True whenever FileConfigName is not Nothing, even if it is empty, whereas
    ''' ConfigurationFileExist also requires it to be non-empty.
    ''' </summary>
    Friend ReadOnly Property FileLoaded As Boolean
        Get
            Dim _bfileLoaded As Boolean
            If _app.FileConfigName Is Nothing Then
                _bfileLoaded = False
            Else
                _bfileLoaded = True
            End If
            Return _bfileLoaded
        End Get
    End Property

    ''' <summary>
    ''' return False when active file is a template or associated to a connected device;
    ''' return True otherwise.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsFileOnly As Boolean
        Get
            Return _isFileOnly
        End Get
    End Property

    ''' <summary>
    ''' The long assignment-name column the others are compared against when differences are
    ''' searched for and when headers are coloured; with the file column as default, differences are
    ''' reported only when a configuration file exists.
    ''' </summary>
    Friend Property ReferenceColumn As IOColumns = IOColumns.LongFileAsgnName
    Friend Property ReferenceStrategy As MainColumns = MainColumns.File_Input

    ''' <summary>
    ''' Get/Set Last Cell Edit Time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LastEditTime As DateTime

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes the controller, its repository and the view
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)

        ' VerboseCall returns a disposable trace scope, so the Using block logs the entry and exit
        ' of the method.
        Using Log.VerboseCall()

            _app = app

            ' File connections mark the controller as file-only; any other connection method
            ' leaves the flag False.
            If app.ConnectionParms.ConnectionMethod = Communications.ConnectionMethod.File Then
                _isFileOnly = True
            End If

            ' Checked before the cast because the rest of the controller depends on device-app
            ' members; other applications get a localized exception and the controller is never
            ' initialized.
            If Not TypeOf app Is IDeviceApp Then
                Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
            End If

            _deviceApp = TryCast(app, IDeviceApp)
            ' The ACT utilities are taken from the device app before the repository is built, and
            ' the next lines read ShowEngineeringUnits from them.
            _actUtils = _deviceApp.GetACTViewUtils()
            ' The form comes from the base controller's View property, cast to the concrete
            ' configuration view; the later calls assume the cast succeeds.
            _view = TryCast(MyBase.View, AppConfigView)
            _repo = New AppConfigViewRepository(_app, Me)
            _view.ShowEngineeringUnits = ACTUtils.ShowEngineeringUnits

            ' Must follow the assignments above: it loads blocks through _repo, binds them to
            ' _view and starts the first background refresh.
            Run1stPass()

            ' Seeds the device state used by RefreshRamValues to decide whether the device is
            ' online, and by StateChanged to detect real changes.
            _savedDeviceState = _app.DeviceState.State

            MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

        End Using

    End Sub

#End Region

#Region "Destructors"

    ''' <summary>
    ''' Frees the memory used by this object
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Destroy()

        Using Log.VerboseCall()

            ' Cleared first so a worker finishing or a timer tick during teardown no longer pushes
            ' data into controls that are being disposed.
            AllowGridRefresh = False

            ' A running worker is stopped and waited for before disposal, so its DoWork is not
            ' reading the repository when ClearData runs below.
            If _refreshGridWorker IsNot Nothing AndAlso _refreshGridWorker.IsWorkerBusy Then
                _refreshGridWorker.StopWorkerAndWait()
            End If
            If _refreshGridWorker IsNot Nothing Then
                _refreshGridWorker.Dispose()
                _refreshGridWorker = Nothing
            End If

            _actUtils.Dispose()

            ' The data source is detached before the grid control and its view are disposed, so
            ' the grid stops listening to MainTable.
            _view.uiData.DataSource = Nothing
            _view.uiData.Dispose()
            _view.uiDataGridView.Dispose()
            ' Repository data is cleared before the view closes, while the grid no longer
            ' references the tables.
            _repo.ClearData()
            ' Closing disposes the view, and the view disposes this controller (its view and repository).
            _view.Close()
            ' The null-conditional call guards against the field having already been set to
            ' Nothing by Dispose, which closing the view can trigger.
            _view?.Dispose()
            _repo.Dispose()
            ' The search dialog, both timers and the user definitions list are released here too;
            ' Dispose(Boolean) repeats some of these calls for the case where Destroy is never
            ' called.
            If _searchDialog IsNot Nothing Then _searchDialog.Dispose()
            If _timer IsNot Nothing Then
                _timer.Stop()
                _timer.Dispose()
            End If
            If _selectedRamRefreshTimer IsNot Nothing Then
                _selectedRamRefreshTimer.Stop()
                _selectedRamRefreshTimer.Dispose()
            End If

            If _selectedDefinitions IsNot Nothing Then
                _selectedDefinitions.Dispose()
                _selectedDefinitions = Nothing
            End If

            ' The base class is destroyed last, after everything this controller owns has been
            ' released.
            MyBase.Destroy()

        End Using

    End Sub

#End Region

#Region " User Definition Methods "
    ''' <summary>
    ''' objects in the list of strings to match the user Definitions
    ''' column of the grid.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ApplyViewFilters()

        ' Builds the criterion against the block's own User_Definitions column; the mode-specific
        ' branches below wrap it with the IsAssigned condition.
        Dim filter As String = GetUserDefinitionsFilter(MainColumns.User_Definitions.ToString)

        ' In ShowSelected mode a block must also pass when only its ports carry a matching
        ' definition, so each master row's IO_User_Definitions column (index 3) is rebuilt from
        ' its child rows first.
        If _view.FilterMode = AppConfigView.AppViewFilterMode.ShowSelected Then

            For Each r As DataRow In _repo.MainTable.Rows

                'initialize list of user definitions
                Dim masterUdList As New List(Of String)

                'add all defined user definitions to list
                For Each child As DataRow In r.GetChildRows("All")

                    ' Column 5 of a port row is IOColumns.User_Definitions; each comma-separated
                    ' entry is trimmed and added once, so ports holding "A, B" and "B,C" give the
                    ' block "A, B, C".
                    Dim defs() As String = child.Item(5).ToString.Split(","c)
                    For Each def As String In defs

                        If Not masterUdList.Contains(def.Trim) Then
                            masterUdList.Add(def.Trim)
                        End If

                    Next

                Next

                'join list to struct string and add main node definitions
                Dim defString As String = String.Join(", ", masterUdList.ToArray)
                ' The joined list uses ", " as separator, the format the LIKE patterns from
                ' GetUserDefinitionsFilter expect.
                r.Item(3) = defString

            Next

            ' With FilterList {"X"} this gives "IsAssigned=true AND (', ' + [User_Definitions] +
            ' ',' LIKE '%, X,%' OR ', ' + [IO_User_Definitions] + ',' LIKE '%, X,%')", keeping
            ' assigned blocks that match either at block level or through any port.
            _view.uiDataGridView.ActiveFilterString = String.Format("{0}=true AND ({1} OR {2})", MainColumns.IsAssigned, _
                                                                    filter, _
                                                                    GetUserDefinitionsFilter( _
                                                                        MainColumns.IO_User_Definitions.ToString))

        Else '--- Hide Selected ---

            ' In every other mode only the block's own definitions and the IsAssigned flag decide
            ' visibility.
            _view.uiDataGridView.ActiveFilterString = String.Format("{0}=true AND ({1})", MainColumns.IsAssigned, filter)

        End If

        'explicitly run the detail subview filters
        For rowhndl = 0 To _view.uiDataGridView.RowCount - 1
            ' Each detail grid has its own filter, which the master filter string does not cover,
            ' so every row handle from 0 to RowCount - 1 is visited and its detail views
            ' refiltered.
            ApplyDetailViewFilters(rowhndl)
        Next

        'check if block group filtering is enabled.
        If _selectedBlockGroups IsNot Nothing AndAlso _selectedBlockGroups.Count > 0 Then

            ' The group criterion is combined with the criteria already active, because assigning
            ' ActiveFilterString above replaced any earlier filter, group filter included.
            Dim groupFilter As DevExpress.Data.Filtering.CriteriaOperator
            'add grouping filter to current filters        
            groupFilter = _view.uiDataGridView.ActiveFilterCriteria
            ' Keeps only master rows whose BlockGroup value is one of the selected groups' GroupId
            ' values, ANDed with the user-definition filter.
            _view.uiDataGridView.ActiveFilterCriteria = DevExpress.Data.Filtering.CriteriaOperator.And(groupFilter, _
                                                                                                       New DevExpress.Data.Filtering.InOperator("BlockGroup", _
                                                                                                                                                From grp As BlockGroup _
                                                                                                                                                In _selectedBlockGroups _
                                                                                                                                                Select grp.GroupId))

        End If


    End Sub

    Friend Sub ApplyDetailViewFilters(ByVal rowHandle As Integer)

        ' Only the block's own definitions are read; GetDetailViewFilter uses them just to check
        ' whether they are empty.
        Dim masterDefString As String = _view.uiDataGridView.GetRowCellValue(rowHandle, MainColumns.User_Definitions.ToString).ToString

        ' Every relation of the master row is visited, and relation index 0 is the one that can
        ' hide output ports.
        For relationIndex = 0 To _view.uiDataGridView.GetRelationCount(rowHandle) - 1

            ' A detail view exists only for rows whose details have been created, so collapsed
            ' rows are skipped and get their filter when ApplyViewFilters runs again.
            Dim dv As GridView = TryCast(_view.uiDataGridView.GetDetailView(rowHandle, relationIndex), GridView)

            'if the detail view is present
            If dv IsNot Nothing Then

                'set the filter string for the details
                Dim filterString As String = GetDetailViewFilter(relationIndex, masterDefString)
                ' An empty filter string clears any earlier filter, so all ports of the block
                ' become visible.
                dv.ActiveFilterString = filterString
                ' Forces the detail view to recompute its layout now that its row count may have
                ' changed.
                dv.LayoutChanged()

            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns a filter for one detail relation, built from the view's current filter mode and
    ''' ShowOutputs setting, with an empty string meaning no port filter.
    ''' </summary>
    Friend Function GetDetailViewFilter(ByVal relationIndex As Integer, Optional ByVal blockUserDefs As String = "") As String
        Dim filterString = String.Empty

        ' HideSelected mode only hides output ports, leaving the user-definition filtering to the
        ' master rows.
        Select Case _view.FilterMode
                'hide selected UserDefs
            Case AppConfigView.AppViewFilterMode.HideSelected
                ' Only relation 0 is filtered, and only while outputs are hidden, e.g.
                ' "PortType<>'Output'".
                If Not _view.ShowOutputs AndAlso relationIndex = 0 Then
                    ' The port type is written with GetBlockIOTypeName so the text matches what
                    ' the port rows store.
                    filterString = String.Format("{0}<>'{1}'", IOColumns.PortType, GetBlockIOTypeName(PortType.Output))
                End If

                'show selected UserDefs
            Case Else
                ' When the block itself carries definitions, all of its ports are shown; when it
                ' has none, or when called without a value as SearchGrid does, ports are filtered
                ' by their own definitions.
                If blockUserDefs = String.Empty Then 'use block's User_Definitions column
                    filterString = GetUserDefinitionsFilter(IOColumns.User_Definitions.ToString)
                End If
        End Select

        ' Callers assign the result directly to ActiveFilterString or pass it to DataTable.Select,
        ' where an empty string selects every row.
        Return filterString
    End Function

    ''' <summary>
    ''' Builds a DevExpress criteria string for one column name from the view's FilterList and
    ''' FilterMode; the result is always a complete boolean expression, never an empty string.
    ''' </summary>
    Private Function GetUserDefinitionsFilter(ByVal column As String) As String

        Dim filter As New System.Text.StringBuilder

        Select Case _view.FilterMode
            Case AppConfigView.AppViewFilterMode.ShowSelected

                If _view.FilterList.Count > 0 Then
                    For Each usd As String In _view.FilterList

                        ' The column value is wrapped as ", value," so that each entry is matched
                        ' whole: "Alpha, Beta" becomes ", Alpha, Beta," which matches '%, Beta,%'
                        ' but not '%, Bet,%'. Single quotes in an entry are doubled to keep the
                        ' string literal intact.
                        filter.AppendFormat("', ' + [{0}] + ',' LIKE '%, {1},%' OR ", column, usd.Replace("'", "''"))

                    Next

                    ' Removes the trailing " OR " (four characters) left by the last entry.
                    filter.Remove((filter.Length - 4), 4)

                Else 'show selected but list is empty (all items unchecked)

                    'hide all
                    filter.Append("false")

                End If

            Case AppConfigView.AppViewFilterMode.HideSelected

                If _view.FilterList.Count > 0 Then    '-- there are items in the list

                    ' HideSelected negates the same OR chain, hiding rows that carry any listed
                    ' definition.
                    filter.Append("NOT(")

                    For Each usd As String In _view.FilterList

                        filter.AppendFormat("', ' + [{0}] + ',' LIKE '%, {1},%' OR ", column, usd.Replace("'", "''"))

                    Next

                    filter.Remove((filter.Length - 4), 4)

                    filter.Append(")")

                Else    '--- no items in list

                    'show all
                    filter.Append("true")

                End If

            ' Any other filter mode applies no user-definition restriction.
            Case Else

                'hide selected but list is empty (all items checked)

                'show all
                filter.Append("true")

        End Select

        Return filter.ToString

    End Function

    ''' <summary>
    ''' Loads a block's ports on demand: when MainIOTable holds no row for the block, the repository
    ''' loads them first, and the whole port table is returned either way.
    ''' </summary>
    Friend Function GetIOTable(ByVal blockName As String) As DataTable

        If _repo IsNot Nothing Then
            ' Builds a DataTable.Select expression such as "Main_Block_Name='GEN'".
            Dim filter As String = String.Format("{0}='{1}'", IOColumns.Main_Block_Name, blockName)
            If _repo.MainIOTable.Select(filter).Count = 0 Then
                _repo.RefreshBlockPorts(blockName)
            End If
            Return _repo.MainIOTable
        Else
            ' Nothing is returned only before the repository exists or after it has been cleared.
            Return Nothing
        End If

    End Function
#End Region

    ''' <summary>
    ''' Applies new repository data to the grid on the UI thread, then recolours headers and
    ''' reapplies filters on every call, even when no data changed.
    ''' </summary>
    Private Sub UpdateViewData(Optional ByVal forceUpdate As Boolean = False)

        Using Log.VerboseCall()

            'invoke to UI thread if required
            If _view.InvokeRequired Then
                ' Invoke is synchronous, so a background caller such as the
                ' RefreshGridAsyncNoCancellation task waits until the UI-thread call has finished.
                _view.Invoke(New UpdateViewDataDelegate(AddressOf UpdateViewData), forceUpdate)
                Exit Sub
            End If

            ' Data is pushed only when forced or when refresh is allowed and the repository
            ' reports new data, so repeated calls without changes skip the costly update.
            If forceUpdate OrElse (AllowGridRefresh AndAlso _repo.NewDataAvailable) Then

                ' BeginUpdate and BeginDataUpdate suppress repainting and data resynchronization
                ' while the repository rewrites the bound tables; both must be paired with the End
                ' calls below.
                _view.uiDataGridView.BeginUpdate()

                _view.uiDataGridView.BeginDataUpdate()

                _repo.UpdateViewData()

                _view.uiDataGridView.EndDataUpdate()

                ' Columns are best-fitted only once, on the first load, so widths the user changes
                ' later are kept.
                If _repo.IsFirstLoad Then

                    _view.uiDataGridView.BestFitColumns()

                    _repo.IsFirstLoad = False

                End If

                _view.Cursor = Cursors.Default

                _view.uiDataGridView.EndUpdate()

            End If

            ' Headers and filters are reapplied even without new data, because filters depend on
            ' the IO_User_Definitions values that ApplyViewFilters rebuilds.
            RefreshGridHeaders()

            'apply current filters
            ApplyViewFilters()

        End Using

    End Sub

    ''' <summary>
    ''' Return a new Task used to update the application configuration grid.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function RefreshGridAsyncNoCancellation() As Task

        'start a new thread
        Return New Task(
            Sub()

                ' The enclosing Task is created but not started, so the caller must start or
                ' schedule it; inside it a full refresh runs synchronously on the task's thread.
                Using Log.VerboseCall()

                    ' Serializes these tasks with each other; RefreshGrid does not take this lock.
                    SyncLock _syncRoot

                        'stop and dispose the current worker thread, if any
                        If _refreshGridWorker IsNot Nothing AndAlso _refreshGridWorker.IsWorkerBusy Then
                            ' Only a busy worker is stopped here; an idle one is left for
                            ' RefreshGrid to dispose when it next runs.
                            _refreshGridWorker.StopWorkerAndWait()
                            _refreshGridWorker.Dispose()
                            _refreshGridWorker = Nothing
                        End If

                        'update everything on the grid
                        _repo.RefreshDataSet(False, String.Empty,
                                             Function() As Boolean
                                                 ' The cancellation callback always answers False, so
                                                 ' this refresh cannot be interrupted and runs to
                                                 ' completion before UpdateViewData(True) forces the
                                                 ' grid update.
                                                 Return False
                                             End Function)

                        'refresh the actual data grid
                        UpdateViewData(True)

                    End SyncLock

                End Using

            End Sub)

    End Function

    ''' <summary>
    ''' Refreshes the application configuration grid
    ''' </summary>
    ''' <param name="asynchronous"></param>
    ''' <param name="ramRefresh"></param>
    ''' <remarks></remarks>
    Friend Sub RefreshGrid(Optional ByVal asynchronous As Boolean = False,
                           Optional ByVal ramRefresh As Boolean = False, Optional ByVal expandedBlocks As String = "")

        'invoke to UI thread if required
        If _view.InvokeRequired Then
            ' Invoke re-enters this method on the UI thread with the same arguments, and the
            ' background call returns only after that call finishes.
            _view.Invoke(New RefreshGridDelegate(AddressOf RefreshGrid), asynchronous, ramRefresh, expandedBlocks)
            Exit Sub
        End If

        'no operations are possible if shutdown is executed
        If _shutdown Then Exit Sub

        ' When grid refresh is disabled only RAM-value refreshes are dropped; configuration
        ' refreshes still run.
        If AllowGridRefresh OrElse Not ramRefresh Then

            'in the future, we can implement multiple threads sorted by refresh type (configuration / Ram Refresh)

            'check if thread is currently busy refreshing the data grid
            If _refreshGridWorker IsNot Nothing AndAlso
                _refreshGridWorker.IsWorkerBusy AndAlso
                Not ramRefresh Then

                'flag next full refresh pass
                _forceFullRefreshNextPass = True

            End If

            ' A finished worker is disposed so a new one can be created below; a busy one is kept,
            ' so a request arriving while it runs starts nothing now, and a configuration request
            ' only leaves the flag set above.
            If _refreshGridWorker IsNot Nothing AndAlso
                Not _refreshGridWorker.IsWorkerBusy Then
                _refreshGridWorker.Dispose()
                _refreshGridWorker = Nothing
            End If

            'start thread if not yet busy 
            If _refreshGridWorker Is Nothing Then

                ' A configuration pass about to start covers any pending request, so the flag is
                ' cleared; a RAM refresh leaves it set.
                If Not ramRefresh Then
                    _forceFullRefreshNextPass = False
                End If

                ' Example: a configuration refresh requested while a RAM refresh runs sets the
                ' flag; when that worker ends, the worker-done handler clears the flag and calls
                ' RefreshGrid(True), which finds the worker idle, disposes it and starts a new
                ' configuration pass with these arguments.
                Dim args As New RefreshArguments
                With args
                    .expandedBlocks = expandedBlocks
                    .ramRefresh = ramRefresh
                    .view = _repo
                    .startTime = Date.Now
                End With

                ' A fresh worker and a fresh RefreshThread are built for every pass, since
                ' finished workers are disposed rather than reused.
                _refreshGridWorker = New AsyncManager(Of Boolean, RefreshArguments)("RefreshThread", New RefreshThread(args))
                _refreshGridWorker.StartWorker(True)
            End If

        End If

    End Sub

#End Region

#Region " Methods"

    ''' <summary>
    ''' Shows the help for the named block.
    ''' </summary>
    Friend Sub DisplayBlockHelp(ByVal blockName As String)
        ' Opens a new help view for the block each time, owned by the configuration view.
        Call New BlockHelpView().Show(_view, _app, blockName)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread from the timers: reads current RAM values from ACTUtils and writes
    ''' them into MainIOTable rows without going through the background worker.
    ''' </summary>
    Private Sub UpdateGridDirectly(ByVal refreshMode As AppConfigController.RefreshMode, _
                                   Optional expandedBlocks As String = "")

        If AllowGridRefresh Then

            Dim blocksToUpdate As New List(Of DataRow)

            ' Selected mode takes every port row whose column 7 (RAM_Value_Selected) holds the
            ' text "True".
            If refreshMode = AppConfigController.RefreshMode.Selected Then

                'get all active blocks in one big fat LINQ
                blocksToUpdate.AddRange((From row As DataRow _
                                         In _repo.MainIOTable.AsEnumerable _
                                         Where row.Field(Of String)(7) = "True" _
                                         Select row))

            ElseIf refreshMode = AppConfigController.RefreshMode.Full AndAlso Not String.IsNullOrWhiteSpace(expandedBlocks) Then

                ' Full mode with a list takes the ports of the listed blocks; for "'GEN','BUS'"
                ' Split yields "'GEN'" and "'BUS'", so a row whose block is GEN matches after its
                ' name is wrapped in single quotes.
                blocksToUpdate.AddRange((From row As DataRow _
                                         In _repo.MainIOTable.AsEnumerable _
                                         Where expandedBlocks.Split(","c).Contains(String.Format("'{0}'", row.Field(Of String)(0))) _
                                         Select row))
            End If

            ' An empty selection skips the begin/end update pair entirely, though the
            ' pending-refresh check and timer restart below still run.
            If blocksToUpdate.Count > 0 Then

                _view.uiData.BeginUpdate()
                _view.uiDataGridView.BeginDataUpdate()

                For Each r As DataRow In blocksToUpdate

                    Dim blockName = r(IOColumns.Main_Block_Name.ToString).ToString
                    Dim portNo = CInt(r(IOColumns.PortNumber.ToString))
                    ' The stored port-type text is parsed back into the enum; Enum.Parse throws if
                    ' the text matches no member name.
                    Dim portType = CType([Enum].Parse(GetType(Utilities.PortType), r(IOColumns.PortType.ToString).ToString), Utilities.PortType)
                    ' A port the utilities do not know returns Nothing and the row is left as it
                    ' is.
                    Dim blockIO = ACTUtils.GetPort(blockName, portNo, portType)

                    If blockIO IsNot Nothing Then

                        ' The composite primary key is block name, port number and port-type name,
                        ' in that order, the same key UpdateRamRefreshState uses.
                        Dim portRow = _repo.MainIOTable.Rows.Find(New Object() {blockName,
                                                                                portNo,
                                                                                GetBlockIOTypeName(portType)})

                        If portRow IsNot Nothing Then

                            Dim ramValue = blockIO.RamValue.StringValue
                            Dim ramValueSelected = blockIO.RamValueRefreshState

                            ' Rows whose stored RAM value and selection state both equal the
                            ' port's current ones are skipped, so unchanged rows are not touched.
                            If ramValue.Equals(portRow(IOColumns.RAM_Value.ToString)) AndAlso
                                ramValueSelected.Equals(portRow(IOColumns.RAM_Value_Selected.ToString)) Then
                                Continue For
                            End If

                            portRow(IOColumns.RAM_Value.ToString) = ramValue
                            portRow(IOColumns.RAM_Value_Selected.ToString) = blockIO.RamValueRefreshState

                        End If

                    End If


                Next

                _view.uiDataGridView.EndDataUpdate()
                _view.uiData.EndUpdate()

                blocksToUpdate.Clear()
                blocksToUpdate = Nothing

            End If

        End If

        ' A configuration refresh requested while a worker ran is started here too, so it is not
        ' lost when the timers, rather than the worker-done handler, run next.
        If _forceFullRefreshNextPass Then

            _forceFullRefreshNextPass = False

            'flag next full refresh pass
            RefreshGrid(True)

        End If

        ' The selected-refresh timer stops itself on every tick, so it is restarted here after the
        ' update.
        RestartSelectedRamRefresh()

    End Sub

    ''' <summary>
    ''' Raised when the refresh worker ends, whether it completed, was interrupted or failed.
    ''' </summary>
    Private Sub _refreshGridWorker_WorkerDone(ByVal sender As Object, ByVal e As Utilities.Events.WorkerDoneEventArgs(Of RefreshArguments)) Handles _refreshGridWorker.WorkerDone

        ' A failed pass is only logged as a warning and the grid keeps its previous data.
        If e.Exception Is Nothing Then
            ' Interrupted passes and passes ending after Shutdown are discarded so partial data
            ' never reaches the grid.
            If Not e.Interrupted AndAlso Not _shutdown Then
                'call the main table udpate
                UpdateViewData()
            End If
        Else
            Log.Warn(e.Exception)
        End If

        ' A configuration refresh requested during the pass that just ended is started now that
        ' the worker is idle.
        If _forceFullRefreshNextPass Then
            _forceFullRefreshNextPass = False
            'flag next full refresh pass
            RefreshGrid(True)
        End If

        ' Restarts the selected-refresh timer, which is a no-op unless selected refresh is
        ' enabled.
        RestartSelectedRamRefresh()

    End Sub

    ''' <summary>
    ''' Opens a new search dialog only when none is visible, so a second request while one is shown
    ''' does nothing.
    ''' </summary>
    Friend Sub ShowSearchDialog()

        If _searchDialog Is Nothing OrElse Not _searchDialog.Visible Then


            ' Tracks whether a master row was expanded here, so it can be collapsed again after
            ' the snapshot.
            Dim masterExpanded As Boolean = False
            For Each gc As GridColumn In _view.uiDataGridView.Columns
                _mainColumnsVisible(gc.FieldName) = gc.Visible
            Next
            ' With only the master view present no detail view exists to read, so the last row is
            ' expanded briefly to make the grid create one.
            If _view.uiData.Views.Count = 1 Then
                'Expand a row so that a detail view exists
                _view.uiDataGridView.SetMasterRowExpanded(_view.uiDataGridView.RowCount - 1, True)
                masterExpanded = True
            End If
            ' Views(1) is the first detail view the grid created; its column visibility becomes
            ' the snapshot SearchGrid uses for port columns.
            If _view.uiData.Views.Count > 1 AndAlso TypeOf _view.uiData.Views(1) Is GridView Then
                For Each gc As GridColumn In (TryCast(_view.uiData.Views(1), GridView)).Columns
                    _ioColumnsVisible(gc.FieldName) = gc.Visible
                Next
            End If
            If masterExpanded Then
                _view.uiDataGridView.SetMasterRowExpanded(_view.uiDataGridView.RowCount - 1, False)
            End If

            _searchDialog = New SearchGridDialog()
            ' The dialog calls back FindNext for each search and SearchComplete when the search
            ' ends.
            _searchDialog.Show(Me, _view, AddressOf Me.FindNext, AddressOf Me.SearchComplete)
            _searchDialog.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Entry point the search dialog calls; the wait cursor set here is reset at the end of
    ''' FindTextInGrid.
    ''' </summary>
    Public Sub FindNext(ByVal searchText As String, ByVal matchCase As Boolean, ByVal selectedColumnOnly As Boolean, ByVal searchOrder As SearchGridDialog.SearchOrderModes)
        _view.Cursor = Cursors.WaitCursor

        Dim searchByColumns As Boolean = False
        ' Any order other than ByColumns searches row by row.
        If searchOrder = SearchGridDialog.SearchOrderModes.ByColumns Then
            searchByColumns = True
        End If

        FindTextInGrid(searchText, matchCase, selectedColumnOnly, searchByColumns)
    End Sub

    ''' <summary>
    ''' Removes the search highlights once the dialog reports the search is over.
    ''' </summary>
    Public Sub SearchComplete()
        _view.ClearHighlights()
    End Sub

    ''' <summary>
    ''' Chooses the first cell to examine so the focused cell is never matched again: column-only
    ''' starts on the next row, by-columns starts on the next row in a detail view or the next
    ''' column in the master view, and by-rows starts on the next column.
    ''' </summary>
    Private Sub FindTextInGrid(ByVal searchText As String, ByVal matchCase As Boolean, ByVal columnOnly As Boolean, Optional ByVal searchByColumns As Boolean = False)
        Dim sourceView As GridView = TryCast(_view.uiData.FocusedView, GridView)
        If columnOnly Then
            ' Example: focus on row 3 of column 2 starts the search at row 4, column 2, and only
            ' the focused column's field is examined.
            Dim startRow As Integer = sourceView.FocusedRowHandle + 1
            Dim startCol As Integer = sourceView.FocusedColumn.AbsoluteIndex
            Dim textNotFound As Boolean = Not SearchGrid(sourceView, searchText, matchCase, startRow, startCol, , , True, True, sourceView.FocusedColumn.FieldName)
            If textNotFound Then
                CustomMessageBoxController.ShowMessage(MyBase.View, _
                        MLString.ml_string(1260, "Text was not found."), "", "BESTCOMS™Pro Message", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
            End If
        Else
            If searchByColumns Then
                Dim startRow As Integer = sourceView.FocusedRowHandle
                Dim startCol As Integer = sourceView.FocusedColumn.AbsoluteIndex
                If sourceView.IsDetailView Then
                    startRow += 1
                Else
                    startCol += 1
                End If
                Dim textNotFound As Boolean = Not SearchGrid(sourceView, searchText, matchCase, startRow, startCol, , , True)
                If textNotFound Then
                    CustomMessageBoxController.ShowMessage(MyBase.View, _
                        MLString.ml_string(1260, "Text was not found."), "", "BESTCOMS™Pro Message", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                End If
            Else
                ' Row-by-row search: focus on row 3, column 2 starts at row 3, column 3.
                Dim textNotFound As Boolean = Not SearchGrid(sourceView, searchText, matchCase, sourceView.FocusedRowHandle, sourceView.FocusedColumn.AbsoluteIndex + 1)
                If textNotFound Then
                    CustomMessageBoxController.ShowMessage(MyBase.View, _
                        MLString.ml_string(1260, "Text was not found."), "", "BESTCOMS™Pro Message", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                End If
            End If
        End If

        _view.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Searches one view from a start cell and recurses: a detail search continues in the master
    ''' rows after its parent, and a master search that fails wraps once to the rows before the
    ''' start with wrapSearch False, so the recursion ends.
    ''' </summary>
    Private Function SearchGrid(ByVal grid As GridView,
                                ByVal textToFind As String, ByVal matchCase As Boolean,
                                ByVal startRow As Integer, ByVal startColumn As Integer,
                                Optional ByVal endRow As Integer = -1, _
                                Optional ByVal wrapSearch As Boolean = True,
                                Optional ByVal searchByColumn As Boolean = False, _
                                Optional ByVal thisColumnOnly As Boolean = False, _
                                Optional ByVal searchColumnName As String = "") As Boolean

        Dim found As Boolean
        Dim foundRowIndex As Integer = -1

        Dim masterFound As Boolean = False

        Dim foundID As Integer = -1
        Dim foundPortType As String = String.Empty

        ' A negative end row means the view's RowCount.
        If endRow < 0 Then endRow = grid.RowCount
        ' Culture-aware comparison, ignoring case unless the user asked to match case.
        Dim comparisonMode As StringComparison = StringComparison.CurrentCulture
        If Not matchCase Then comparisonMode = StringComparison.CurrentCultureIgnoreCase

        Dim blockName As String = String.Empty 'For use with details rows
        ' In a detail view, grid columns 0, 1 and 2 are read as block name, port type and port
        ' number, the first three IOColumns members.
        If grid.IsDetailView Then
            If searchByColumn Then
                'look down the colunms first
                For c As Integer = startColumn To grid.Columns.Count - 1
                    ' AndAlso binds tighter than OrElse, so a column qualifies when it is the
                    ' requested visible column in column-only mode, or any visible column
                    ' otherwise.
                    If thisColumnOnly AndAlso (grid.Columns(c).FieldName = searchColumnName AndAlso grid.Columns(c).Visible) OrElse
                        (Not thisColumnOnly AndAlso grid.Columns(c).Visible) Then
                        'Search the rows in a column
                        For row As Integer = startRow To endRow
                            ' Display text is searched, so formatting such as engineering units is
                            ' what the user's text is matched against.
                            Dim val As String = grid.GetRowCellDisplayText(row, grid.Columns(c))
                            If val.IndexOf(textToFind, comparisonMode) <> -1 Then
                                blockName = grid.GetRowCellDisplayText(row, grid.Columns(0))
                                foundID = Convert.ToInt32(grid.GetRowCellDisplayText(row, _
                                grid.Columns(2)))
                                foundPortType = grid.GetRowCellDisplayText(row, grid.Columns(1))
                                HighlightCell(blockName, foundID, foundPortType, grid.Columns(c).FieldName)
                                Return True
                            End If
                        Next
                        'Now start search continue at beginning of rows again.
                        startRow = 0
                    End If
                Next
            Else
                'look it by row first
                For row As Integer = startRow To endRow
                    ' Row-major order: every qualifying column of a row is tried before moving to
                    ' the next row.
                    For c As Integer = startColumn To grid.Columns.Count - 1
                        If thisColumnOnly AndAlso (grid.Columns(c).FieldName = searchColumnName AndAlso grid.Columns(c).Visible) OrElse
                            (Not thisColumnOnly AndAlso grid.Columns(c).Visible) Then
                            Dim val As String = grid.GetRowCellDisplayText(row, grid.Columns(c))
                            If val.IndexOf(textToFind, comparisonMode) <> -1 Then
                                blockName = grid.GetRowCellDisplayText(row, grid.Columns(0))
                                foundID = Convert.ToInt32(grid.GetRowCellDisplayText(row, _
                                grid.Columns(2)))
                                foundPortType = grid.GetRowCellDisplayText(row, grid.Columns(1))
                                HighlightCell(blockName, foundID, foundPortType, grid.Columns(c).FieldName)
                                Return True
                            End If
                        End If
                    Next
                    ' Only the first row starts at startColumn; later rows are searched from
                    ' column 0.
                    startColumn = 0
                Next
            End If

            ' SourceRowHandle is the master row that owns this detail view, so the master search
            ' resumes at the row after it.
            foundRowIndex = grid.SourceRowHandle
            'Try to find next parent
            masterFound = SearchGrid(_view.uiDataGridView, textToFind, matchCase, foundRowIndex + 1, 0, , False, searchByColumn, thisColumnOnly, searchColumnName)
        Else
            ' Remembered as the wrap bound: a failed pass from row 5 is repeated from row 0 to row
            ' 4.
            foundRowIndex = startRow
            ' Ports are preselected with the relation-0 filter, so ports hidden in the grid are
            ' not matched.
            Dim detailFilter As String = GetDetailViewFilter(0)
            ' An empty filter string selects every row of MainIOTable.
            Dim ports As DataRow() = _repo.MainIOTable.Select(detailFilter)

            For row As Integer = startRow To endRow
                For c As Integer = startColumn To grid.Columns.Count - 1
                    If (thisColumnOnly AndAlso (grid.Columns(c).FieldName = searchColumnName AndAlso grid.Columns(c).Visible)) OrElse
                        (Not thisColumnOnly AndAlso grid.Columns(c).Visible) Then
                        Dim rowValue As String = grid.GetRowCellDisplayText(row, grid.Columns(c))
                        If rowValue.IndexOf(textToFind, comparisonMode) <> -1 Then
                            blockName = grid.GetRowCellDisplayText(row, grid.Columns(0))
                            HighlightCell(blockName, grid.Columns(c).FieldName)
                            Return True
                        End If
                    End If
                Next
                ' Later master rows are searched from column 0; after the block's own cells, its
                ' ports are searched before the next block.
                startColumn = 0
                'Search the ports that come with the current parent
                blockName = grid.GetRowCellDisplayText(row, grid.Columns(0))
                ' Clone copies the schema only, and the Using block disposes the temporary table
                ' after each master row.
                Using dt As DataTable = _repo.MainIOTable.Clone
                    Dim blockPorts = From port As DataRow In ports Where port.Field(Of String)(IOColumns.Main_Block_Name.ToString) = blockName Select port
                    ' The block's filtered ports are copied in so their column names can be
                    ' changed without affecting the bound table.
                    blockPorts.CopyToDataTable(dt, LoadOption.OverwriteChanges)

                    'temporary
                    If _view.ShowFullOutputName Then
                        ' The long or short assignment-name columns, chosen as the grid shows
                        ' them, are renamed to the displayed field names, so matches and the
                        ' visibility lookup use the names the detail grid uses.
                        dt.Columns(IOColumns.LongRamAsgnName.ToString).ColumnName = IOColumns.RAM_Input.ToString
                        dt.Columns(IOColumns.LongFlashAsgnName.ToString).ColumnName = IOColumns.Flash_Input.ToString
                        dt.Columns(IOColumns.LongFileAsgnName.ToString).ColumnName = IOColumns.File_Input.ToString
                    Else
                        dt.Columns(IOColumns.ShortRamAsgnName.ToString).ColumnName = IOColumns.RAM_Input.ToString
                        dt.Columns(IOColumns.ShortFlashAsgnName.ToString).ColumnName = IOColumns.Flash_Input.ToString
                        dt.Columns(IOColumns.ShortFileAsgnName.ToString).ColumnName = IOColumns.File_Input.ToString
                    End If

                    ' Receives the visibility value from TryGetValue; a column missing from the
                    ' snapshot is treated as hidden and skipped.
                    Dim foundFunction As Boolean
                    ' Column-major order over ports: each visible column is scanned down all of
                    ' the block's ports before the next column.
                    If searchByColumn Then
                        For Each col As DataColumn In dt.Columns
                            foundFunction = False
                            If (thisColumnOnly AndAlso (col.ColumnName = searchColumnName AndAlso _ioColumnsVisible.TryGetValue(col.ColumnName, foundFunction) AndAlso foundFunction)) OrElse
                                (Not thisColumnOnly AndAlso _ioColumnsVisible.TryGetValue(col.ColumnName, foundFunction) AndAlso foundFunction) Then
                                For Each r As DataRow In dt.Rows
                                    If r(col.ColumnName).ToString.IndexOf(textToFind, comparisonMode) <> -1 Then
                                        blockName = r.Field(Of String)(IOColumns.Main_Block_Name.ToString)
                                        foundID = Convert.ToInt32(r(IOColumns.PortNumber.ToString))
                                        foundPortType = r.Field(Of String)(IOColumns.PortType.ToString)
                                        HighlightCell(blockName, foundID, foundPortType, col.ColumnName)
                                        Return True
                                    End If
                                Next
                            End If
                        Next
                    Else
                        ' Row-major order over ports: each port's visible columns are tried before
                        ' moving to the next port.
                        For Each r As DataRow In dt.Rows
                            For Each col As DataColumn In dt.Columns
                                foundFunction = False
                                If (thisColumnOnly AndAlso (col.ColumnName = searchColumnName AndAlso _ioColumnsVisible.TryGetValue(col.ColumnName,
                                foundFunction) AndAlso foundFunction)) OrElse
                                (Not thisColumnOnly AndAlso _ioColumnsVisible.TryGetValue(col.ColumnName, foundFunction) AndAlso foundFunction) Then

                                    If r(col.ColumnName).ToString.IndexOf(textToFind, comparisonMode) <> -1 Then
                                        blockName = r.Field(Of String)(IOColumns.Main_Block_Name.ToString)
                                        foundID = Convert.ToInt32(r(IOColumns.PortNumber.ToString))
                                        foundPortType = r.Field(Of String)(IOColumns.PortType.ToString)
                                        HighlightCell(blockName, foundID, foundPortType, col.ColumnName)
                                        Return True
                                    End If
                                End If
                            Next
                        Next
                    End If

                End Using
            Next
        End If


        ' Example: starting at master row 5 of 10 with no match, the second call scans rows 0 to 4
        ' with wrapping off; a match found there is the result.
        If Not masterFound AndAlso wrapSearch Then
            'Looped back on ourselves or reached the end
            found = SearchGrid(_view.uiDataGridView, textToFind, matchCase, 0, 0, foundRowIndex - 1, False, searchByColumn, thisColumnOnly, searchColumnName)
        Else
            found = masterFound
        End If
        Return found
    End Function

    ''' <summary>
    ''' Clears earlier highlights first, so only one master cell is marked at a time.
    ''' </summary>
    Private Sub HighlightMasterCell(ByVal rowIndex As Integer, ByVal columnName As String)
        _view.ClearHighlights()
        _view.HighlightCell(_view.uiDataGridView, rowIndex, _view.uiDataGridView.Columns(columnName))

    End Sub

    ''' <summary>
    ''' Converts a block name into a grid row handle: the DefaultView is copied into a clone that
    ''' keeps MainTable's primary key, the block's index in that order is found by key, and
    ''' GetRowHandle maps it to a handle.
    ''' </summary>
    Private Sub HighlightCell(ByVal blockName As String, ByVal columnName As String)
        Using dt As DataTable = _repo.MainTable.Clone()
            dt.Load(_repo.MainTable.DefaultView.ToTable.CreateDataReader())
            Dim newIndex As Integer = _view.uiDataGridView.GetRowHandle(dt.Rows.IndexOf(dt.Rows.Find(blockName)))
            ' Scrolls the block's row to the top of the grid before highlighting it.
            _view.uiDataGridView.TopRowIndex = newIndex
            HighlightMasterCell(newIndex, columnName)
        End Using
    End Sub

    ''' <summary>
    ''' Same mapping as the master overload, then expands the block's first relation and finds the
    ''' port's position among the block's ports in MainIOTable order by block, number and type.
    ''' </summary>
    Private Sub HighlightCell(ByVal blockName As String, ByVal portNumber As Integer, ByVal portType As String, ByVal columnName As String)
        Using dt As DataTable = _repo.MainTable.Clone()
            dt.Load(_repo.MainTable.DefaultView.ToTable.CreateDataReader())
            Dim newIndex As Integer = _view.uiDataGridView.GetRowHandle(dt.Rows.IndexOf(dt.Rows.Find(blockName)))
            _view.uiDataGridView.TopRowIndex = newIndex
            ' Expanding relation 0 creates the detail view that GetDetailView returns; if it still
            ' returns Nothing the highlight is skipped.
            _view.uiDataGridView.SetMasterRowExpandedEx(newIndex, 0, True)
            Dim dv As GridView = TryCast(_view.uiDataGridView.GetDetailView(newIndex, 0), GridView)
            If dv IsNot Nothing Then
                Using ioTable As DataTable = _repo.MainIOTable.Clone
                    Dim blockPorts = From port As DataRow In _repo.MainIOTable.AsEnumerable Where port.Field(Of String)(IOColumns.Main_Block_Name.ToString) = blockName Select port
                    blockPorts.CopyToDataTable(ioTable, LoadOption.OverwriteChanges)
                    ' The key array must follow the primary key order: block name, port number,
                    ' port-type name.
                    newIndex = dv.GetRowHandle(ioTable.Rows.IndexOf(ioTable.Rows.Find(New Object() {blockName, portNumber, portType})))
                End Using
                _view.ClearHighlights()
                _view.HighlightCell(dv, newIndex, dv.Columns(columnName))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Serves the application-wide find: clears every filter so the target is visible, then focuses
    ''' the block, or one of its ports when the find is for a port.
    ''' </summary>
    Friend Sub Find(ByVal view As Basler.BESTCOMSPro.MainLibrary.BaseView, ByVal info As IFindInWindowApp.FindInfo)
        'Get the view as an AppConfigView
        Dim appCfg As AppConfigView = TryCast(view, AppConfigView)

        'Exit if there is no view or the find was canceled
        If appCfg Is Nothing OrElse info.FindCanceled Then
            Return
        End If
        ResetFilters()
        ' Linear scan of master rows comparing block names exactly.
        For rowHandle As Integer = 0 To appCfg.uiDataGridView.RowCount - 1
            'Find the block name cell
            Dim blockName As String = appCfg.uiDataGridView.GetRowCellValue(rowHandle, MainColumns.Block_Name.ToString).ToString
            If info.BlockName = blockName Then
                appCfg.uiDataGridView.Focus()
                appCfg.uiDataGridView.TopRowIndex = rowHandle
                appCfg.uiDataGridView.FocusedRowHandle = rowHandle
                ' Expanding relation 0 creates the detail view searched below for port finds.
                appCfg.uiDataGridView.ExpandMasterRow(rowHandle, 0)
                If info.FindObjectType = IFindInWindowApp.FindType.Block Then
                    ' A block find focuses the first column and stops.
                    appCfg.uiDataGridView.FocusedColumn = appCfg.uiDataGridView.Columns(0)
                    Return 'Done!
                Else
                    Dim dv As GridView = TryCast(appCfg.uiDataGridView.GetDetailView(rowHandle, 0), GridView)
                    For portHandle As Integer = 0 To dv.RowCount - 1
                        Dim portnumber As Integer = CInt(dv.GetRowCellValue(portHandle, IOColumns.PortNumber.ToString))
                        If info.PortNumber = portnumber Then
                            ' Both port number and type name must match, since input and output
                            ' ports of a block can share a number.
                            If GetBlockIOTypeName(info.PortType) = dv.GetRowCellValue(portHandle, IOColumns.PortType.ToString).ToString Then
                                dv.Focus()
                                dv.TopRowIndex = portHandle
                                dv.FocusedRowHandle = portHandle
                                ' Column 4 is the port name column, matching
                                ' IOColumns.Input_Output_Name.
                                dv.FocusedColumn = dv.Columns(4)
                                Return 'Done!
                            End If
                        End If
                    Next
                End If
                ' Stops after the named block, whether or not a matching port was found.
                Return 'Done
            End If
        Next
    End Sub

    Private Sub IFindController_Find(ByVal view As Basler.BESTCOMSPro.MainLibrary.BaseView, ByVal info As IFindInWindowApp.FindInfo) Implements IFindController.Find
        Find(view, info)
    End Sub

    ''' <summary>
    ''' Quick check on the data table that a block has any differing port before its row is
    ''' expanded; for reference RAM and no file it builds "Main_Block_Name = 'GEN' AND
    ''' (LongRamAsgnName &lt;&gt; LongFlashAsgnName)".
    ''' </summary>
    Private Function IsConfigDifference(ByVal blockName As String) As Boolean

        Dim strFilter As New StringBuilder(String.Format("Main_Block_Name = '{0}'", blockName))

        Select Case ReferenceColumn

            Case IOColumns.LongRamAsgnName
                strFilter.Append(" AND (LongRamAsgnName <> LongFlashAsgnName")

                If ConfigurationFileExist() Then
                    strFilter.Append(" OR LongRamAsgnName <> LongFileAsgnName)")
                Else
                    strFilter.Append(")")
                End If

            Case IOColumns.LongFlashAsgnName
                strFilter.Append(" AND (LongFlashAsgnName <> LongRamAsgnName")

                If ConfigurationFileExist() Then
                    strFilter.Append(" OR LongFlashAsgnName <> LongFileAsgnName)")
                Else
                    strFilter.Append(")")
                End If

            ' With the file as reference but no file loaded there is nothing to compare, so no
            ' block differs.
            Case IOColumns.LongFileAsgnName

                If ConfigurationFileExist() Then
                    strFilter.Append(" AND (LongFileAsgnName <> LongRamAsgnName OR LongFileAsgnName <> LongFlashAsgnName)")
                Else
                    Return False
                End If
        End Select

        ' Any port row matching the expression marks the block as different.
        If _repo.MainIOTable.Select(strFilter.ToString).Length > 0 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Compares one cell with the reference cell; only the two non-reference long assignment
    ''' columns can differ, so the reference column never counts as different from itself.
    ''' </summary>
    Friend Function IsConfigDifference(ByVal cellValue As String, ByVal columnIndex As Integer, ByVal referenceCellValue As String) As Boolean

        Dim blnDifference As Boolean = False

        If Not cellValue Is Nothing Then
            ' Without a configuration file, comparisons involving the file column, as cell or as
            ' reference, are skipped.
            If ConfigurationFileExist() Or (columnIndex <> IOColumns.LongFileAsgnName AndAlso ReferenceColumn <> IOColumns.LongFileAsgnName) Then
                Select Case ReferenceColumn
                    Case IOColumns.LongFileAsgnName
                        Select Case columnIndex
                            Case IOColumns.LongRamAsgnName, IOColumns.LongFlashAsgnName
                                ' Example: reference file, column RAM, "GEN_OUT" against "BUS_OUT"
                                ' gives True.
                                blnDifference = cellValue.ToString <> referenceCellValue
                        End Select
                    Case IOColumns.LongFlashAsgnName
                        Select Case columnIndex
                            Case IOColumns.LongRamAsgnName, IOColumns.LongFileAsgnName
                                blnDifference = cellValue.ToString <> referenceCellValue
                        End Select
                    Case IOColumns.LongRamAsgnName
                        Select Case columnIndex
                            Case IOColumns.LongFlashAsgnName, IOColumns.LongFileAsgnName
                                blnDifference = cellValue.ToString <> referenceCellValue
                        End Select
                End Select
            End If
        End If

        Return blnDifference

    End Function

    ''' <summary>
    ''' Runs the search from the focused cell inside a modal wait dialog, which calls
    ''' ProcessFindConfigDifferences with args; the outcome is read once the dialog closes.
    ''' </summary>
    Friend Sub FindConfigDifferences(ByVal view As Object)

        Dim args As New FindArguments

        Using waitview As New WaitView

            Dim waitMessage As String = MLString.ml_string(1261, "Searching for differences, Please Wait...")

            waitview.Initialize(waitMessage, _
                                "*EMPTY*", _
                                "*EMPTY*", _
                                False, _
                                100, _
                                1, _
                                True, _
                                AddressOf ProcessFindConfigDifferences, _
                                args)

            ' ShowDialog blocks until the processing delegate calls closeFormDelegate.
            waitview.ShowDialog(_view)

        End Using

        ' False means nothing was found all the way to the last row; the stored position has been
        ' reset, so the next search starts at the top.
        If Not args.result Then

            Dim title As String = MLString.ml_string(1090, "Find Config Differences")

            CustomMessageBoxController.ShowMessage(_view, MLString.ml_string(1262, "No Configuration Differences Found."), "", title, MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)

        End If

    End Sub

    ''' <summary>
    ''' Same flow as FindConfigDifferences, but resumes from the stored position of the last
    ''' difference instead of the focused cell.
    ''' </summary>
    Friend Sub FindNextDifference(ByVal view As Object)

        Dim args As New FindArguments

        Using waitview As New WaitView

            Dim waitMessage As String = MLString.ml_string(1263, "Searching for next difference, Please Wait...")

            waitview.Initialize(waitMessage, _
                                "*EMPTY*", _
                                "*EMPTY*", _
                                False, _
                                100, _
                                1, _
                                True, _
                                AddressOf ProcessFindNextDifference, _
                                args)

            waitview.ShowDialog(_view)

        End Using

        If Not args.result Then

            Dim title As String = MLString.ml_string(1090, "Find Config Differences")

            CustomMessageBoxController.ShowMessage(_view, MLString.ml_string(1262, "No Configuration Differences Found."), "", title, MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)

        End If

    End Sub

    ''' <summary>
    ''' Called by the wait dialog; runs the search on the UI thread because it focuses, expands and
    ''' highlights grid rows.
    ''' </summary>
    Friend Sub ProcessFindConfigDifferences(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal state As Object)

        Dim args As FindArguments = TryCast(state, FindArguments)

        ' Off the UI thread the call is re-posted with BeginInvoke and returns at once; the posted
        ' copy then runs with InvokeRequired False.
        If Not args Is Nothing AndAlso _view.InvokeRequired Then
            Dim procThread As New ProcessFindConfigDifferencesDelegate(AddressOf ProcessFindConfigDifferences)
            _view.BeginInvoke(procThread, closeFormDelegate, waitview, state)
            Exit Sub
        End If

        waitview.UpdateMessage1(MLString.ml_string(1264, "Searching for differences"))
        waitview.UpdateMessage2(MLString.ml_string(1265, "(Please Wait...)"))

        Dim gridView As GridView = TryCast(_view.uiData.FocusedView, GridView)

        ' From the master view, focused row - 1 is passed so the main-table scan starts at the
        ' focused row: with row 4 focused, row 3's open detail view is checked from detail row 1,
        ' then master rows 4 onward.
        If gridView Is _view.uiData.MainView Then
            args.result = FindConfigDifference(gridView.FocusedRowHandle - 1, 0)
        Else
            ' From a detail view the search continues after the focused port inside the same
            ' parent, then in the master rows after that parent.
            args.result = FindConfigDifference(gridView.SourceRowHandle, gridView.FocusedRowHandle)
        End If

        ' Closing the wait form lets ShowDialog return to the caller, which then reads
        ' args.result.
        closeFormDelegate.Invoke()

    End Sub

    Friend Sub ProcessFindNextDifference(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal state As Object)

        Dim args As FindArguments = TryCast(state, FindArguments)

        If Not args Is Nothing AndAlso _view.InvokeRequired Then
            Dim procThread As New ProcessFindNextDifferenceDelegate(AddressOf ProcessFindNextDifference)
            _view.BeginInvoke(procThread, closeFormDelegate, waitview, state)
            Exit Sub
        End If

        waitview.UpdateMessage1(MLString.ml_string(1266, "Searching for next difference"))
        waitview.UpdateMessage2(MLString.ml_string(1265, "(Please Wait...)"))

        ' After a failed search or before the first one both handles are -1, so the search
        ' restarts at master row 0.
        args.result = FindConfigDifference(_currentDifferenceMasterHndl, _currentDifferenceDetailHndl)

        closeFormDelegate.Invoke()

    End Sub

    ''' <summary>
    ''' Searches the rest of one detail view first, then the following master rows, recording where
    ''' a difference is found.
    ''' </summary>
    Private Function FindConfigDifference(ByVal masterHandle As Integer, ByVal detailHandle As Integer) As Boolean

        Dim blnResult As Boolean = False

        Dim gridView As GridView = TryCast(_view.uiDataGridView.GetDetailView(masterHandle, 0), GridView)

        If Not gridView Is Nothing Then
            ' Starts at the row after detailHandle; with detailHandle -1 this is row 0.
            blnResult = FindNextConfigDifferenceSubTable(detailHandle + 1, gridView.RowCount - 1, gridView)
        End If

        If blnResult = False Then
            blnResult = FindNextConfigDifferenceMainTable(masterHandle + 1, (_view.uiDataGridView.RowCount - 1))
        End If

        If Not blnResult Then
            ' The stored position is reset so the next "find next" wraps to the top.
            _currentDifferenceMasterHndl = -1
            _currentDifferenceDetailHndl = -1
        End If

        Return blnResult

    End Function

    ''' <summary>
    ''' Scans master rows from startRow to stopRow inclusive, checking the data table first and
    ''' expanding only blocks that differ.
    ''' </summary>
    Private Function FindNextConfigDifferenceMainTable(ByVal startRow As Integer, ByVal stopRow As Integer) As Boolean

        Dim blnResult As Boolean = False

        For intRowHndl = startRow To stopRow

            Dim strblockName As String = _view.uiDataGridView.GetRowCellValue(intRowHndl, MainColumns.Block_Name.ToString).ToString

            If IsConfigDifference(strblockName) Then

                _view.uiDataGridView.FocusedRowHandle = intRowHndl
                ' Expanding creates the detail view that GetDetailView returns on the next line.
                _view.uiDataGridView.ExpandMasterRow(intRowHndl, 0)
                _view.uiDataGridView.TopRowIndex = intRowHndl

                Dim gridView As GridView = TryCast(_view.uiDataGridView.GetDetailView(intRowHndl, 0), GridView)

                If Not gridView Is Nothing Then
                    blnResult = FindNextConfigDifferenceSubTable(0, gridView.RowCount - 1, gridView)
                End If

            End If

            ' Stops at the first block whose detail rows show a visible difference; a block whose
            ' differences are all in hidden columns is passed over.
            If blnResult Then Exit For

        Next

        Return blnResult

    End Function

    ''' <summary>
    ''' Checks each detail row in turn, highlighting every visible differing column of the first row
    ''' that has one and recording its position.
    ''' </summary>
    Private Function FindNextConfigDifferenceSubTable(ByVal startRow As Integer, ByVal stopRow As Integer, ByVal detailView As GridView) As Boolean

        Dim blnResult As Boolean = False

        For intDetailRow = startRow To stopRow

            ' Highlights are cleared for each row, so only the found row keeps its marks.
            _view.ClearHighlights()

            Dim columns() As IOColumns = {IOColumns.LongRamAsgnName, IOColumns.LongFlashAsgnName, IOColumns.LongFileAsgnName}

            For Each column As IOColumns In columns

                ' Both the cell and the reference are read as display text from the detail view.
                If IsConfigDifference(detailView.GetRowCellDisplayText(intDetailRow, detailView.Columns(column).FieldName), column, detailView.GetRowCellDisplayText(intDetailRow, detailView.Columns(ReferenceColumn)).ToString) Then

                    'adapt column id for file strategy
                    Select Case column
                        Case IOColumns.LongFileAsgnName
                            column = IOColumns.File_Input
                        Case IOColumns.LongFlashAsgnName
                            column = IOColumns.Flash_Input
                        Case IOColumns.LongRamAsgnName
                            column = IOColumns.RAM_Input
                    End Select

                    ' A difference in a hidden column is not highlighted and does not stop the
                    ' search.
                    If IsDetailColumnVisible(column) Then
                        _view.HighlightCell(detailView, intDetailRow, _
                                            detailView.Columns(column))

                        blnResult = True
                    End If

                End If

            Next

            If blnResult Then

                detailView.FocusedColumn = detailView.Columns(IOColumns.Input_Output_Name)
                detailView.FocusedRowHandle = intDetailRow
                detailView.TopRowIndex = intDetailRow

                detailView.Focus()

                ' Saved so FindNextDifference resumes after this port in this parent.
                _currentDifferenceDetailHndl = intDetailRow
                _currentDifferenceMasterHndl = detailView.SourceRowHandle

                Exit For
            End If
        Next

        Return blnResult

    End Function

    ''' <summary>
    ''' Turns off RAM-refresh selection for every selected port, or only for one block's ports when
    ''' a block name is given, in both the table and the utilities.
    ''' </summary>
    Friend Sub ClearSelectedValues(Optional ByVal blockName As String = "")

        ' Selected ports are matched by the text 'True', e.g. "[RAM_Value_Selected] = 'True' AND
        ' [Main_Block_Name] = 'GEN'".
        Dim filter = String.Format("[{0}] = 'True'", IOColumns.RAM_Value_Selected)

        If Not String.IsNullOrEmpty(blockName) Then
            filter = String.Format("{0} AND [{1}] = '{2}'", filter, IOColumns.Main_Block_Name, blockName)
        End If

        ' Select returns an array, so the loop can change the rows without disturbing the
        ' enumeration.
        Dim rows = _repo.MainIOTable.Select(filter)

        For Each row As DataRow In rows

            Dim blockNameAux = row(IOColumns.Main_Block_Name.ToString).ToString
            Dim portID = CInt(row(IOColumns.PortNumber.ToString))
            ' The stored type name is converted back to the enum expected by
            ' UpdateRamRefreshState.
            Dim portType = AppConfigController.GetBlockIOType(row(IOColumns.PortType.ToString).ToString)

            UpdateRamRefreshState(blockNameAux, portID, portType, False)

        Next

    End Sub

    ''' <summary>
    ''' A file counts only when its name is neither Nothing nor empty.
    ''' </summary>
    Friend Function ConfigurationFileExist() As Boolean

        Return ((_app.FileConfigName IsNot Nothing) AndAlso _
            (_app.FileConfigName <> String.Empty))

    End Function

    ''' <summary>
    ''' Configures the spreadsheet exporter from the view's display options and the user settings,
    ''' then hands it the visible blocks in grid order.
    ''' </summary>
    Friend Sub ExportToXLS()

        Using spreadsheetExporter As New AppConfigViewSpreadsheetExporter()
            spreadsheetExporter.ShowEngineerUnits = _view.ShowEngineeringUnits
            spreadsheetExporter.ShowOutputUserDescriptions = ConfigSettings.UserSettings.Get().AppConfigView.ShowOutputUserDescr
            spreadsheetExporter.ShowShortAssignmentNames = Not _view.ShowFullOutputName
            spreadsheetExporter.VisibleBlocks = _view.GetOrderedBlockList

            spreadsheetExporter.GenerateReport(MyBase.App)
        End Using
    End Sub

    ''' <summary>
    ''' TryParse's result is ignored, so text that names no member yields the enum's zero value.
    ''' </summary>
    Friend Shared Function GetBlockIOType(ByVal value As String) As PortType

        Dim type As PortType
        [Enum].TryParse(value, type)
        Return type

    End Function

    ''' <summary>
    ''' The port type's first name (Input, Output, Parameter), as ToString may print an alias of it (_Input).
    ''' </summary>
    Friend Shared Function GetBlockIOTypeName(ByVal type As PortType) As String
        ' Maps by underlying value: 0 gives "Input", 1 "Output", 2 "Parameter", and any other
        ' value falls back to ToString. Port rows store these names, so lookup keys must be built
        ' with this function.
        Return If({"Input", "Output", "Parameter"}.ElementAtOrDefault(type), type.ToString())
    End Function

    ''' <summary>
    ''' The fallback header turns underscores into spaces, e.g. IO_User_Definitions gives "IO User
    ''' Definitions"; the listed columns get localized text instead.
    ''' </summary>
    Friend Shared Function GetMainColumnHeaderText(ByVal item As MainColumns) As String

        Dim str As String = Replace(item.ToString, "_", " ")

        Select Case item

            Case MainColumns.Block_Name
                str = MLString.ml_string(1141, "Block Name")

            Case MainColumns.Type
                str = MLString.ml_string(230, "Type")

            Case MainColumns.User_Definitions
                str = MLString.ml_string(585, "User Definitions")

            Case MainColumns.RAM_Input
                str = MLString.ml_string(1267, "RAM Strategy")

            Case MainColumns.Flash_Input
                str = MLString.ml_string(1268, "Flash Strategy")

            Case MainColumns.File_Input
                str = MLString.ml_string(1269, "File Strategy")

            Case MainColumns.RAM_User_Description
                str = MLString.ml_string(1270, "RAM User Description")

            Case MainColumns.Flash_User_Description
                str = MLString.ml_string(1271, "Flash User Description")

            Case MainColumns.File_User_Description
                str = MLString.ml_string(1272, "File User Description")

        End Select

        Return str

    End Function

    Friend Shared Function GetDetailColumnHeaderText(ByVal item As IOColumns) As String

        ' A line feed splits some headers over two lines, e.g. Mod_RAM gives "Mod." above "RAM".
        Const SEPARATOR As String = vbLf

        Dim str As String = Replace(item.ToString, "_", " ")

        Select Case item

            Case IOColumns.Type
                str = MLString.ml_string(230, "Type")

            Case IOColumns.Input_Output_Name
                str = MLString.ml_string(1273, "Input/Output") + SEPARATOR + MLString.ml_string(229, "Name")

            Case IOColumns.RAM_Value
                str = MLString.ml_string(1274, "RAM Value")

            Case IOColumns.File_Input
                str = MLString.ml_string(1275, "File Input")

            Case IOColumns.RAM_Input
                str = MLString.ml_string(1276, "RAM Input")

            Case IOColumns.Mod_RAM
                str = MLString.ml_string(1277, "Mod.") + SEPARATOR + MLString.ml_string(54, "RAM")

            Case IOColumns.Flash_Input
                str = MLString.ml_string(1278, "Flash Input")

            Case IOColumns.Mod_Flash
                str = MLString.ml_string(1277, "Mod.") + SEPARATOR + MLString.ml_string(55, "Flash")

            Case IOColumns.Mod_File
                str = MLString.ml_string(1277, "Mod.") + SEPARATOR + MLString.ml_string(53, "File")

            Case IOColumns.RAM_User_Description
                str = MLString.ml_string(1270, "RAM User Description")

            Case IOColumns.File_User_Description
                str = MLString.ml_string(1272, "File User Description")

            Case IOColumns.Flash_User_Description
                str = MLString.ml_string(1271, "Flash User Description")

            Case IOColumns.Description
                str = MLString.ml_string(8, "Description")

            Case IOColumns.User_Definitions
                str = MLString.ml_string(585, "User Definitions")

        End Select

        Return str

    End Function

#End Region

#Region "Refresh Status Grid Methods"

    Friend Function IsBlockConfigurationDifferent(ByVal blockName As String) As Boolean

        ' The initial 1 does not survive a miss: TryGetValue resets the variable to 0 when the
        ' block is absent, so unknown blocks report no difference.
        Dim result As Integer = 1

        _repo.BlockDifferences.TryGetValue(blockName, result)

        Return result > 0

    End Function

    Friend Function IsDetailColumnVisible(ByVal columnName As IOColumns) As Boolean

        Return _view.IsDetailColumnVisible(columnName)

    End Function

    ''' <summary>
    ''' Updates RAM values of expanded blocks near the top of the grid; called by the full-refresh
    ''' timer.
    ''' </summary>
    Friend Sub RefreshRamValues()

        'Exit if not online
        If _savedDeviceState <> DeviceState.Connected AndAlso
            _savedDeviceState <> DeviceState.ConfigurationDifferent Then
            ' Only Connected and ConfigurationDifferent count as online; any other state skips the
            ' update.
            Exit Sub
        End If

        Dim expandedBlocks As New System.Text.StringBuilder
        ' At most 10 expanded blocks are refreshed per tick, starting at the top visible row.
        Dim blockCnt As Integer = 10
        For r As Integer = _view.uiDataGridView.TopRowIndex To _view.uiDataGridView.DataRowCount - 1
            'Check if list expanded
            If _view.uiDataGridView.GetMasterRowExpanded(_view.uiDataGridView.GetVisibleRowHandle(r)) Then
                Dim blockName As String = _view.uiDataGridView.GetRowCellValue(r, MainColumns.Block_Name.ToString).ToString
                ' Each name is quoted and followed by a comma, e.g. "'GEN','BUS',", the format
                ' UpdateGridDirectly splits and compares.
                expandedBlocks.AppendFormat("'{0}',", blockName)
                blockCnt -= 1
                If blockCnt = 0 Then Exit For
            End If
        Next

        If expandedBlocks.Length > 0 Then
            ' The trailing comma is removed before the list is passed, leaving "'GEN','BUS'".
            UpdateGridDirectly(AppConfigController.RefreshMode.Full,
                                expandedBlocks.Remove(expandedBlocks.Length - 1, 1).ToString)
        End If
        expandedBlocks.Clear()
        expandedBlocks = Nothing

    End Sub

    Friend Sub RefreshSelectedRamValues()

        _actUtils.RefreshSelectedPorts()

    End Sub

    ''' <summary>
    ''' Keeps a single port selected through this method: the previously selected port is cleared
    ''' before the new one is set.
    ''' </summary>
    Friend Sub RefreshThisPort(ByVal blockName As String, ByVal portNumber As Integer, ByVal portType As PortType)
        'Updates any currently selected port
        If Not String.IsNullOrEmpty(_currBlockNameForRefresh) Then
            UpdateRamRefreshState(_currBlockNameForRefresh, _currPortNumberForRefresh, _currPortTypeForRefresh, False)
        End If

        ' Marks the new port in both MainIOTable and the utilities.
        UpdateRamRefreshState(blockName, portNumber, portType, True)

        _currBlockNameForRefresh = blockName
        _currPortNumberForRefresh = portNumber
        _currPortTypeForRefresh = portType

    End Sub

    Friend Sub SetRamRefreshEnable(ByVal enable As Boolean)

        _actUtils.SetRamRefreshEnabled(enable)

    End Sub

    Friend Sub UpdateIOUserDescription(ByVal blockName As String, ByVal configType As ConfigType, ByVal userDescription As String, ByVal portNumber As Integer, ByVal portType As PortType)

        ' Only the utilities are updated here; the grid shows the new description after a later
        ' refresh.
        _actUtils.SetUserDescription(configType, blockName, portNumber, portType, userDescription)

    End Sub

    Friend Sub UpdateMainUserDescription(ByVal blockName As String, ByVal configType As ConfigType, ByVal userDescription As String)

        _actUtils.SetUserDescription(configType, blockName, userDescription)

    End Sub

    ''' <summary>
    ''' The port must exist in MainIOTable; Rows.Find returns Nothing otherwise and the indexer
    ''' throws. The table is updated before the utilities.
    ''' </summary>
    Friend Sub UpdateRamRefreshState(ByVal blockName As String, ByVal portNumber As Integer, ByVal portType As PortType, ByVal state As Boolean)

        _repo.MainIOTable.Rows.Find(New Object() {blockName, _
                        portNumber, _
                        GetBlockIOTypeName(portType)})(IOColumns.RAM_Value_Selected) = state
        _actUtils.SetRamRefreshState(blockName, portNumber, portType, state)

    End Sub

    Friend Function Shutdown() As Boolean

        Using Log.VerboseCall()

            ' Once set, RefreshGrid ignores every request and worker results are discarded.
            _shutdown = True

            If _searchDialog IsNot Nothing Then _searchDialog.Close()

            ' Waits for a running refresh to stop but does not dispose the worker; Destroy does
            ' that.
            If _refreshGridWorker IsNot Nothing AndAlso _refreshGridWorker.IsWorkerBusy Then
                _refreshGridWorker.StopWorkerAndWait()
            End If


            ' Always reports success.
            Return True

        End Using

    End Function

    Friend Sub ShowBlockGroupFilterDialog()

        ' Each Apply replaces the selection with a new list and reapplies all view filters.
        Dim applyFilterHandler As New BlockGroupFilterDialog.ApplyFilterEventHandler(
            Sub(sender As Object, e As BlockGroupFilterDialog.BlockGroupFilterEventArgs)

                _selectedBlockGroups = New List(Of BlockGroup)
                _selectedBlockGroups.AddRange(e.SelectedGroups)
                ApplyViewFilters()

            End Sub)

        Using groupDialog As New BlockGroupFilterDialog()

            Try
                AddHandler groupDialog.ApplyFilter, applyFilterHandler

                ' The current selection is passed so the dialog can start from it.
                groupDialog.ShowDialog(View, _selectedBlockGroups)
            Finally
                ' The handler is removed in Finally so it is detached even if the dialog throws.
                RemoveHandler groupDialog.ApplyFilter, applyFilterHandler
            End Try

        End Using

    End Sub

    Private Shared Function GetRamDisplayValue(ByVal port As IBlockIO) As String

        Return port.RamValue.StringValue

    End Function


    ''' <summary>
    ''' Colours the strategy headers red wherever the column differs from the reference or, for the
    ''' file columns, when no file is loaded.
    ''' </summary>
    Public Sub RefreshGridHeaders()

        If Not ConfigurationFileExist() Then
            _view.uiDataGridView.Columns(MainColumns.File_Input).AppearanceHeader.ForeColor = Color.Red
            _view.uiDataGridView.Columns(MainColumns.File_User_Description).AppearanceHeader.ForeColor = Color.Red
        Else
            _view.uiDataGridView.Columns(MainColumns.File_Input).AppearanceHeader.ForeColor = Color.Black
            _view.uiDataGridView.Columns(MainColumns.File_User_Description).AppearanceHeader.ForeColor = Color.Black
        End If

        ' RAM and flash headers turn red when any port's long assignment name differs from the
        ' reference column.
        SetColumnHeaderColor(MainColumns.RAM_Input, IOColumns.LongRamAsgnName, IOColumns.RAM_Input)
        SetColumnHeaderColor(MainColumns.Flash_Input, IOColumns.LongFlashAsgnName, IOColumns.Flash_Input)

        ' The file header is compared only with a file loaded; without one it has already been
        ' painted red above.
        If ConfigurationFileExist() Then
            SetColumnHeaderColor(MainColumns.File_Input, IOColumns.LongFileAsgnName, IOColumns.File_Input)
        End If

    End Sub

    ''' <summary>
    ''' Clears the view's filters and the block group selection, then reapplies filters so the grid
    ''' shows every assigned block.
    ''' </summary>
    Private Sub ResetFilters()

        _view.ResetFilters()

        'clear block group filter.
        If _selectedBlockGroups IsNot Nothing Then

            _selectedBlockGroups.Clear()
            _selectedBlockGroups = Nothing

        End If

        ApplyViewFilters()

    End Sub

#End Region


    ''' <summary>
    ''' Paints one master header red when any port's value in ioCheckColumn differs from the
    ''' reference column, otherwise black.
    ''' </summary>
    Private Sub SetColumnHeaderColor(ByVal mainColumn As MainColumns, ByVal ioCheckColumn As IOColumns, ByVal ioDisplayColumn As IOColumns)

        Dim textColor As Color = Color.Black

        ' Skipped when the displayed column is hidden or is the reference column itself, which
        ' cannot differ from itself.
        If IsDetailColumnVisible(ioDisplayColumn) AndAlso ioCheckColumn <> ReferenceColumn Then

            'get all active blocks in one big fat LINQ
            Dim blocksToUpdate = (From row As DataRow In _repo.MainIOTable.AsEnumerable _
                                Where row.Field(Of String)(ioCheckColumn.ToString) <> row.Field(Of String)(ReferenceColumn.ToString) _
                                Select row)

            If blocksToUpdate.Count > 0 Then
                textColor = Color.Red
            End If

        End If

        _view.uiDataGridView.Columns(mainColumn).AppearanceHeader.ForeColor = textColor

    End Sub

#Region "User definitions"

    Private Function ShowDefinition(ByVal userDefinitions As UserDefinitionsList) As Boolean

        Return False

    End Function

#End Region

#Region "IObserver"

    ''' <summary>
    ''' Shadows the base ID so the observer interface can be implemented by returning the base
    ''' controller's ID.
    ''' </summary>
    Public Shadows ReadOnly Property ID As String Implements Utilities.IObserver.ID
        Get
            Return MyBase.ID
        End Get
    End Property

    Public Sub Notify(ByVal context As Object) Implements Utilities.IObserver.Notify

    End Sub

#End Region

#Region "Event handlers"

#Region "App Config Controller event handlers"

    ''' <summary>
    ''' Relabels the view only when one of the three configuration names actually changed, then
    ''' always requests a full configuration refresh.
    ''' </summary>
    Private Sub AppConfigController_ConfigFileChanged(ByVal configFileName As String) Handles Me.ConfigFileChanged

        'Update the Block Config grid to show the new config file name
        If Not _ramConfigName.Equals(_app.RAMConfigName) OrElse
            Not _flashConfigName.Equals(_app.FlashConfigName) OrElse
            Not String.Equals(_fileConfigName, _app.FileConfigName) Then
            _view.UpdateConfigFileNames()

            _ramConfigName = _app.RAMConfigName
            _flashConfigName = _app.FlashConfigName
            _fileConfigName = _app.FileConfigName
        End If

        ' Setting the flag first means that if a worker is busy, RefreshGrid leaves it set and the
        ' pass runs when the worker finishes; if idle, RefreshGrid clears it and starts the pass.
        _forceFullRefreshNextPass = True
        RefreshGrid()

    End Sub

    ''' <summary>
    ''' Same name check and refresh request as ConfigFileChanged, run when the screen is updated.
    ''' </summary>
    Private Sub AppConfigController_ScreenUpdated() Handles Me.ScreenUpdated
        Using Log.VerboseCall()

            If Not _ramConfigName.Equals(_app.RAMConfigName) OrElse
                Not _flashConfigName.Equals(_app.FlashConfigName) OrElse
                Not String.Equals(_fileConfigName, _app.FileConfigName) Then

                _view.UpdateConfigFileNames()

                _ramConfigName = _app.RAMConfigName
                _flashConfigName = _app.FlashConfigName
                _fileConfigName = _app.FileConfigName
            End If

            _forceFullRefreshNextPass = True
            RefreshGrid()
        End Using

    End Sub

    ''' <summary>
    ''' First load: blocks are read, the main table bound, the grid enabled, existing data applied
    ''' without forcing, then a background refresh started to fill the rest.
    ''' </summary>
    Private Sub Run1stPass()

        _repo.LoadBlocks()


        _view.BindData(_repo.MainTable)
        _view.SetToolboxEnable(True)
        _view.uiData.Enabled = True

        UpdateViewData()

        RefreshGrid(True)

    End Sub

    Private Sub AppConfigController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged

        If _view IsNot Nothing Then
            ' Cells are editable only above security level 1.
            _view.IsEditable = (_app.SecurityLevel > 1)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Starts as Disconnected and is set from the device in InitializeController.
    ''' </summary>
    Private _savedDeviceState As ccTool.DeviceState = DeviceState.Disconnected

    Private Sub AppConfigController_StateChanged(ByVal newState As ControllerState) Handles Me.StateChanged

        ' The view is updated only on a real state change, so repeated notifications of the same
        ' state do nothing.
        If Not newState.State.Equals(_savedDeviceState) Then

            _savedDeviceState = newState.State

            UpdateViewData()

        End If

    End Sub

#End Region

#Region "Refresh Status Grid"

    ''' <summary>
    ''' Drives the selected-port refresh; each tick stops it and UpdateGridDirectly restarts it, so
    ''' a new interval starts only after the previous update has finished.
    ''' </summary>
    Private _selectedRamRefreshTimer As Windows.Forms.Timer
    Private _selectedRamRefreshEnabled As Boolean

    Friend Sub EnableSelectedRefresh(ByVal enable As Boolean)

        Using Log.VerboseCall()

            Log.VerboseFormat("enable: {0}", enable)


            ' A second enable while already enabled does nothing, so the Tick handler is never
            ' attached twice.
            If enable And Not _selectedRamRefreshEnabled Then

                _selectedRamRefreshEnabled = True

                If _selectedRamRefreshTimer Is Nothing Then
                    _selectedRamRefreshTimer = New System.Windows.Forms.Timer
                End If

                AddHandler _selectedRamRefreshTimer.Tick, AddressOf SelectedRamRefreshTimerTick
                ' The interval is taken from the view's setting in milliseconds.
                _selectedRamRefreshTimer.Interval = Convert.ToInt32(_view.SelectedRamRefreshInterval.TotalMilliseconds)

                Log.VerboseFormat("Start Selected RAM Refresh")

                _selectedRamRefreshTimer.Start()

            ElseIf enable = False Then

                Log.VerboseFormat("Stop Selected RAM Refresh")

                If _selectedRamRefreshTimer IsNot Nothing Then
                    _selectedRamRefreshTimer.Stop()
                    _selectedRamRefreshTimer.Dispose()
                    ' Disposal leaves the field pointing at the timer object.
                    RemoveHandler _selectedRamRefreshTimer.Tick, AddressOf SelectedRamRefreshTimerTick
                End If

                ' Lets a later enable go through the start branch again.
                _selectedRamRefreshEnabled = False

            End If

        End Using

    End Sub

    Protected Sub SelectedRamRefreshTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Stopped first so ticks do not pile up while the grid is being updated.
        _selectedRamRefreshTimer.Stop()

        ' The qualified name refers to this class's own RefreshMode enum.
        UpdateGridDirectly(Basler.BESTCOMSPro.ScreenLibrary.AppConfigController.RefreshMode.Selected)

    End Sub

    ''' <summary>
    ''' Called after every update; picks up a changed interval from the view and restarts the timer.
    ''' </summary>
    Private Sub RestartSelectedRamRefresh()

        If _selectedRamRefreshEnabled Then

            If _selectedRamRefreshTimer IsNot Nothing Then
                If _selectedRamRefreshTimer.Interval <> Convert.ToInt32(_view.SelectedRamRefreshInterval.TotalMilliseconds) Then
                    _selectedRamRefreshTimer.Interval = Convert.ToInt32(_view.SelectedRamRefreshInterval.TotalMilliseconds)
                End If
                _selectedRamRefreshTimer.Start()
            Else
                ' Without a timer the flag is cleared so EnableSelectedRefresh passes its guard
                ' and creates one.
                _selectedRamRefreshEnabled = False
                EnableSelectedRefresh(True)
            End If

        End If

    End Sub

#End Region

#Region "full RAM refresh"

    ''' <summary>
    ''' Ram Refresh Scan Rate
    ''' </summary>
    ''' <remarks></remarks>
    Private _timer As Windows.Forms.Timer
    ''' <summary>
    ''' Default of 5 seconds, replaced by the application's interval when full refresh is enabled
    ''' and on every tick.
    ''' </summary>
    Private _interval As TimeSpan = TimeSpan.FromSeconds(5)
    ''' <summary>
    ''' True while full refresh is running; guards EnableFullRefresh against attaching the handler
    ''' twice.
    ''' </summary>
    Private _enabled As Boolean

    ''' <summary>
    ''' Ram Refresh Timer Tick
    ''' </summary>
    ''' <param name="myObject"></param>
    ''' <param name="myEventArgs"></param>
    ''' <remarks></remarks>
    Protected Sub ProcessTimerTick(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

        ' Refreshes the expanded blocks, then re-reads the interval so a changed setting applies
        ' from the next tick.
        RefreshRamValues()
        GetRamRefreshSettings()

        'Check Sample Rate has been modified 
        If _timer.Interval <> _interval.TotalMilliseconds Then
            _timer.Interval = Convert.ToInt32(_interval.TotalMilliseconds)
        End If

    End Sub

    ''' <summary>
    ''' Enable/Disable ram refresh timer
    ''' </summary>
    ''' <param name="enable">Timer Status</param>
    ''' <remarks>when enable:
    ''' False > Stop Ram Refresh Timer
    ''' True >  Start Ram Refresh Timer
    ''' </remarks>
    Friend Sub EnableFullRefresh(ByVal enable As Boolean)

        ' Starts or stops the periodic refresh of expanded blocks and attaches or detaches this
        ' controller from the RAM refresh task's AutoChange notifications.
        Using Log.VerboseCall()

            'enable refresh timer 
            If enable AndAlso Not _enabled Then

                If _timer Is Nothing Then
                    _timer = New System.Windows.Forms.Timer
                End If

                'set enable flag
                _enabled = True

                'Attacch timer handler
                AddHandler _timer.Tick, AddressOf ProcessTimerTick

                'get ram refresh parameters 
                GetRamRefreshSettings()

                'set sample rate
                _timer.Interval = Convert.ToInt32(_interval.TotalMilliseconds)

                ' The controller is registered as an observer of the device's RAM refresh task
                ' while full refresh runs.
                Log.VerboseFormat("Start Full RAM Refresh")

                'Attach to subject auto change event
                DirectCast(_deviceApp.RamRefreshTask, ISubject).Attach(Me, NotificationType.AutoChange)

                'start refresh timer
                _timer.Start()

            ElseIf enable = False Then

                ' Detaching runs on every disable call, even when full refresh was never enabled.
                Log.VerboseFormat("Stop Full RAM Refresh")

                'Detach to subject auto change event
                DirectCast(_deviceApp.RamRefreshTask, ISubject).Detach(Me, NotificationType.AutoChange)

                'stop refresh timer
                If _timer IsNot Nothing Then
                    _timer.Stop()
                    _timer.Dispose()
                    RemoveHandler _timer.Tick, AddressOf ProcessTimerTick
                End If

                'set enable flag
                _enabled = False


            End If
        End Using

    End Sub

    ''' <summary>
    ''' Get Ram Refresh Settings from device object
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRamRefreshSettings()

        ' The interval comes from the application, so a change made elsewhere takes effect on the
        ' next tick.
        _interval = _app.GetFullRamRefreshInterval()

    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        Using Log.VerboseCall()

            ' disposedValue makes repeated Dispose calls do nothing, also the view's, whose Dispose disposes this.
            If Not Me.disposedValue Then
                Me.disposedValue = True
                ' Managed members are released only on an explicit Dispose; a call with disposing
                ' False only sets the flag.
                If disposing Then
                    If _repo IsNot Nothing Then
                        _repo.Dispose()
                    End If
                    If _searchDialog IsNot Nothing Then
                        _searchDialog.Dispose()
                    End If
                    If _timer IsNot Nothing Then
                        _timer.Stop()
                        _timer.Dispose()
                    End If
                    If _selectedRamRefreshTimer IsNot Nothing Then
                        _selectedRamRefreshTimer.Stop()
                        _selectedRamRefreshTimer.Dispose()
                    End If
                    ' The field is set to Nothing so the view's own Dispose, which disposes this
                    ' controller, finds nothing to dispose again here.
                    If _view IsNot Nothing Then
                        _view.Dispose()
                        _view = Nothing
                    End If
                    If _refreshGridWorker IsNot Nothing Then
                        _refreshGridWorker.Dispose()
                        _refreshGridWorker = Nothing
                    End If
                End If
            End If

        End Using

    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Inner Class"
    ''' <summary>
    ''' Worker Thread Class to refresh the grid data
    ''' </summary>
    ''' <remarks></remarks>
    Private Class RefreshThread
        Inherits Utilities.Worker.WorkerBase(Of RefreshArguments, Boolean, RefreshArguments)

        ''' <summary>
        ''' Named logger for the refresh worker.
        ''' </summary>
        Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("RefreshThread")

        ''' <summary>
        ''' Constructor - Refresh Thread Class
        ''' </summary>
        ''' <param name="args">Refresh arguments</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal args As RefreshArguments)
            ' The arguments are handed to the worker base, which passes them to DoWork.
            MyBase.New(args)
        End Sub

        ''' <summary>
        ''' Do Async Work - Refresh the grid data set
        ''' </summary>
        ''' <param name="args">Refresh arguments</param>
        ''' <returns>The refresh arguments</returns>
        ''' <remarks></remarks>
        Protected Overrides Function DoWork(ByVal args As RefreshArguments) As RefreshArguments

            ' The repository polls IsCancelled, so StopWorkerAndWait can end a long refresh early.
            If args.view IsNot Nothing Then
                args.view.RefreshDataSet(args.ramRefresh, _
                                         args.expandedBlocks, _
                                         AddressOf IsCancelled)
            End If

            ' The arguments are returned so the worker-done handler receives them with the result.
            Return args

        End Function

        Public Function IsCancelled() As Boolean

            ' True once the worker has been asked to stop.
            Return MyBase.InterruptionRequested

        End Function

    End Class

#End Region


    ''' <summary>
    ''' Signatures match UpdateViewData and RefreshGrid so Invoke can marshal those calls to the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub UpdateViewDataDelegate(ByVal forceUpdate As Boolean)
    Private Delegate Sub RefreshGridDelegate(ByVal asynchronous As Boolean, ByVal ramRefresh As Boolean, ByVal expandedBlocks As String)


    ''' <summary>
    ''' Values double as MainTable column indexes: ApplyViewFilters writes column 3,
    ''' IO_User_Definitions. The attributes mark columns always hidden, hidden on file connections,
    ''' and read-only.
    ''' </summary>
    Friend Enum MainColumns

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        Block_Name = 0
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        Type = 1
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=False)>
        User_Definitions = 2
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        IO_User_Definitions = 3 '' Used only for Extended UDs in the masterview when they are included (used to be in separated columns)

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        RAM_Input = 4
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Flash_Input = 5
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        File_Input = 6

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=False)>
        RAM_User_Description = 7
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Flash_User_Description = 8
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=False)>
        File_User_Description = 9

        ''' <summary>
        ''' Filtered on in ApplyViewFilters, so blocks with IsAssigned false are never shown.
        ''' </summary>
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        IsAssigned = 10

        ''' <summary>
        ''' Holds the group ID matched by the block group filter.
        ''' </summary>
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        BlockGroup = 11
    End Enum
    ''' <summary>
    ''' Values double as MainIOTable column indexes, such as 5 for user definitions and 7 for the
    ''' RAM selection, and SearchGrid reads grid columns 0 to 2 in this order.
    ''' </summary>
    Friend Enum IOColumns

        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        Main_Block_Name = 0
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        PortType = 1
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        PortNumber = 2

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        Type = 3
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        Input_Output_Name = 4

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=False)>
        User_Definitions = 5

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        RAM_Value = 6
        ''' <summary>
        ''' Holds the per-port RAM refresh selection that Selected mode and ClearSelectedValues
        ''' filter on.
        ''' </summary>
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        RAM_Value_Selected = 7
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=False)>
        RAM_Input = 8
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Mod_RAM = 9
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Flash_Input = 10
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Mod_Flash = 11
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=False)>
        File_Input = 12
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=True)>
        Mod_File = 13

        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=False)>
        RAM_User_Description = 14
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=True, IsReadOnly:=True)>
        Flash_User_Description = 15
        <AppCfgColumn(AlwaysHideColumn:=False, HideWhenFileConnection:=False, IsReadOnly:=False)>
        File_User_Description = 16

        <AppCfgColumn(AlwaysHideColumn:=True, HideWhenFileConnection:=False, IsReadOnly:=False)>
        Description = 17

        ''' <summary>
        ''' The six assignment-name columns stay hidden; the displayed RAM, Flash and File input
        ''' columns show either the long or the short set, as ShowFullOutputName selects, and the
        ''' long ones are what differences are computed on.
        ''' </summary>
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        LongRamAsgnName = 18
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        LongFlashAsgnName = 19
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        LongFileAsgnName = 20
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        ShortRamAsgnName = 21
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        ShortFlashAsgnName = 22
        <AppCfgColumn(AlwaysHideColumn:=True, IsReadOnly:=True)>
        ShortFileAsgnName = 23


    End Enum
    ''' <summary>
    ''' UpdateGridDirectly acts on Full with a block list and on Selected; any other value updates
    ''' no rows.
    ''' </summary>
    Private Enum RefreshMode
        None
        Full
        Selected
        Commanded
    End Enum
    ''' <summary>
    ''' Used to re-post ProcessFindConfigDifferences to the UI thread with BeginInvoke; the
    ''' signature must match that method.
    ''' </summary>
    Public Delegate Sub ProcessFindConfigDifferencesDelegate(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal state As Object)
    ''' <summary>
    ''' Used the same way for ProcessFindNextDifference.
    ''' </summary>
    Public Delegate Sub ProcessFindNextDifferenceDelegate(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal state As Object)

End Class
