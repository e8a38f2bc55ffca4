' Implements IDevice as an abstract adapter that passes almost every property, method and event on
' to a ccTool Domain. That domain is created on first use and named after the application's device
' name. Connecting takes one of two paths, chosen from the connection parameters. A file
' connection opens a configuration file, optionally through an open dialog, and loads it behind a
' wait dialog. A device connection either loads the table of tables through a dialog or opens a
' stand-alone memory view. Most paths end by raising InitializationComplete with Cancel set on
' failure, the Abort flag carrying that outcome between the loading steps and
' CompleteInitialization.
#Region " Imports "

Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
#End Region

''' <summary>
''' Subclasses can replace LoadTableOfTables, IsLittleEndian and Dispose(Boolean). Everything else
''' is fixed here and goes through the lazily created domain.
''' </summary>
Public MustInherit Class BaseBaslerDevice
    Implements IDevice

#Region " Constructor "
    ''' <summary>
    ''' Stores the application and the tool only; the domain is not created here but on the first
    ''' read of ccToolDomain, so constructing a device does no tool work.
    ''' </summary>
    Public Sub New(ByVal app As IApplication, _
                   ByVal ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool)
        _app = app
        _ccTool = ccTool
        ' Owner becomes the parent window for the open dialog, the wait dialog, the table-loading
        ' dialog and the connection error box shown later.
        Owner = _app.MainShell
    End Sub
#End Region

#Region " Private Variables "
    Private _app As IApplication
    Private _ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in the event handler region attach to whatever
    ''' domain is assigned here, and detach again when Destroy assigns Nothing.
    ''' </summary>
    Private WithEvents _ccToolDomain As ccTool.App.Domain
    ''' <summary>
    ''' Filled either from outside through SetConnection or by CreateConnection during Connect;
    ''' released and cleared in Destroy.
    ''' </summary>
    Private _connection As IConnection

    ''' <summary>
    ''' Shared logger for the connect, file-open and initialization steps below.
    ''' </summary>
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.BaseBaslerDevice")
#End Region

#Region " Events "
    ''' <summary>
    ''' Each event here mirrors a domain event of the same name and is raised only by the forwarding
    ''' handlers further down, except InitializationComplete, which this class raises itself when
    ''' connecting ends.
    ''' </summary>
    Public Event AfterOpenConfigFile As IDevice.AfterOpenConfigFileEventHandler Implements IDevice.AfterOpenConfigFile
    Public Event AfterSaveConfigFile As IDevice.AfterSaveConfigFileEventHandler Implements IDevice.AfterSaveConfigFile
    Public Event BeforeOpenConfigFile As IDevice.BeforeOpenConfigFileEventHandler Implements IDevice.BeforeOpenConfigFile
    Public Event BeforeSaveConfigFile As IDevice.BeforeSaveConfigFileEventHandler Implements IDevice.BeforeSaveConfigFile
    Public Event OnAddEventToLog As IDevice.OnAddEventToLogEventHandler Implements IDevice.OnAddEventToLog
    Public Event OnAssignmentChanged As IDevice.OnAssignmentChangedEventHandler Implements IDevice.OnAssignmentChanged
    Public Event OnBlockAssignmentChanged As IDevice.OnBlockAssignmentChangedEventHandler Implements IDevice.OnBlockAssignmentChanged
    Public Event OnClosePlugin As IDevice.OnClosePluginEventHandler Implements IDevice.OnClosePlugin
    Public Event OnConfigFileChanged As IDevice.OnConfigFileChangedEventHandler Implements IDevice.OnConfigFileChanged
    Public Event OnDisplayMessage As IDevice.OnDisplayMessageEventHandler Implements IDevice.OnDisplayMessage
    Public Event OnInvokeConfigureBlocksDialog As IDevice.OnInvokeConfigureBlocksDialogEventHandler Implements IDevice.OnInvokeConfigureBlocksDialog
    Public Event OnNewAlarms As IDevice.OnNewAlarmsEventHandler Implements IDevice.OnNewAlarms
    Public Event OnNewEvents As IDevice.OnNewEventsEventHandler Implements IDevice.OnNewEvents
    Public Event OnRefreshDisplay As IDevice.OnRefreshDisplayEventHandler Implements IDevice.OnRefreshDisplay
    Public Event OnSecurityLevelChanged As IDevice.OnSecurityLevelChangedEventHandler Implements IDevice.OnSecurityLevelChanged
    Public Event OnStateChange As IDevice.OnStateChangeEventHandler Implements IDevice.OnStateChange
    Public Event OnOpenFileDialog As IDevice.OnOpenFileDialogEventHandler Implements IDevice.OnOpenFileDialog
    Public Event OnSaveFileDialog As IDevice.OnSaveFileDialogEventHandler Implements IDevice.OnSaveFileDialog
    Public Event OnShowMessageBox As IDevice.OnShowMessageBoxEventHandler Implements IDevice.OnShowMessageBox
    Public Event InitializationComplete As IDevice.InitializationCompleteEventHandler Implements IDevice.InitializationComplete
#End Region

