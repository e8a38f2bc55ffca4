' Defines what the host application expects from a device plugin. It raises events for config-file
' open and save, log messages, alarms, state and security changes, and requests for dialogs or
' message boxes. It exposes alarms, blocks, configurations, the connection, scheduled jobs and
' product data. Its methods copy configuration between flash, RAM and file, import and export,
' build reports and views, purchase or remove blocks, and validate. Because it inherits
' IDisposable, whoever holds an implementation must dispose of it. Several members are overloaded
' by ConfigType, giving either a parameterless result or a per-configuration result.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

Public Interface IDevice
    Inherits IDisposable

#Region "Events"

    Event AfterOpenConfigFile(sender As Object, e As Events.ConfigFileEventArgs)
    Event AfterSaveConfigFile(sender As Object, e As Events.ConfigFileEventArgs)
    ''' <summary>
    ''' The Before events take the Cancel variant of the config-file args, while the After events
    ''' take plain ConfigFileEventArgs.
    ''' </summary>
    Event BeforeOpenConfigFile(sender As Object, e As Events.CancelConfigFileEventArgs)
    Event BeforeSaveConfigFile(sender As Object, e As Events.CancelConfigFileEventArgs)

    'The following events are handled in iapplication and are triggered through DA
    Event OnAddEventToLog(message As String)
    Event OnAssignmentChanged()
    Event OnBlockAssignmentChanged(blockName As String)
    Event OnClosePlugin()
    Event OnConfigFileChanged(configFileName As String)
    Event OnDisplayMessage(message As String)
    Event OnInvokeConfigureBlocksDialog()
    Event OnNewAlarms()
    Event OnNewEvents(attnCount As Integer)
    Event OnRefreshDisplay()
    Event OnSecurityLevelChanged(newSecurityLevel As Integer)
    Event OnStateChange(newState As App.ControllerState)

    ''' <summary>
    ''' VB events cannot return values, so any answer to a dialog or message-box request has to come
    ''' back through the args object.
    ''' </summary>
    Event OnOpenFileDialog(args As Events.FileDialogArgs)

    Event OnSaveFileDialog(args As Events.FileDialogArgs)

    Event OnShowMessageBox(args As Events.MessageBoxEventArgs)

    ''' <summary>
    ''' Handlers get System.ComponentModel.CancelEventArgs and can set its Cancel flag.
    ''' </summary>
    Event InitializationComplete(sender As Object, e As System.ComponentModel.CancelEventArgs)

#End Region

#Region "Properties"

    ReadOnly Property Alarms() As App.Alarms

    ReadOnly Property AlarmsDbReady() As Boolean

    ReadOnly Property Attentions() As App.Attentions

    ReadOnly Property BlockList() As App.BlockList

    ''' <summary>
    ''' This indexed overload selects the block list for one ConfigType.
    ''' </summary>
    ReadOnly Property BlockList(configuration As ConfigType) As App.BlockList

    ReadOnly Property AutoTuneBlock() As App.AutoTuneBlock

    ReadOnly Property CommentBlockList(configuration As ConfigType) As App.CommentList

    ReadOnly Property ConfigFileOnly() As Boolean

    ReadOnly Property ConfigurationList() As App.ConfigList

    ''' <summary>
    ''' ConnectionParms can be written, but Connection is read-only and is replaced through
    ''' SetConnection.
    ''' </summary>
    Property ConnectionParms() As IConnectionParms

    ReadOnly Property Connection() As IConnection

    ReadOnly Property ControllerTitle() As String

    ReadOnly Property DataLoggerBlocks() As App.DataLoggers

    ReadOnly Property DataLoggerBlocks(config As ConfigType) As App.DataLoggers

    ReadOnly Property DesKey() As String

    ReadOnly Property DesIV() As String

    ReadOnly Property DeviceConfigFileName() As String

    ReadOnly Property DeviceLanguages() As IEnumerable(Of String)

    ReadOnly Property DeviceState() As App.ControllerState

    ReadOnly Property DeviceType() As DeviceTypes

    ReadOnly Property FileConfigName() As String

    ReadOnly Property FileConfigNamenPath() As String

    ReadOnly Property FlashConfigName() As String

    Property Initials() As String

    ReadOnly Property IsLittleEndian As Boolean

    ReadOnly Property JobScheduler() As Scheduler

    ReadOnly Property ProductInfo As App.ProductInfo

    ''' <summary>
    ''' RAMConfigName is settable, while FlashConfigName and FileConfigName are read-only.
    ''' </summary>
    Property RAMConfigName() As String

    ReadOnly Property RamRefreshTask() As IJob

    ReadOnly Property ReadSelectedPortsTask() As Jobs.ReadMeteringPorts

    ReadOnly Property RealTimeTask() As Jobs.ReadMeteringPorts

    ReadOnly Property RTMBlock() As App.RTMBlock

    ReadOnly Property SecurityLevel() As Integer

    ReadOnly Property TableOfTables As App.TableList

    ReadOnly Property UserDefinitions() As App.UserDefinitionsList

#End Region

    Sub AssociateFile(fileName As String)

    Sub Connect()

    Function CheckClose() As Boolean

    Sub CompactRamUserArea()

    ''' <summary>
    ''' The Copy members return a Boolean, except CopyMemoryToFile, which is a Sub and reports
    ''' nothing.
    ''' </summary>
    Function CopyFlashToRam() As Boolean

    Function CopyFileToRam() As Boolean

    Function CopyFlashToFile() As Boolean

    Sub CopyMemoryToFile()

    Function CopyRamToFile() As Boolean

    Function CopyRamToFlash() As Boolean

    Sub ExportMemory()

    Sub ExportUserDefinitions()

    Function GetACTViewUtils() As App.ACTViewUtils

    Function GetConfigurationDifferences(filter As ConfigDiffReportFilters) As String

    Function GetCrossReferenceReport() As App.CrossReferenceReport

    Function GetDetailReport() As String

    Function GetDiagramView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper

    Function GetExecutionViewUtils() As App.ExeViewUtils

    Function GetMainlineViewUtils() As App.IMainlineViewUtils

    Function GetMemoryViewController() As App.MemoryViewController

    Function GetMonitorUtils(monitorName As String) As App.MonitorViewUtils

    Function GetNavigationView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper

    Function GetTableStates() As String

    ''' <summary>
    ''' refresh defaults to False when the caller omits it.
    ''' </summary>
    Function GetUserAreaInfo(type As ConfigType, Optional refresh As Boolean = False) As UserAreaInfo

    Sub ImportInputAssignments()

    Sub ImportMemoryFromFile()

    Function ImportMonitor(fileName As String) As App.Monitor

    Sub ImportNewInputAssignments()

    Sub ImportUserDefinitions()

    Sub OnInitializationComplete()

    Function PurchaseBlock(blockNumber As Integer) As Boolean

    ''' <summary>
    ''' Accepts any sequence of strings, while IDeviceApp's version requires a List.
    ''' </summary>
    Function PurchaseBlocks(blockList As IEnumerable(Of String)) As Boolean

    Sub RefreshPlugin()

    Sub RemoveBlock(blockName As String)

    Sub ResetRamRefreshTask()

    Sub SaveControllerState()

    Sub SaveFile()

    Sub SaveFileAs()

    Sub SaveInputAssignments()

    ''' <summary>
    ''' The only declared writer for the read-only AlarmsDbReady property.
    ''' </summary>
    Sub SetAlarmsDbReadyFlag(value As Boolean)

    Sub SetConnection(connection As IConnection)

    ''' <summary>
    ''' Overloaded: this form takes nothing, while the next takes a ccTool.DeviceState and returns
    ''' one, a different type from the App.ControllerState used by DeviceState.
    ''' </summary>
    Sub SetControllerState()

    ''' <summary>
    ''' Updates the application controller state with what is passed in.
    ''' </summary>
    ''' <param name="state"></param>
    Function SetControllerState(state As ccTool.DeviceState) As ccTool.DeviceState

    ''' <summary>
    ''' Sets the initials by method, alongside the writable Initials property.
    ''' </summary>
    Sub SetInitials(initials As String)

    Sub SetModifiedState(config As ConfigType)

    ''' <summary>
    ''' Takes no argument, unlike SecurityLevel and OnSecurityLevelChanged, which carry a level.
    ''' </summary>
    Sub SetSecurityLevel()

    ''' <param name="errorsOnly">False causes all messages to be added to list</param>
    ''' <param name="readTables">Performs a full ramRefresh before validation</param>
    ''' <param name="version">Some DDIs support more than one version of their compile/validate messages</param>
    Function Validate(errorsOnly As Boolean, readTables As Boolean, Optional version As Integer = 1) As String

    ''' <summary>
    ''' showErrors defaults to True.
    ''' </summary>
    Function VerifyResolve(Optional showErrors As Boolean = True) As String

End Interface
