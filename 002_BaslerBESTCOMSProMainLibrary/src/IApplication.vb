' Declares the services a host application hands to screens and plug-ins: the device and its
' database, the connection and configuration names, controller and view factories, alarms,
' attentions, scheduling and shell forms. Its members are calls that act on the host, read-only
' state, a few settable properties, and events for block assignment changes, config file changes
' and new alarms. Callers hold only this interface, so every member's behaviour comes from
' whichever class implements it.
Imports System.Data.OleDb
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Interface IApplication
    Sub ClosePlugin()
    Function GetDatabase() As DB_Data
    Function GetLanguageAbbr() As String
    Function PauseRealTimeTasks() As Boolean
    Function ResumeRealTimeTasks() As Boolean
    Sub RefreshAlarmsIndicator()
    ''' <summary>
    ''' Neither call takes an argument, so any batch state is kept by the implementer between Begin
    ''' and End.
    ''' </summary>
    Sub BeginBatchAssignmentUpdate()
    Sub EndBatchAssignmentUpdate()
    ''' <summary>
    ''' Screen properties are stored and read back under the same string screenID, so both calls
    ''' need matching IDs.
    ''' </summary>
    Sub AddScreenProperties(ByVal screenID As String, ByVal screenProp As ScreenProperties)
    Function GetScreenProperties(ByVal screenID As String) As ScreenProperties
    Sub SetAlarmsDbReadyFlag(ByVal value As Boolean)
    Sub DebugMenuVisibilityChanged(ByVal visible As Boolean)
    Function GetMemoryViewController() As Basler.BESTCOMSPro.ccTool.App.MemoryViewController
    Function GetFullRamRefreshInterval() As TimeSpan
    Function IsAttentionViewOpen(blockName As String) As Boolean
    Sub OpenAttentionView(ByVal blockName As String)
    ''' <summary>
    ''' This overload also passes an events document. The one-argument form leaves that choice to
    ''' the implementer.
    ''' </summary>
    Sub OpenAttentionView(ByVal blockName As String, EventDoc As Basler.BESTCOMSPro.ccTool.App.IEventsDocument)
    ''' <summary>
    ''' Takes a new device state and returns a DeviceState to the caller.
    ''' </summary>
    Function SetControllerState(ByVal state As Basler.BESTCOMSPro.ccTool.DeviceState) As Basler.BESTCOMSPro.ccTool.DeviceState
    ''' <summary>
    ''' Callers that omit keyType get MRU_KeyType.UserFolder.
    ''' </summary>
    Sub UpdateDeviceMRU(ByVal filename As String, Optional ByVal keyType As MRU_KeyType = MRU_KeyType.UserFolder)

    ReadOnly Property AlarmsDbReady As Boolean
    ReadOnly Property IsConnected As Boolean
    ReadOnly Property DeviceType As Basler.BESTCOMSPro.Utilities.DeviceTypes
    ReadOnly Property DeviceName As String
    ReadOnly Property DeviceConfigFileName As String
    ReadOnly Property DeviceLanguages As IEnumerable(Of String)
    ReadOnly Property FileConfigName As String
    ReadOnly Property FileConfigNamenPath As String
    ''' <summary>
    ''' Unlike the file and flash config names, the RAM config name can be set through the
    ''' interface.
    ''' </summary>
    Property RAMConfigName As String
    ReadOnly Property FlashConfigName As String
    ''' <summary>
    ''' The overload below takes no configuration, so which list it returns is up to the
    ''' implementer.
    ''' </summary>
    ReadOnly Property BlockList(ByVal configuration As ConfigType) As Basler.BESTCOMSPro.ccTool.App.BlockList
    ReadOnly Property BlockList() As Basler.BESTCOMSPro.ccTool.App.BlockList
    ReadOnly Property ProductInfo As Basler.BESTCOMSPro.ccTool.App.ProductInfo
    ''' <summary>The device the screens read directly (detail report, user area, byte order).</summary>
    ReadOnly Property Device As IDevice
    ReadOnly Property ProductType() As ProductTypes
    ReadOnly Property DatabaseFileNamenPath As String
    ReadOnly Property Connection As Communications.IConnection
    ''' <summary>
    ''' Values are typed Object, so readers must cast whatever they take out of the bag.
    ''' </summary>
    ReadOnly Property PropertyBag As Dictionary(Of String, Object)
    ReadOnly Property MeterControllers As BaseControllerCollection
    ReadOnly Property SettingControllers As BaseControllerCollection
    ReadOnly Property IsClosing As Boolean
    ReadOnly Property MainShellVersion As String
    ReadOnly Property RealTimeTask As Basler.BESTCOMSPro.ccTool.Jobs.ReadMeteringPorts
    ReadOnly Property DatabaseStrings As IDatabaseStrings
    ReadOnly Property TestMethods As List(Of CustomDebugMenu.AppSpecificDebugMenuItem)
    ReadOnly Property ProgramData As IProgramData
    Property DebugMenuEnabled As Boolean
    ReadOnly Property ConfigFileOnly As Boolean
    ReadOnly Property JobScheduler As Utilities.Scheduler
    ReadOnly Property Attentions As Basler.BESTCOMSPro.ccTool.App.Attentions
    ReadOnly Property TableOfTables As Basler.BESTCOMSPro.ccTool.App.TableList
    ReadOnly Property Dac As BaseDac
    ReadOnly Property MainView As MainMDIView
    ReadOnly Property MainMDIViewController As IMainMDIViewController
    ReadOnly Property DeviceState As Basler.BESTCOMSPro.ccTool.App.ControllerState
    Property ID As String
    ReadOnly Property ControllerTitle As String
    ReadOnly Property SecurityLevel As Integer
    ReadOnly Property Alarms As Alarms

    Event BlockAssignmentChanged(ByVal blockName As String)
    Sub AddEventToEventQueue(ByVal message As String)
    Sub AddExceptionToEventQueue(ByVal ex As Exception, ByVal addStackTrace As Boolean)
    Sub OnConfigChanged(ByVal newConfig As ConfigType, ByVal context As Object)
    ''' <summary>
    ''' context defaults to Nothing when a caller omits it.
    ''' </summary>
    Sub ProcessShellCommand(ByVal command As ShellCommands.Command, Optional ByVal context As Object = Nothing)
    ''' <summary>
    ''' Omitting viewTYpe loads with TreeViewLoadType.Settings.
    ''' </summary>
    Function CreateController(ByVal controllerName As String, Optional viewTYpe As TreeViewCollection.TreeViewLoadType = TreeViewCollection.TreeViewLoadType.Settings) As BaseController
    Function CreateView(ByVal viewName As String) As BaseView
    Sub RefreshMainView()
    Property ActiveView As BaseView
    Delegate Sub ActiveViewChangedEventHandler()
    Event ConfigFileChanged(ByVal fileName As String)
    Function IsReadyToClose() As Boolean
    ''' <summary>
    ''' Unknown is the first member, with value 0, so an unassigned ProductTypes reads as Unknown.
    ''' </summary>
    Enum ProductTypes
        Unknown
        LegacyEcs
        ECM2
        ECS
        DECS
    End Enum
    ''' <summary>
    ''' SettingsData is 0 and RealTimeData is 1.
    ''' </summary>
    Enum SettingCollectionEnum
        SettingsData
        RealTimeData
    End Enum
    Property ConnectionParms As IConnectionParms
    Event OnNewAlarm()
    Sub SetModifiedState(ByVal config As ConfigType)
    Property PopupMessageOwner As Form
    ReadOnly Property MainShell As Form
    ReadOnly Property AutoRefreshController As AutoRefreshController
    Property IsPrinting As Boolean
    Sub Disconnect()
End Interface