#Region " Protected Properties "
    ''' <summary>
    ''' Set to True by LoadTableOfTables on Abort or Cancel and by OpenConfigurationFile when the
    ''' file fails to open; CompleteInitialization reads it to dispose the connection and to fill
    ''' Cancel.
    ''' </summary>
    Protected Property Abort As Boolean
    Protected ReadOnly Property App As IApplication
        Get
            Return _app
        End Get
    End Property
    Protected ReadOnly Property ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool
        Get
            Return _ccTool
        End Get
    End Property
    Protected ReadOnly Property ccToolDomain As ccTool.App.Domain
        Get
            ' First access creates the domain and copies the device name into it. Because the
            ' field is WithEvents, every forwarding handler becomes live at this moment. After
            ' Destroy clears the field, the next access would build a fresh domain.
            If _ccToolDomain Is Nothing Then
                Me._ccToolDomain = _ccTool.createDomain
                Me._ccToolDomain.DeviceName = App.ProgramData.DeviceName
            End If
            Return _ccToolDomain
        End Get
    End Property
    ''' <summary>
    ''' In this class only LoadTableOfTables sets this, on an OK result, so a file connection leaves
    ''' it False unless a subclass sets it.
    ''' </summary>
    Protected Property IsConnected As Boolean
    ''' <summary>
    ''' Parent form for dialogs and message boxes, taken from the application's main shell in the
    ''' constructor.
    ''' </summary>
    Protected Property Owner As Form
#End Region

#Region " IDevice Members "

    Function PurchaseBlock(ByVal blockNumber As Integer) As Boolean Implements IDevice.PurchaseBlock
        ' Like nearly every member below, this touches ccToolDomain and so creates the domain if
        ' it does not exist yet.
        Return ccToolDomain.PurchaseBlock(blockNumber)
    End Function
#End Region

#Region "IDevice Properties"
    ReadOnly Property Alarms As Basler.BESTCOMSPro.ccTool.App.Alarms Implements IDevice.Alarms
        Get
            Return ccToolDomain.Alarms
        End Get
    End Property

    ReadOnly Property AlarmsDbReady As Boolean Implements IDevice.AlarmsDbReady
        Get
            Return ccToolDomain.AlarmsDbReady
        End Get
    End Property

    ReadOnly Property Attentions As Attentions Implements IDevice.Attentions
        Get
            Return ccToolDomain.Attentions
        End Get
    End Property

    ReadOnly Property AutoTuneBlock() As AutoTuneBlock Implements IDevice.AutoTuneBlock
        Get
            Return ccToolDomain.AutoTuneBlock
        End Get
    End Property

    ReadOnly Property BlockList() As BlockList Implements IDevice.BlockList
        Get
            Return ccToolDomain.BlockList
        End Get
    End Property

    ReadOnly Property BlockList(ByVal configuration As ConfigType) As BlockList Implements IDevice.BlockList
        Get
            ' The parameterised property is reached through the domain's get_BlockList accessor,
            ' selecting the block list of the given configuration rather than the default one.
            Return ccToolDomain.get_BlockList(configuration)
        End Get
    End Property

    ReadOnly Property CommentBlockList(ByVal configuration As ConfigType) As CommentList Implements IDevice.CommentBlockList
        Get
            Return ccToolDomain.CommentBlockList(configuration)
        End Get
    End Property

    ReadOnly Property ConfigFileOnly As Boolean Implements IDevice.ConfigFileOnly
        Get
            Return ccToolDomain.ConfigFileOnly
        End Get
    End Property

    ReadOnly Property ConfigurationList As ConfigList Implements IDevice.ConfigurationList
        Get
            Return ccToolDomain.ConfigurationList
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until SetConnection or Connect has supplied a connection; Connect,
    ''' OnInitializationComplete and the file-open steps read ConnectionParms through it without a
    ''' check.
    ''' </summary>
    ReadOnly Property Connection As IConnection Implements IDevice.Connection
        Get
            Return _connection
        End Get
    End Property
    ''' <summary>
    ''' Must be set before Connect when no connection was supplied, because CreateConnection builds
    ''' the Modbus connection from it.
    ''' </summary>
    Property ConnectionParms() As IConnectionParms Implements IDevice.ConnectionParms

    ''' <summary>
    ''' Builds the window title from the product info. With ControllerType "A", ExciterName "B", a
    ''' bridged connection on bridge 2, address 5 and level 3, the default format yields "A (B)
    ''' (Bridge: 2  Address: 5  Level: 3)".
    ''' </summary>
    ReadOnly Property ControllerTitle As String Implements IDevice.ControllerTitle
        Get
            Dim devName As String = ProductInfo.ControllerType
            ' An empty or null exciter name leaves the controller type alone, without the
            ' bracketed suffix.
            If Not String.IsNullOrEmpty(ProductInfo.ExciterName) Then
                devName &= String.Format(" ({0})", ProductInfo.ExciterName)
            End If
            Dim title As String = String.Empty
            ' With no connection parameters the title stays String.Empty.
            If ConnectionParms IsNot Nothing Then
                With ConnectionParms
                    ' A file connection shows only the security level, since there is no address;
                    ' the bridge check comes second, so a file connection never shows bridge
                    ' details.
                    If .ConnectionMethod = ConnectionMethod.File Then
                        'File connection
                        title = String.Format(MLString.ml_string(862, "{0} (Level: {1})"), devName, SecurityLevel)
                    ElseIf .IsBridgeConnect Then
                        'Using a Bridge
                        title = String.Format(MLString.ml_string(863, "{0} (Bridge: {1}  Address: {2}  Level: {3})"), devName, .BridgeNumber, .ModBusAddress, SecurityLevel)
                    Else
                        'No bridge
                        title = String.Format(MLString.ml_string(864, "{0} (Address: {1}  Level: {2})"), devName, .ModBusAddress, SecurityLevel)
                    End If
                End With
            End If

            Return title

        End Get
    End Property

    ReadOnly Property DataLoggerBlocks() As DataLoggers Implements IDevice.DataLoggerBlocks
        Get
            Return ccToolDomain.DataLoggerBlocks
        End Get
    End Property

    ReadOnly Property DataLoggerBlocks(ByVal config As ConfigType) As DataLoggers Implements IDevice.DataLoggerBlocks
        Get
            Return ccToolDomain.get_DataLoggerBlocks(config)
        End Get
    End Property

    ReadOnly Property DesIV As String Implements IDevice.DesIV
        Get
            Return ccToolDomain.DesIV
        End Get
    End Property

    ReadOnly Property DesKey As String Implements IDevice.DesKey
        Get
            Return ccToolDomain.DesKey
        End Get
    End Property

    ReadOnly Property DeviceConfigFileName As String Implements IDevice.DeviceConfigFileName
        Get
            ' The RAM configuration name is reported only once IsConnected is set; otherwise
            ' callers get an empty string rather than a stale name.
            If IsConnected Then
                Return ccToolDomain.RamConfigName
            End If
            Return String.Empty
        End Get
    End Property

    ReadOnly Property DeviceLanguages() As IEnumerable(Of String) Implements IDevice.DeviceLanguages
        Get
            Return ccToolDomain.SupportedLanguages
        End Get
    End Property

    ReadOnly Property DeviceState As ControllerState Implements IDevice.DeviceState
        Get
            Return ccToolDomain.CurrentControllerState
        End Get
    End Property

    ReadOnly Property DeviceType As DeviceTypes Implements IDevice.DeviceType
        Get
            Return ccToolDomain.DeviceType
        End Get
    End Property

    ReadOnly Property FileConfigName As String Implements IDevice.FileConfigName
        Get
            Return ccToolDomain.FileConfigName
        End Get
    End Property

    ReadOnly Property FileConfigNamenPath As String Implements IDevice.FileConfigNamenPath
        Get
            Return ccToolDomain.FileConfigNamenPath
        End Get
    End Property

    ReadOnly Property FlashConfigName As String Implements IDevice.FlashConfigName
        Get
            Return ccToolDomain.FlashConfigName
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the initials used to tag edited blocks
    ''' </summary>
    ''' <value>String used as initials</value>
    Property Initials() As String Implements IDevice.Initials
        Get
            Return ccToolDomain.Initials
        End Get
        Set(value As String)
            ccToolDomain.Initials = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to big-endian; a subclass for a device with little-endian byte order overrides
    ''' this.
    ''' </summary>
    Overridable ReadOnly Property IsLittleEndian() As Boolean Implements IDevice.IsLittleEndian
        Get
            Return False
        End Get

    End Property

    ReadOnly Property JobScheduler() As Scheduler Implements IDevice.JobScheduler
        Get
            Return ccToolDomain.JobScheduler
        End Get
    End Property

    ReadOnly Property ProductInfo As ProductInfo Implements IDevice.ProductInfo
        Get
            Return ccToolDomain.ProductInfo
        End Get
    End Property

    Property RAMConfigName() As String Implements IDevice.RAMConfigName
        Get
            Return ccToolDomain.RamConfigName
        End Get
        Set(ByVal value As String)
            ccToolDomain.RamConfigName = value
        End Set
    End Property

    ReadOnly Property RamRefreshTask As IJob Implements IDevice.RamRefreshTask
        Get
            Return ccToolDomain.RamRefreshTask
        End Get
    End Property

    ReadOnly Property ReadSelectedPortsTask() As ccTool.Jobs.ReadMeteringPorts Implements IDevice.ReadSelectedPortsTask
        Get
            Return ccToolDomain.ReadSelectedPortsTask
        End Get
    End Property

    ReadOnly Property RealTimeTask() As ccTool.Jobs.ReadMeteringPorts Implements IDevice.RealTimeTask
        Get
            Return ccToolDomain.ReadSelectedPortsTask
        End Get
    End Property

    ReadOnly Property RTMBlock As RTMBlock Implements IDevice.RTMBlock
        Get
            Return ccToolDomain.RTMBlock
        End Get
    End Property

    ReadOnly Property SecurityLevel As Integer Implements IDevice.SecurityLevel
        Get
            ' Queried from the domain on every read rather than cached, so it follows any level
            ' change raised through OnSecurityLevelChanged.
            Return ccToolDomain.GetSecurityLevel()
        End Get
    End Property

    ReadOnly Property TableOfTables As TableList Implements IDevice.TableOfTables
        Get
            Return ccToolDomain.TablesList
        End Get
    End Property

    ReadOnly Property UserDefinitions() As UserDefinitionsList Implements IDevice.UserDefinitions
        Get
            Return ccToolDomain.UserDefinitions
        End Get
    End Property
#End Region

#Region " IDevice Methods "

    Sub AssociateFile(ByVal fileName As String) Implements IDevice.AssociateFile
        ' Hands the file name to the domain, which does the association.
        ccToolDomain.AssociateFile(fileName)
    End Sub

    ''' <summary>
    ''' Entry point for connecting. It ensures a connection exists and gives it to the domain. It
    ''' then branches on the connection method and ends, in most branches, by raising
    ''' InitializationComplete.
    ''' </summary>
    Sub Connect() Implements IDevice.Connect
        ' A connection supplied earlier through SetConnection is reused; only a missing one is
        ' built from ConnectionParms.
        If Connection Is Nothing Then
            CreateConnection()
        End If

        ' The domain must hold the connection before OpenDocument or LoadTableOfTables run, since
        ' both make the domain read through it.
        ccToolDomain.Connection = Connection

        ' File connections take the document path, which raises InitializationComplete itself
        ' through OnInitializationComplete(True) or CompleteInitialization.
        If Connection.ConnectionParms.ConnectionMethod = ConnectionMethod.File Then
            OpenDocument()
        Else
            'Connection using Modem or Comm Port
            If Connection.ConnectionParms.Valid AndAlso Connection.Valid Then
                ' View-memory-only mode skips the table load (Connect runs within the
                ' domain's Initialize already) and opens the memory view.
                If Connection.ConnectionParms.ViewMemoryOnly Then
                    ' This branch raises no InitializationComplete and does not set IsConnected;
                    ' the shell command takes over from here.
                    App.ProcessShellCommand(ShellCommands.Command.OpenStandAloneMemoryView, Nothing)
                Else
                    ' The dialog result decides success. A True return leaves Abort False and
                    ' IsConnected True, so CompleteInitialization raises the event with Cancel
                    ' False.
                    If LoadTableOfTables() Then
                        ' Reads the product info from the application object, not from this
                        ' device's ProductInfo property.
                        log.InfoFormat("Connected to device {0}, Firmware Version {1}, SN {2}", _app.ProductInfo.ControllerType, _app.ProductInfo.FormattedComVersion(), _app.ProductInfo.SerialNumber)
                        CompleteInitialization()
                    Else
                        ' On a failed or cancelled table load, the plugin is closed before
                        ' subscribers are told the initialization was cancelled.
                        App.ClosePlugin()
                        RaiseEvent InitializationComplete(Me, New System.ComponentModel.CancelEventArgs With {.Cancel = True})
                    End If
                End If
            Else
                ' Either the parameters or the connection itself are invalid, so no table load is
                ' attempted; the user sees the checklist message, then the cancel is raised.
                ShowConnectionErrorMessage()
                RaiseEvent InitializationComplete(Me, New System.ComponentModel.CancelEventArgs With {.Cancel = True})
            End If
        End If
    End Sub

    Function CheckClose() As Boolean Implements IDevice.CheckClose
        Return ccToolDomain.CheckClose()
    End Function

    Sub CompactRamUserArea() Implements IDevice.CompactRamUserArea
        ccToolDomain.CompactRamUserArea()
    End Sub

    Function CopyFlashToRam() As Boolean Implements IDevice.CopyFlashToRam
        Return ccToolDomain.CopyFlashToRam()
    End Function

    Function CopyFileToRam() As Boolean Implements IDevice.CopyFileToRam
        Return ccToolDomain.CopyFileToRam()
    End Function

    Function CopyFlashToFile() As Boolean Implements IDevice.CopyFlashToFile
        Return ccToolDomain.CopyFlashToFile()
    End Function

    Sub CopyMemoryToFile() Implements IDevice.CopyMemoryToFile
        ccToolDomain.CopyMemoryToFile()
    End Sub

    Function CopyRamToFile() As Boolean Implements IDevice.CopyRamToFile
        Return ccToolDomain.CopyRamToFile()
    End Function

    Function CopyRamToFlash() As Boolean Implements IDevice.CopyRamToFlash
        Return ccToolDomain.CopyRamToFlash
    End Function


    Sub ExportMemory() Implements IDevice.ExportMemory
        ccToolDomain.ExportMemory()
    End Sub

    Sub ExportUserDefinitions() Implements IDevice.ExportUserDefinitions
        ccToolDomain.ExportUserDefinitions()
    End Sub

    Function GetConfigurationDifferences(ByVal filter As ccTool.ConfigDiffReportFilters) As String Implements IDevice.GetConfigurationDifferences
        Return ccToolDomain.GetConfigurationDifferences(filter)
    End Function

    Function GetACTViewUtils() As ACTViewUtils Implements IDevice.GetACTViewUtils
        Return ccToolDomain.GetACTViewUtils
    End Function

    Function GetCrossReferenceReport() As CrossReferenceReport Implements IDevice.GetCrossReferenceReport
        Return ccToolDomain.GetCrossReferenceReport()
    End Function

    Function GetDetailReport() As String Implements IDevice.GetDetailReport
        Return ccToolDomain.GetDetailReport()
    End Function

    Function GetDiagramView(ByVal type As ConfigType, ByVal hwnd As IntPtr) As IDiagramViewWrapper Implements IDevice.GetDiagramView
        Return ccToolDomain.GetDiagramView(type, hwnd)
    End Function

    Function GetExecutionViewUtils() As ExeViewUtils Implements IDevice.GetExecutionViewUtils
        Return ccToolDomain.GetExecutionViewUtils
    End Function

    Function GetMainlineViewUtils() As IMainlineViewUtils Implements IDevice.GetMainlineViewUtils
        Return ccToolDomain.GetMainlineViewUtils()
    End Function

    Function GetMemoryViewController() As MemoryViewController Implements IDevice.GetMemoryViewController
        Return ccToolDomain.GetMemoryViewController()
    End Function

    Function GetMonitorUtils(ByVal monitorName As String) As MonitorViewUtils Implements IDevice.GetMonitorUtils
        Return ccToolDomain.GetMonitorUtils(monitorName)
    End Function

    Function GetNavigationView(ByVal type As ConfigType, ByVal hwnd As IntPtr) As IDiagramViewWrapper Implements IDevice.GetNavigationView
        Return ccToolDomain.GetNavigationView(type, hwnd)
    End Function

    Function GetTableStates() As String Implements IDevice.GetTableStates
        Return ccToolDomain.GetTableStates()
    End Function

    Function GetUserAreaInfo(ByVal type As ConfigType, Optional ByVal refresh As Boolean = False) As UserAreaInfo Implements IDevice.GetUserAreaInfo
        Return ccToolDomain.GetUserAreaInfo(type, refresh)
    End Function

    Sub ImportInputAssignments() Implements IDevice.ImportInputAssignments
        ccToolDomain.ImportInputAssignments()
    End Sub

    Sub ImportMemoryFromFile() Implements IDevice.ImportMemoryFromFile
        ccToolDomain.ImportMemoryFromFile()
    End Sub

    Function ImportMonitor(ByVal fileName As String) As Monitor Implements IDevice.ImportMonitor
        Return ccToolDomain.ImportMonitor(fileName)
    End Function

    Sub ImportNewInputAssignments() Implements IDevice.ImportNewInputAssignments
        ccToolDomain.ImportNewInputAssignments()
    End Sub

    Sub ImportUserDefinitions() Implements IDevice.ImportUserDefinitions
        ccToolDomain.ImportUserDefinitions()
    End Sub

    Sub OnInitializationComplete() Implements IDevice.OnInitializationComplete
        ' File connections are finished by the file-open path, so the domain's own completion step
        ' runs only for device connections.
        If Connection.ConnectionParms.ConnectionMethod = ConnectionMethod.File Then Return
        ccToolDomain.CompleteInitialization()
    End Sub

    Function PurchaseBlocks(ByVal blockList As IEnumerable(Of String)) As Boolean Implements IDevice.PurchaseBlocks
        ' The sequence is copied into a list before being passed on; a Nothing argument makes
        ' ToList throw ArgumentNullException.
        Return ccToolDomain.PurchaseBlocks(blockList.ToList)
    End Function

    Sub RefreshPlugin() Implements IDevice.RefreshPlugin
        ccToolDomain.Reload()
    End Sub

    Sub RemoveBlock(ByVal blockName As String) Implements IDevice.RemoveBlock
        ccToolDomain.RemoveBlock(blockName)
    End Sub

    Sub ResetRamRefreshTask() Implements IDevice.ResetRamRefreshTask
        ' Resets the domain's existing RAM refresh job in place rather than replacing it.
        ccToolDomain.RamRefreshTask.Reset()
    End Sub

    Sub SaveControllerState() Implements IDevice.SaveControllerState
        ccToolDomain.SaveControllerState()
    End Sub

    Sub SaveFile() Implements IDevice.SaveFile
        ccToolDomain.SaveConfigFile()
    End Sub

    Sub SaveFileAs() Implements IDevice.SaveFileAs
        ccToolDomain.SaveConfigFileAs()
    End Sub

    Sub SaveInputAssignments() Implements IDevice.SaveInputAssignments
        ccToolDomain.SaveInputAssignments()
    End Sub

    Sub SetAlarmsDbReadyFlag(ByVal value As Boolean) Implements IDevice.SetAlarmsDbReadyFlag
        ccToolDomain.AlarmsDbReady = value
    End Sub

    ''' <summary>
    ''' Only stores the reference; the domain receives it at the next Connect, and Connect then
    ''' skips CreateConnection.
    ''' </summary>
    Sub SetConnection(ByVal connection As IConnection) Implements IDevice.SetConnection
        _connection = connection
    End Sub

    Sub SetControllerState() Implements IDevice.SetControllerState
        ccToolDomain.SetControllerState()
    End Sub

    Function SetControllerState(ByVal state As ccTool.DeviceState) As ccTool.DeviceState Implements IDevice.SetControllerState
        Return ccToolDomain.SetControllerState(state)
    End Function

    Sub SetInitials(ByVal initials As String) Implements IDevice.SetInitials
        ccToolDomain.SetInitials(initials)
    End Sub

    Sub SetModifiedState(ByVal config As ConfigType) Implements IDevice.SetModifiedState
        ' Always marks the given configuration as modified; there is no path here to clear the
        ' flag.
        ccToolDomain.SetModifiedState(config, True)
    End Sub

    Sub SetSecurityLevel() Implements IDevice.SetSecurityLevel
        ccToolDomain.SetSecurityLevel()
    End Sub

    Function Validate(ByVal errorsOnly As Boolean, ByVal readTables As Boolean, Optional version As Integer = 1) As String Implements IDevice.Validate
        Return ccToolDomain.Validate(errorsOnly, readTables, version)
    End Function

    Function VerifyResolve(Optional ByVal showErrors As Boolean = True) As String Implements IDevice.VerifyResolve
        Return ccToolDomain.VerifyResolve(showErrors)
    End Function

