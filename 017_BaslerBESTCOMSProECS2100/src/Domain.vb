' Acts as the device application object for the ECS-2100 plugin. It builds the device,
' ProgramData, DatabaseStrings and the main MDI view controller on first read, and DestroyObjects
' releases them so the next read builds fresh ones. Most IDeviceApp and IECS2100 members pass
' straight through to Device, so reading any of them can create and initialize the device.
' ProcessShellCommand opens the plugin's block, initials, differences and alarm dialogs and passes
' any other command to the base class. When the device raises InitializationComplete, that is
' reported to the base class through OnInitializationComplete.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Resources
Imports System.Threading
Imports Basler.BESTCOMSPro.CommandDictionary
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' ecs domain controls communicaiton flow
''' </summary>
Partial Public NotInheritable Class Domain
    Inherits BaseDomain
    Implements IECS2100
    Implements IDeviceApp


    ''' <summary>
    ''' Holds one modeless help dialog that is reused across BlockHelp commands. It is cleared when
    ''' the dialog raises BlockHelpDialogClosed, and disposed in ClosePlugin.
    ''' </summary>
    Private WithEvents blockHelp As ScreenLibrary.BlockHelpDialog
    ''' <summary>
    ''' Created with the object, but DestroyObjects can set it to Nothing; the DatabaseStrings
    ''' property then builds a new one.
    ''' </summary>
    Private _databaseStrings As New DatabaseStrings()
    ''' <summary>
    ''' Declared WithEvents so that _device_InitializationComplete receives the device's
    ''' InitializationComplete event. Read it through the Device property, which creates it on
    ''' demand, rather than using the field directly.
    ''' </summary>
    Private WithEvents _device As IDevice
    ''' <summary>
    ''' Like _databaseStrings, it becomes Nothing after DestroyObjects and is rebuilt by the
    ''' ProgramData property on its next read.
    ''' </summary>
    Private _programData As IProgramData = New ProgramData()

    ''' <summary>
    '''     Initializes a new instance of the <see cref="Domain" /> class.
    ''' </summary>
    Public Sub New(ccTool As ccTool.Shell.IccTool, mdiParent As Form)
        ' Used for a live connection; the base class receives the shell tool and the MDI parent
        ' form.
        MyBase.New(ccTool, mdiParent)

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Domain" /> class for Offline.
    ''' </summary>
    Public Sub New(ccTool As ccTool.Shell.IccTool, mdiParent As Form, connection As Communications.IConnection)
        ' Used for offline work; the given connection is passed to the base class instead of one
        ' being opened.
        MyBase.New(ccTool, mdiParent, connection)

    End Sub

    ''' <summary>
    ''' Performs any Domain initialization
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
    End Sub

    ''' <summary>
    '''     Gets the Device database strings
    ''' </summary>
    ''' <value>The device database strings</value>
    Public Overrides ReadOnly Property DatabaseStrings _
        As DataLibrary.IDatabaseStrings
        Get
            ' Rebuilt here when DestroyObjects has cleared the field, so callers never get
            ' Nothing.
            If Me._databaseStrings Is Nothing Then Me._databaseStrings = New DatabaseStrings()
            Return Me._databaseStrings
        End Get
    End Property

    ''' <summary>
    ''' Returns the device's data logger blocks for the requested configuration; reading this can
    ''' create the device.
    ''' </summary>
    Public ReadOnly Property DataRecorders(configuration As Utilities.ConfigType) As ccTool.App.DataLoggers Implements IECS2100.DataRecorders
        Get
            Return Device.DataLoggerBlocks(configuration)
        End Get
    End Property

    ''' <summary>
    '''     Gets the device object.
    ''' </summary>
    ''' <value>The device object.</value>
    Protected Overrides ReadOnly Property Device As IDevice
        Get
            ' The first read builds the device and runs InitializeDevice; later reads return the
            ' same instance until DestroyObjects clears it.
            If _device Is Nothing Then
                Me._device = New BaslerDevice(Me, Me.ccTool)
                ' The field is already set when InitializeDevice runs, so any read of Device made
                ' during initialization gets this instance and does not build a second device.
                Me.InitializeDevice()
            End If

            Return Me._device
        End Get
    End Property

    ''' <summary>
    ''' Helper property that returns the DeviceName from ProgramData
    ''' </summary>
    ''' <value>The name of the device.</value>
    Public Overrides ReadOnly Property DeviceName As String
        Get
            ' Returns the short type name "ECS" from ProgramData, not the full DEVICE_NAME
            ' "ECS-2100".
            Return Me.ProgramData.DeviceTypeName
        End Get
    End Property

    ''' <summary>
    ''' Gets the main MDI view controller.
    ''' </summary>
    ''' <value>The main MDI view controller.</value>
    Protected Overrides ReadOnly Property MainMDIViewController _
        As IMainMDIViewController
        Get
            ' Created lazily on first read; the backing field belongs to the base class.
            If Me._mainMDIViewController Is Nothing Then
                Me._mainMDIViewController = New MainMDIViewController()
            End If
            Return Me._mainMDIViewController
        End Get
    End Property

    ''' <summary>
    ''' Gets the namespace search list.
    ''' </summary>
    ''' <value>The namespace search list.</value>
    Protected Overrides ReadOnly Property NamespaceSearchList As List(Of String)
        Get
            ' Starts from the base class's search list and adds the plugin's own entry in front of
            ' it on each read.
            Dim namespaceList As List(Of String) = MyBase.NamespaceSearchList

            'Change the position of the plugin namespace to make it higher priority
            namespaceList.Insert(0, String.Format("{0}|{1}", Me.ProgramData.AppNamespace, Me.ProgramData.RootNamespace))

            ' For example, the first entry becomes
            ' "Basler.BESTCOMSPro.ECS-2100|Basler.BESTCOMSPro.ECS_2100", followed by the base
            ' entries.
            Return namespaceList
        End Get
    End Property

    ''' <summary>
    ''' Gets the type of the product.
    ''' </summary>
    ''' <value>The type of the product.</value>
    Public Overrides ReadOnly Property ProductType As IApplication.ProductTypes
        Get
            ' Fixed product type reported to the shell for this plugin.
            Return IApplication.ProductTypes.ECS
        End Get
    End Property

    ''' <summary>
    ''' Gets the program data.
    ''' </summary>
    ''' <value>The program data.</value>
    Public Overrides ReadOnly Property ProgramData As IProgramData
        Get
            If Me._programData Is Nothing Then Me._programData = New ProgramData()
            Return Me._programData
        End Get
    End Property

    ''' <summary>
    ''' Closes the app.
    ''' </summary>
    Public Overrides Sub ClosePlugin()
        ' Disposes the help dialog if it is still open, before the base class closes the plugin.
        If Not blockHelp Is Nothing Then
            blockHelp.Dispose()
        End If

        MyBase.ClosePlugin()
    End Sub

    ''' <summary>
    ''' Passes this class's NamespaceSearchList, so controllers in the plugin namespaces are found
    ''' before those in the base namespaces.
    ''' </summary>
    Public Overrides Function CreateController(
        ByVal controllerName As String,
        Optional ByVal viewType As TreeViewCollection.TreeViewLoadType = TreeViewCollection.TreeViewLoadType.KeyName) As BaseController


        Return MyBase.CreateController(controllerName, Me.NamespaceSearchList, viewType)
    End Function

    Public Overrides Function CreateView(ByVal viewName As String) As BaseView
        ' Calls the overload that takes a search list, so views are resolved with the same
        ' plugin-first order as controllers.
        Return Me.CreateView(viewName, Me.NamespaceSearchList)
    End Function

    ''' <summary>
    '''     Destroys the references to the device object and associated singletons.
    ''' </summary>
    Protected Overrides Sub DestroyObjects()
        ' ProgramData and DatabaseStrings are released here and recreated on their next read,
        ' just as a later read of Device builds a new device.
        If Not _device Is Nothing Then
            ' Disposed and then cleared, so the next read of Device builds a new device and runs
            ' InitializeDevice again.
            _device.Dispose()
            _device = Nothing
        End If

        _databaseStrings = Nothing
        _programData = Nothing

    End Sub

    ''' <summary>
    ''' Initializes the app specific tests.
    ''' </summary>
    Protected Overrides Sub InitAppSpecificTests()


    End Sub

    ''' <summary>
    ''' Handles plugin commands here; any command not listed falls through to the base class with
    ''' its context.
    ''' </summary>
    Public Overrides Sub ProcessShellCommand(command As ShellCommands.Command, Optional context As Object = Nothing)
        Select Case command
            Case ShellCommands.Command.AddBlock
                AddBlock()
            Case ShellCommands.Command.BlockHelp
                ShowBlockHelp()
            Case ShellCommands.Command.ConfigureBlocks
                ConfigureBlocks()
            Case ShellCommands.Command.CustomizeView
                ' Opens the user definitions dialog with this Domain as its application.
                ScreenLibrary.UserDefinitionsDialog.ShowDialog(Me)
            Case ShellCommands.Command.Initialize
                ' Re-runs this object's Initialize, which only calls the base initialization.
                Initialize()
            Case ShellCommands.Command.SPARView
                ScreenLibrary.StandaloneMemoryView.Show(MyBase.Owner, Me)
            Case ShellCommands.Command.PurchaseBlocks
                PurchaseBlocks()
            Case ShellCommands.Command.RemoveBlock
                RemoveBlock()
            Case ShellCommands.Command.SetInitials
                ' Opens the initials dialog with the device's current initials; the Using block
                ' disposes it afterwards.
                Using screen As New ScreenLibrary.SetInitials()
                    screen.ShowDialog(MyBase.Owner, Me, Device.Initials)
                End Using
            Case ShellCommands.Command.ShowConfigurationDifferences
                Using configDiffView As New ScreenLibrary.ConfigDifferencesView()
                    configDiffView.ShowDialog(Me)
                    ' Close is called before the Using block disposes the view.
                    configDiffView.Close()
                End Using

            Case ShellCommands.Command.ViewAttentions
                ViewAttentions()
            Case ShellCommands.Command.ViewAlarms
                ' Alarms are shown through the shell utilities, under the base class's owner form.
                ShellLibrary.ShellUtils.ViewAlarms(MyBase.Owner)
            Case Else
                ' Every other command, including those the base class knows, is handled there.
                MyBase.ProcessShellCommand(command, context)
        End Select

    End Sub

    Public ReadOnly Property ConfigurationList As ccTool.App.ConfigList Implements IDeviceApp.ConfigurationList
        Get
            Return Device.ConfigurationList
        End Get
    End Property

    Public ReadOnly Property ControllerID As Integer Implements IDeviceApp.ControllerID
        Get
            Return Me.ProductInfo.ControllerID
        End Get
    End Property

    Public ReadOnly Property ControllerAddress As Integer Implements IDeviceApp.ControllerAddress
        Get
            Dim address As Integer

            ' USB direct has no ModBus address, so -1 is returned for it. For example, an Ethernet
            ' connection with ModBus address 5 returns 5, and a USB direct connection returns -1.
            If Me.Connection.ConnectionParms.ConnectionMethod <> Communications.ConnectionMethod.USBDirect Then
                address = Me.Connection.ConnectionParms.ModBusAddress
            Else
                address = -1
            End If
            Return address
        End Get
    End Property

    Public ReadOnly Property ControllerName As String Implements IDeviceApp.ControllerName
        Get
            Return Me.ProductInfo.ControllerType
        End Get
    End Property

    Public ReadOnly Property CrossReferenceReport As ccTool.App.CrossReferenceReport Implements IDeviceApp.CrossReferenceReport
        Get
            ' Each member from here down to ImportMonitor asks the Device property, so calling any
            ' of them can create the device.
            Return Device.GetCrossReferenceReport()
        End Get
    End Property

    Public ReadOnly Property DesKey As String Implements IDeviceApp.DesKey
        Get
            ' Returned unchanged from the device; this class never reads or changes it.
            Return Device.DesKey
        End Get
    End Property

    Public ReadOnly Property DesIV As String Implements IDeviceApp.DesIV
        Get
            Return Device.DesIV
        End Get
    End Property

    Public ReadOnly Property RamRefreshTask As Utilities.IJob Implements IDeviceApp.RamRefreshTask
        Get
            Return Device.RamRefreshTask
        End Get
    End Property

    Public ReadOnly Property UserDefinitions As ccTool.App.UserDefinitionsList Implements IDeviceApp.UserDefinitions
        Get
            Return Device.UserDefinitions
        End Get
    End Property


    Public Function GetACTViewUtils() As ccTool.App.ACTViewUtils Implements IDeviceApp.GetACTViewUtils
        Return Device.GetACTViewUtils()
    End Function

    Public Function GetAttentionViewController(eventDoc As ccTool.App.IEventsDocument) As IAttentionController Implements IDeviceApp.GetAttentionViewController
        ' Stays Nothing for any event type not listed below, and that Nothing is what the caller
        ' receives.
        Dim viewControl As IAttentionController = Nothing
        Select Case eventDoc.EventType
            ' Both event types open the same channel view controller.
            Case Global.Basler.BESTCOMSPro.ccTool.EventType.GPHSensitivity,
                  Global.Basler.BESTCOMSPro.ccTool.EventType.LTCMaxMinLimits
                viewControl = New ScreenLibrary.GPHChannelViewController
            Case Global.Basler.BESTCOMSPro.ccTool.EventType.SSECCP
                ' The SSE view controller is given a phase compensation helper that wraps this
                ' Domain.
                viewControl = New ScreenLibrary.SSEViewController(New ScreenLibrary.DefaultPhaseCompensationApp(Me))
        End Select

        Return viewControl
    End Function

    Public Function GetConfigurationDifferences(filter As ccTool.ConfigDiffReportFilters) As String Implements IDeviceApp.GetConfigurationDifferences
        Return Device.GetConfigurationDifferences(filter)
    End Function

    Public Function GetDiagramView(type As Utilities.ConfigType, hwnd As IntPtr) As ccTool.App.IDiagramViewWrapper Implements IDeviceApp.GetDiagramView
        Return Device.GetDiagramView(type, hwnd)
    End Function

    Public Function GetNavigationView(type As Utilities.ConfigType, hwnd As IntPtr) As ccTool.App.IDiagramViewWrapper Implements IDeviceApp.GetNavigationView
        Return Device.GetNavigationView(type, hwnd)
    End Function
    Public Function GetExecutionViewUtils() As ccTool.App.ExeViewUtils Implements IDeviceApp.GetExecutionViewUtils
        Return Device.GetExecutionViewUtils()
    End Function

    Public Function GetMainlineViewUtils() As ccTool.App.IMainlineViewUtils Implements IDeviceApp.GetMainlineViewUtils
        Return Device.GetMainlineViewUtils()
    End Function

    Public Function GetMonitorUtils(monitorID As String) As ccTool.App.MonitorViewUtils Implements IDeviceApp.GetMonitorUtils
        Return Device.GetMonitorUtils(monitorID)
    End Function

    Public Function GetTableStates() As String Implements IDeviceApp.GetTableStates
        Return Device.GetTableStates()
    End Function

    Public Function ImportMonitor(fileName As String) As ccTool.App.Monitor Implements IDeviceApp.ImportMonitor
        Return Device.ImportMonitor(fileName)
    End Function

    Public Function IsBridgeConnect() As Boolean Implements IDeviceApp.IsBridgeConnect
        ' A configuration-file-only session returns False before the connection is touched.
        If ConfigFileOnly Then
            Return False
        End If
        Return Connection.IsBridgeConnect
    End Function

    Public Function PurchaseBlock(blockNumber As Integer) As Boolean Implements IDeviceApp.PurchaseBlock
        Return Device.PurchaseBlock(blockNumber)
    End Function

    Public Function PurchaseBlocks(blockList As List(Of String)) As Boolean Implements IDeviceApp.PurchaseBlocks
        Return Device.PurchaseBlocks(blockList)
    End Function

    Public Sub RemoveBlock(blockName As String) Implements IDeviceApp.RemoveBlock
        Device.RemoveBlock(blockName)
    End Sub
    Public Sub SaveControllerState() Implements IDeviceApp.SaveControllerState
        Device.SaveControllerState()
    End Sub

    Public Sub SetInitials(initials As String) Implements IDeviceApp.SetInitials
        Device.SetInitials(initials)
    End Sub


    Public Function Validate(errorsOnly As Boolean, readTables As Boolean, Optional version As Integer = 1) As String Implements IDeviceApp.Validate
        Return Device.Validate(errorsOnly, readTables, version)
    End Function

    Public Function VerifyResolve(Optional showErrors As Boolean = True) As String Implements IDeviceApp.VerifyResolve
        ' The flag is inverted on the way to the device: showErrors = True passes False, and
        ' showErrors = False passes True.
        Return Device.VerifyResolve(Not showErrors)
    End Function


    ''' <summary>
    ''' Passes the device's cancel flag on to the base class, together with True as the second
    ''' argument.
    ''' </summary>
    Private Sub _device_InitializationComplete(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _device.InitializationComplete
        MyBase.OnInitializationComplete(e.Cancel, True)
    End Sub


    ''' <summary>
    ''' Opens the block dialog in Add mode on the Setpoint configuration; ConfigureBlocks below uses
    ''' the same dialog in Configure mode.
    ''' </summary>
    Private Sub AddBlock()
        Using screen As New ScreenLibrary.AddBlockDialog
            ' Blocks are added to the Setpoint configuration, as ConfigureBlocks configures them.
            screen.ShowDialog(Me, Utilities.ConfigType.Setpoint, ScreenLibrary.AddBlockMode.Add)
            screen.Close()
        End Using
    End Sub

    Private Sub ConfigureBlocks()
        Using screen As New ScreenLibrary.AddBlockDialog
            screen.ShowDialog(Me, Utilities.ConfigType.Setpoint, ScreenLibrary.AddBlockMode.Configure)
            screen.Close()
        End Using
    End Sub

    Private Sub PurchaseBlocks()
        ' Security levels below 4 get the plain purchase dialog. Level 4 or above gets
        ' PurchaseBlocksDialogAdmin, which also receives the block list; for example, level 3 gets
        ' the plain dialog.
        If Me.SecurityLevel < 4 Then
            Using screen As New ScreenLibrary.PurchaseBlockDialog
                screen.ShowDialog(Me)
            End Using
        Else
            Using screen As New ScreenLibrary.PurchaseBlocksDialogAdmin
                screen.ShowDialog(Me, Me.BlockList)
            End Using
        End If

    End Sub

    Private Sub RemoveBlock()
        Using screen As New ScreenLibrary.RemoveBlockDialog
            ' Only the blocks in the Setpoint configuration are offered for removal.
            screen.ShowDialog(Me, Me.BlockList(Utilities.ConfigType.Setpoint))
            screen.Close()
        End Using


    End Sub

    Private Sub ViewAttentions()
        ' Opens the attentions view by its controller name, with an empty suffix.
        OpenView("AttentionsViewController", String.Empty)
    End Sub

    Private Sub ShowBlockHelp()
        ' Reuses the dialog if it is already open, so repeated commands never create a second one.
        If blockHelp Is Nothing Then
            blockHelp = New ScreenLibrary.BlockHelpDialog()
        End If
        blockHelp.Show(MyBase.Owner, Me)
        ' Brings an already-open dialog in front of other windows.
        blockHelp.BringToFront()
    End Sub

    Private Sub blockHelp_BlockHelpDialogClosed() Handles blockHelp.BlockHelpDialogClosed
        ' Disposed and cleared, so the next ShowBlockHelp creates a new dialog.
        blockHelp.Dispose()
        blockHelp = Nothing
    End Sub

End Class