#End Region

#Region "Events Handlers"
    ''' <summary>
    ''' Each handler in this region re-raises the domain event with the same sender and arguments.
    ''' Subscribers therefore see the domain as sender, and cancel flags they set on
    ''' CancelConfigFileEventArgs reach the domain's own args object.
    ''' </summary>
    Private Sub _ccToolDomain_AfterOpenConfigFile(ByVal sender As Object, ByVal e As ccTool.Events.ConfigFileEventArgs) Handles _ccToolDomain.AfterOpenConfigFile
        RaiseEvent AfterOpenConfigFile(sender, e)
    End Sub
    Private Sub _ccToolDomain_AfterSaveConfigFile(ByVal sender As Object, ByVal e As ccTool.Events.ConfigFileEventArgs) Handles _ccToolDomain.AfterSaveConfigFile
        RaiseEvent AfterSaveConfigFile(sender, e)
    End Sub
    Private Sub _ccToolDomain_BeforeOpenConfigFile(ByVal sender As Object, ByVal e As ccTool.Events.CancelConfigFileEventArgs) Handles _ccToolDomain.BeforeOpenConfigFile
        RaiseEvent BeforeOpenConfigFile(sender, e)
    End Sub
    Private Sub _ccToolDomain_BeforeSaveConfigFile(ByVal sender As Object, ByVal e As ccTool.Events.CancelConfigFileEventArgs) Handles _ccToolDomain.BeforeSaveConfigFile
        RaiseEvent BeforeSaveConfigFile(sender, e)
    End Sub
    Private Sub _ccToolDomain_OnAddEventToLog(ByVal message As String) Handles _ccToolDomain.OnAddEventToLog
        RaiseEvent OnAddEventToLog(message)
    End Sub
    Private Sub _ccToolDomain_OnAssignmentChanged() Handles _ccToolDomain.OnAssignmentChanged
        RaiseEvent OnAssignmentChanged()
    End Sub
    Private Sub _ccToolDomain_OnBlockAssignmentChanged(ByVal blockName As String) Handles _ccToolDomain.OnBlockAssignmentChanged
        RaiseEvent OnBlockAssignmentChanged(blockName)
    End Sub
    Private Sub _ccToolDomain_OnClosePlugin() Handles _ccToolDomain.OnClosePlugin
        RaiseEvent OnClosePlugin()
    End Sub
    Private Sub _ccToolDomain_OnConfigFileChanged(ByVal configFileName As String) Handles _ccToolDomain.OnConfigFileChanged
        RaiseEvent OnConfigFileChanged(configFileName)
    End Sub
    Private Sub _ccToolDomain_OnDisplayMessage(ByVal message As String) Handles _ccToolDomain.OnDisplayMessage
        RaiseEvent OnDisplayMessage(message)
    End Sub
    Private Sub _ccToolDomain_OnInvokeConfigureBlocksDialog() Handles _ccToolDomain.OnInvokeConfigureBlocksDialog
        RaiseEvent OnInvokeConfigureBlocksDialog()
    End Sub
    Private Sub _ccToolDomain_OnNewAlarms() Handles _ccToolDomain.OnNewAlarms
        RaiseEvent OnNewAlarms()
    End Sub
    Private Sub _ccToolDomain_OnNewEvents(ByVal attnCount As Integer) Handles _ccToolDomain.OnNewEvents
        RaiseEvent OnNewEvents(attnCount)
    End Sub
    Private Sub _ccToolDomain_OnOpenFileDialog(ByVal args As ccTool.Events.FileDialogArgs) Handles _ccToolDomain.OnOpenFileDialog
        RaiseEvent OnOpenFileDialog(args)
    End Sub
    Private Sub _ccToolDomain_OnRefreshDisplay() Handles _ccToolDomain.OnRefreshDisplay
        RaiseEvent OnRefreshDisplay()
    End Sub
    Private Sub _ccToolDomain_OnSaveFileDialog(ByVal args As ccTool.Events.FileDialogArgs) Handles _ccToolDomain.OnSaveFileDialog
        RaiseEvent OnSaveFileDialog(args)
    End Sub
    Private Sub _ccToolDomain_OnSecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles _ccToolDomain.OnSecurityLevelChanged
        RaiseEvent OnSecurityLevelChanged(newSecurityLevel)
    End Sub
    Private Sub _ccToolDomain_OnShowMessageBox(ByVal args As ccTool.Events.MessageBoxEventArgs) Handles _ccToolDomain.OnShowMessageBox
        RaiseEvent OnShowMessageBox(args)
    End Sub
    Private Sub _ccToolDomain_OnStateChange(ByVal newState As ControllerState) Handles _ccToolDomain.OnStateChange
        RaiseEvent OnStateChange(newState)
    End Sub


#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Raises the InitializationComplete event.
    ''' </summary>
    Protected Sub OnInitializationComplete(ByVal abort As Boolean)
        ' Used by OpenDocument with True when no file was chosen, so subscribers learn that
        ' initialization ended without opening anything.
        RaiseEvent InitializationComplete(Me, New System.ComponentModel.CancelEventArgs With {.Cancel = abort})

    End Sub
    Protected Sub ShowConnectionErrorMessage()
        ' The format fills {0} with a newline and {1} with "  -- ", so each item lands on its own
        ' line. For example, the first two items read "...check the following:", then "  --
        ' physical connections", then "  -- COM port number".
        Dim msg As String = String.Format(MLString.ml_string(865, "Unable to establish communication. Please check the following:" & _
                                                                  "{0}{1}physical connections{0}{1}COM port number{0}{1}" & _
                                                                  "baud rate{0}{1}controller address for multi-point connection" & _
                                                                  "{0}{1}default controller address for point-point connection" & _
                                                                  "{0}{1}proper security authorization."), _
              ControlChars.NewLine, "  -- ")

        ' Shown modally over Owner with a single OK button and the localized "Connection Error"
        ' caption.
        CustomMessageBoxController.ShowMessage(Owner, msg, "", MLString.ml_string(918, "Connection Error"), MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
    End Sub
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Shared final step of the file and table-load paths. On failure it disposes the connection,
    ''' but the field keeps its reference, so Destroy later calls Dispose on it again.
    ''' </summary>
    Private Sub CompleteInitialization()
        log.Verbose("CompleteInitialization")

        If Abort Then
            log.Error("Connection Failed.  Dispose the connection.")
            Connection.Dispose()
        End If

        ' Cancel mirrors Abort, so a successful load reports False and any abandoned or failed
        ' load reports True.
        RaiseEvent InitializationComplete(Me, New System.ComponentModel.CancelEventArgs With {.Cancel = Abort})
        ' Popup messages are redirected back to the main view, undoing the owner set earlier to
        ' the table-loading dialog or the wait dialog.
        App.PopupMessageOwner = _app.MainView
    End Sub

    Private Sub CreateConnection()
        ' A new Modbus connection built from the current ConnectionParms; called only when no
        ' connection exists.
        _connection = New ModbusConnection(ConnectionParms)
    End Sub

    ''' <summary>
    ''' Releases the connection first, then closes the domain before disposing it. Clearing both
    ''' fields keeps a repeated call from touching disposed objects.
    ''' </summary>
    Private Sub Destroy()
        If _connection IsNot Nothing Then
            _connection.Dispose()
            _connection = Nothing
        End If


        If _ccToolDomain IsNot Nothing Then
            Dim args As New System.ComponentModel.CancelEventArgs
            ' A fresh CancelEventArgs is passed and not inspected afterwards, so Dispose follows
            ' Close whatever the domain sets in it.
            _ccToolDomain.Close(args)
            _ccToolDomain.Dispose()
            _ccToolDomain = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Starts the BESTCOMSPlus file connection process
    ''' </summary>
    Private Sub OpenDocument()
        ' A FileName already present in the parms skips the dialog and the MRU update. With no
        ' name, only ShowConfigurationFileDialog is accepted; any other command throws
        ' NotImplementedException. With a name, the dialog's command, the shell's Open and the
        ' offline file command open the file.
        Dim filter As String = String.Empty
        Dim dialogTitle As String = String.Empty
        Dim defaultFolder As String = String.Empty
        ' A file name already set in the parameters, for example by a recent-file open, bypasses
        ' the dialog branch entirely.
        Dim fileName As String = Connection.ConnectionParms.FileName
        Dim dialogNeeded As Boolean = False

        If String.IsNullOrEmpty(fileName) Then
            Select Case Connection.ConnectionParms.ConnectionCommand
                Case ConnectionCommand.ShowConfigurationFileDialog
                    filter = MLString.ml_string(872, "BESTCOMSPro Configuration File (*.bpf)|*.bpf")
                    filter &= "|"
                    filter &= MLString.ml_string(873, "Controller Configuration File (*.ccf)|*.ccf")
                    dialogTitle = MLString.ml_string(868, "Open Configuration File")
                    ' The starting folder falls back in order: the tool's last admin path, then
                    ' the shared configs folder if it exists on disk, then My Documents below.
                    defaultFolder = ccTool.LastAdminPath
                    If String.IsNullOrEmpty(defaultFolder) AndAlso IO.Directory.Exists(AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigsSharedPath)) Then
                        defaultFolder = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigsSharedPath)
                    End If
                    ' Recorded so that, further on, only a file picked in this dialog is added to
                    ' the device MRU list.
                    dialogNeeded = True
                Case Else
                    Throw New NotImplementedException(String.Format(MLString.ml_string(869, "File command {0} is not recognized."), Connection.ConnectionParms.ConnectionCommand.ToString))
            End Select

            'If no folder is set use default My Documents folder
            If String.IsNullOrEmpty(defaultFolder) Then defaultFolder = My.Computer.FileSystem.SpecialDirectories.MyDocuments

            If dialogNeeded Then
                'Display the OPEN File dialog 
                Using openDialog As New OpenFileDialog
                    With openDialog
                        .Filter = filter
                        ' Index 1 selects the first filter pair, so .bpf files are shown first.
                        .FilterIndex = 1
                        .Title = dialogTitle
                        .InitialDirectory = defaultFolder
                        If .ShowDialog = DialogResult.OK Then
                            fileName = .FileName
                        End If
                    End With
                End Using
            End If
        End If


        ' An empty name here means the dialog was cancelled. Initialization is reported as aborted
        ' without touching Abort or the connection.
        If String.IsNullOrEmpty(fileName) Then
            'No file so do not open.
            OnInitializationComplete(True)
        Else  'Continue with the initialization
            If dialogNeeded Then
                'ADD file to the list of known devices if this device came from the shell open dialogue
                App.UpdateDeviceMRU(fileName, MRU_KeyType.Device)
            End If
            ' Written back into the parameters because OpenConfigurationFile and OpenTheFile read
            ' the file name from there, not from this local.
            Connection.ConnectionParms.FileName = fileName
            'Open the file
            Select Case Connection.ConnectionParms.ConnectionCommand
                Case ConnectionCommand.ShowConfigurationFileDialog, ConnectionCommand.Open, ConnectionCommand.OpenOfflineFile
                    log.InfoFormat("OpenConfigurationFile - {0}", Connection.ConnectionParms.FileName)
                    OpenConfigurationFile()
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Shows the table-loading dialog against the domain and maps its result onto Abort,
    ''' Connection.Valid and IsConnected. It returns True only for OK.
    ''' </summary>
    Protected Overridable Function LoadTableOfTables() As Boolean
        Dim success As Boolean = False
        Using dlg As New LoadTableOfTablesDialog
            ' Popup messages go to this dialog while it is open; CompleteInitialization sets them
            ' back to the main view.
            App.PopupMessageOwner = dlg
            Select Case dlg.ShowDialog(App, ccToolDomain, Owner)
                Case DialogResult.Abort
                    Abort = True
                    Connection.Valid = False
                    ' The checklist message is suppressed for file connections and when the loader
                    ' reports NotConfigured. Because And is not short-circuiting, dlg.State is
                    ' read in every Abort case.
                    If Not Connection.ConnectionParms.ConnectionMethod = ConnectionMethod.File And _
                       Not dlg.State = Basler.BESTCOMSPro.ccTool.LoaderState.NotConfigured Then
                        ShowConnectionErrorMessage()
                    End If
                ' A user cancel invalidates the connection like Abort, but without any message.
                Case DialogResult.Cancel
                    Abort = True
                    Connection.Valid = False
                ' Any result other than Abort, Cancel or OK leaves Abort and IsConnected unchanged
                ' and returns False.
                Case DialogResult.OK
                    Abort = False
                    IsConnected = True
                    success = True
            End Select
        End Using
        Return success
    End Function

    ''' <summary>
    ''' Reference holder passed through the wait dialog so the callback can report the open result
    ''' back to OpenConfigurationFile.
    ''' </summary>
    Private Class OpenConfigArgs
        Public result As Boolean
    End Class

    Private Sub OpenConfigurationFile()
        ' Starts False, so the load counts as failed unless OpenTheFile sets it.
        Dim args As New OpenConfigArgs With {.result = False}

        Dim shortName As String = IO.Path.GetFileName(Connection.ConnectionParms.FileName)
        Using Wait As New Utilities.WaitView(Owner)
            ' The wait dialog is given OpenTheFile and args as its work callback and state; the
            ' file load runs through it while the dialog is shown.
            Wait.Initialize(MLString.ml_string(870, "Loading..."), String.Format(MLString.ml_string(871, "Loading {0}..."), shortName), "*EMPTY*", False, 100, 1, True, AddressOf OpenTheFile, args)
            Wait.UseWaitCursor = True
            ' Messages raised during the load are parented to the wait dialog instead of the
            ' shell.
            _app.PopupMessageOwner = Wait

            Wait.ShowDialog(Owner)
        End Using

        ' A failed open invalidates the connection and sets Abort through the property's backing
        ' field, so CompleteInitialization disposes the connection and raises Cancel True.
        If Not args.result Then
            Connection.Valid = False
            _Abort = True
        End If
        CompleteInitialization()
    End Sub

    Private Sub OpenTheFile(ByVal closeFormDelegate As Utilities.WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal args As Object)
        ' Stores the domain's open result in the shared args object before anything else, so the
        ' result is in place when ShowDialog returns.
        TryCast(args, OpenConfigArgs).result = ccToolDomain.OpenConfigFile(Connection.ConnectionParms.FileName)
        ' Closing the wait dialog is what lets ShowDialog in OpenConfigurationFile return and the
        ' initialization continue.
        closeFormDelegate.Invoke()
    End Sub

#End Region

#Region " IDisposal "
    ''' <summary>
    ''' Guards against running Destroy more than once through repeated Dispose calls.
    ''' </summary>
    Private disposedValue As Boolean

    'IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup happens only for an explicit Dispose; with disposing False nothing is
        ' released.
        If Not Me.disposedValue Then
            If disposing Then
                Destroy()
            End If
        End If
        ' Set after the check in every case, so later calls do nothing.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer is declared in this class, so this only matters if a subclass adds one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
