''' <summary>
''' Adapts the shared ECM2 domain to the DECS-2100. It lazily builds the device object, program data
''' and database strings, routes shell commands to block, firmware and view dialogs, and implements
''' IDECS2100 mostly by forwarding to the device. The Device property is the hub: its first read
''' creates a BaslerDevice and runs InitializeDevice, and the device's InitializationComplete event
''' is passed back to the base class. DestroyObjects disposes the device and clears the cached
''' objects, and the next read of each property rebuilds it, so callers should go through the
''' properties rather than the fields. Controllers and views are resolved by name through a
''' namespace list that puts this application's namespaces ahead of the base entries.
''' </summary>
Public NotInheritable Class Domain
    Inherits ECM2.Domain
    Implements IDECS2100, MainLibrary.IDeviceApp

    ''' <summary>
    ''' Single modeless block help dialog. It is Nothing until first shown and is reset to Nothing
    ''' when the dialog reports it closed, so at most one instance exists at a time.
    ''' </summary>
    Private WithEvents blockHelp As ScreenLibrary.BlockHelpDialog

    ''' <summary>
    ''' Cleared in DestroyObjects and recreated on the next read of DatabaseStrings.
    ''' </summary>
    Private _databaseStrings As New DatabaseStrings

    ''' <summary>
    ''' Created on demand by the Device property and disposed and cleared in DestroyObjects. It is
    ''' declared WithEvents so its InitializationComplete event reaches the handler below.
    ''' </summary>
    Private WithEvents _device As MainLibrary.IDevice

    ''' <summary>
    ''' Built eagerly here, and rebuilt by the ProgramData property if DestroyObjects has cleared
    ''' it.
    ''' </summary>
    Private _programData As MainLibrary.IProgramData = New ProgramData

    Public Sub New(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form)
        MyBase.New(ccTool, mdiParent)
    End Sub

    Public Sub New(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form, ByVal connection As Communications.IConnection)
        MyBase.New(ccTool, mdiParent, connection)
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
    End Sub

    ''' <summary>
    ''' Disposes the device before the base teardown and clears the cached objects afterwards.
    ''' Setting _device to Nothing makes a later read of Device create and initialize a fresh
    ''' instance instead of returning a disposed one.
    ''' </summary>
    Protected Overrides Sub DestroyObjects()
        If _device IsNot Nothing Then
            _device.Dispose()
            _device = Nothing
        End If

        MyBase.DestroyObjects()

        _databaseStrings = Nothing
        _programData = Nothing
    End Sub

    Public Overrides ReadOnly Property DatabaseStrings As DataLibrary.IDatabaseStrings
        Get
            If _databaseStrings Is Nothing Then _databaseStrings = New DatabaseStrings
            Return _databaseStrings
        End Get
    End Property

    Protected Overrides ReadOnly Property Device As MainLibrary.IDevice
        Get
            If _device Is Nothing Then
                _device = New BaslerDevice(Me, ccTool)

                ' Runs only when the device has just been created, so initialization happens once
                ' per device instance. The field is already set, so any read of Device during
                ' initialization gets this same instance instead of creating another.
                InitializeDevice()
            End If
            Return _device
        End Get
    End Property

    Public Overrides ReadOnly Property DeviceName As String
        Get
            ' Device names come from the program data.
            Return ProgramData.DeviceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property MainMDIViewController As MainLibrary.IMainMDIViewController
        Get
            ' Created once on first use and reused on every later read.
            If _mainMDIViewController Is Nothing Then
                _mainMDIViewController = New MainMDIViewController
            End If
            Return _mainMDIViewController
        End Get
    End Property

    Protected Overrides ReadOnly Property NamespaceSearchList As System.Collections.Generic.List(Of String)
        Get
            Dim searchList As List(Of String) = MyBase.NamespaceSearchList
            ' Prepends one entry of the form "AppNamespace|RootNamespace" ahead of the base
            ' entries; for example, values A and B give "A|B" at index 0. CreateController and
            ' CreateView resolve names against this list.
            searchList.Insert(0, String.Format("{0}|{1}", ProgramData.AppNamespace, ProgramData.RootNamespace))
            Return searchList
        End Get
    End Property

    Public Overrides ReadOnly Property ProductType As MainLibrary.IApplication.ProductTypes
        Get
            Return MainLibrary.IApplication.ProductTypes.DECS
        End Get
    End Property

    Public Overrides ReadOnly Property ProgramData As MainLibrary.IProgramData
        Get
            If _programData Is Nothing Then _programData = New ProgramData
            Return _programData
        End Get
    End Property

    Public Overrides Sub ClosePlugin()
        ' Disposes the help dialog only if it is still open when the plugin closes. Once it has
        ' closed itself, the field is already Nothing.
        If blockHelp IsNot Nothing Then
            blockHelp.Dispose()
        End If

        MyBase.ClosePlugin()
    End Sub

    Public Overrides Function CreateController(ByVal controllerName As String, Optional ByVal viewType As MainLibrary.TreeViewCollection.TreeViewLoadType = MainLibrary.TreeViewCollection.TreeViewLoadType.Nodes) As MainLibrary.BaseController
        ' Calls the base overload that takes an explicit search list, so controller lookup
        ' includes this application's namespaces.
        Return CreateController(controllerName, NamespaceSearchList, viewType)
    End Function

    Public Overrides Function CreateView(ByVal viewName As String) As MainLibrary.BaseView
        ' Same as CreateController: view names are resolved against the extended namespace list.
        Return CreateView(viewName, NamespaceSearchList)
    End Function

    Protected Overrides Sub InitAppSpecificTests()

    End Sub

    ''' <summary>
    ''' Handles the DECS-2100 commands here and passes every other command to the base class. Modal
    ''' views are wrapped in Using so they are disposed when the dialog returns.
    ''' </summary>
    Public Overrides Sub ProcessShellCommand(ByVal command As MainLibrary.ShellCommands.Command, Optional ByVal context As Object = Nothing)
        Select Case command
            Case MainLibrary.ShellCommands.Command.AddBlock
                AddBlock()

            Case MainLibrary.ShellCommands.Command.BlockHelp
                ShowBlockHelp()

            Case MainLibrary.ShellCommands.Command.ConfigureBlocks
                ConfigureBlocks()

            Case MainLibrary.ShellCommands.Command.DefineUserSettingNames
                ScreenLibrary.UserDefinitionsDialog.ShowDialog(Me)

            Case MainLibrary.ShellCommands.Command.InitApplication
                ' Runs the Initialize override, which only calls the base Initialize.
                Initialize()

            Case MainLibrary.ShellCommands.Command.MemoryView
                ScreenLibrary.StandaloneMemoryView.Show(Owner, Me)

            Case MainLibrary.ShellCommands.Command.PurchaseBlocks
                ' Resolves to the private parameterless PurchaseBlocks, which shows a dialog, not
                ' the IDECS2100 overload that takes a block list.
                PurchaseBlocks()

            Case MainLibrary.ShellCommands.Command.RemoveBlock
                ' Resolves to the private parameterless RemoveBlock dialog, not the IDECS2100
                ' overload that takes a block name.
                RemoveBlock()

            Case MainLibrary.ShellCommands.Command.SetInitials
                Using view As New ScreenLibrary.SetInitials
                    ' Reading Device here creates and initializes the device if it does not exist
                    ' yet.
                    view.ShowDialog(Owner, Me, Device.Initials)
                End Using

            Case MainLibrary.ShellCommands.Command.ShowDifferences
                Using view As New ScreenLibrary.ConfigDifferencesView
                    view.ShowDialog(Me)
                    view.Close()
                End Using

            Case MainLibrary.ShellCommands.Command.UpdateFirmware
                Using controller As New PackageController(Me)
                    ' The controller is disposed once ShowView returns. After an upload it resets,
                    ' resumes or disconnects through this domain, as
                    ' PackageController.FinalizeUpload shows.
                    controller.Initialize("BESTCOMS™Pro")
                    controller.ShowView()
                End Using

            Case MainLibrary.ShellCommands.Command.ViewAttentions
                ViewAttentions()

            Case MainLibrary.ShellCommands.Command.ViewAlarms
                ShellLibrary.ShellUtils.ViewAlarms(Owner)

            Case Else
                MyBase.ProcessShellCommand(command, context)
        End Select
    End Sub

    ''' <summary>
    ''' Base tasks are paused only after the job scheduler has paused. If the scheduler refuses, the
    ''' base is never asked and False is returned.
    ''' </summary>
    Public Overrides Function PauseRealTimeTasks() As Boolean
        Dim result As Boolean = False

        If JobScheduler.PauseScheduler() Then
            result = MyBase.PauseRealTimeTasks()
        End If

        Return result
    End Function

    ''' <summary>
    ''' Resumes in the same order as pausing: the scheduler first, then the base tasks only if the
    ''' scheduler resumed. The result is True only when both succeed.
    ''' </summary>
    Public Overrides Function ResumeRealTimeTasks() As Boolean
        Dim result As Boolean = False

        result = JobScheduler.ResumeScheduler()
        If result Then
            result = MyBase.ResumeRealTimeTasks()
        End If

        Return result
    End Function

#Region "IDECS2100 implementation"
    ''' <summary>
    ''' Most IDECS2100 members below forward to Device, so reading any of them creates and
    ''' initializes the device on first use.
    ''' </summary>
    ReadOnly Property ConfigurationList As ccTool.App.ConfigList Implements IDECS2100.ConfigurationList
        Get
            Return Device.ConfigurationList
        End Get
    End Property

    ReadOnly Property ControllerID As Integer Implements IDECS2100.ControllerID
        Get
            Return ProductInfo.ControllerID
        End Get
    End Property

    ReadOnly Property ControllerAddress As Integer Implements IDECS2100.ControllerAddress
        Get
            ' A file-based connection has no Modbus address, so -1 marks it. Otherwise the Modbus
            ' address from the connection parameters is returned.
            If Connection.ConnectionParms.ConnectionMethod = Communications.ConnectionMethod.File Then
                Return -1
            End If

            Return Connection.ConnectionParms.ModBusAddress
        End Get
    End Property

    ReadOnly Property ControllerName As String Implements IDECS2100.ControllerName
        Get
            Return ProductInfo.ControllerType
        End Get
    End Property

    ReadOnly Property CrossReferenceReport As ccTool.App.CrossReferenceReport Implements IDECS2100.CrossReferenceReport
        Get
            Return Device.GetCrossReferenceReport
        End Get
    End Property

    ReadOnly Property DesKey As String Implements IDECS2100.DesKey
        Get
            Return Device.DesKey
        End Get
    End Property

    ReadOnly Property DesIV As String Implements IDECS2100.DesIV
        Get
            Return Device.DesIV
        End Get
    End Property

    ReadOnly Property RamRefreshTask As Utilities.IJob Implements IDECS2100.RamRefreshTask
        Get
            Return Device.RamRefreshTask
        End Get
    End Property

    ReadOnly Property UserDefinitions As ccTool.App.UserDefinitionsList Implements IDECS2100.UserDefinitions
        Get
            Return Device.UserDefinitions
        End Get
    End Property

    Function GetACTViewUtils() As ccTool.App.ACTViewUtils Implements IDECS2100.GetACTViewUtils
        Return Device.GetACTViewUtils
    End Function

    Function GetAttentionViewController(ByVal eventDoc As ccTool.App.IEventsDocument) As MainLibrary.IAttentionController Implements IDECS2100.GetAttentionViewController
        Dim controller As MainLibrary.IAttentionController = Nothing

        ' Only GPH, MTP and SSE events have an attention view. Any other event type returns
        ' Nothing, so callers must check the result.
        Select Case eventDoc.EventType
            Case Global.Basler.BESTCOMSPro.ccTool.EventType.GPH, Global.Basler.BESTCOMSPro.ccTool.EventType.MTP
                controller = New ScreenLibrary.GphChannelViewController

            Case Global.Basler.BESTCOMSPro.ccTool.EventType.SSE
                ' The SSE controller gets a new PhaseCompensationApp bound to this domain.
                controller = New ScreenLibrary.SSEViewController(New ECM2.PhaseCompensationApp(Me))
        End Select

        Return controller
    End Function

    Function GetConfigurationDifferences(filter As ccTool.ConfigDiffReportFilters) As String Implements IDECS2100.GetConfigurationDifferences
        Return Device.GetConfigurationDifferences(filter)
    End Function

    ''' <summary>
    ''' One body implements both IDeviceApp.GetDiagramView and IDECS2100.GetDiagramView.
    ''' </summary>
    Function GetDiagramView(ByVal type As Utilities.ConfigType, hwnd As IntPtr) As ccTool.App.IDiagramViewWrapper Implements MainLibrary.IDeviceApp.GetDiagramView, IDECS2100.GetDiagramView
        Return Device.GetDiagramView(type, hwnd)
    End Function

    Function GetNavigationView(ByVal type As Utilities.ConfigType, hwnd As IntPtr) As ccTool.App.IDiagramViewWrapper Implements IDECS2100.GetNavigationView
        Return Device.GetNavigationView(type, hwnd)
    End Function

    Function GetExecutionViewUtils() As ccTool.App.ExeViewUtils Implements IDECS2100.GetExecutionViewUtils
        Return Device.GetExecutionViewUtils
    End Function

    Function GetMainlineViewUtils() As ccTool.App.IMainlineViewUtils Implements IDECS2100.GetMainlineViewUtils
        Return Device.GetMainlineViewUtils
    End Function

    Function GetMonitorUtils(monitorID As String) As ccTool.App.MonitorViewUtils Implements IDECS2100.GetMonitorUtils
        Return Device.GetMonitorUtils(monitorID)
    End Function
    Function GetTableStates() As String Implements IDECS2100.GetTableStates
        Return Device.GetTableStates
    End Function

    Function ImportMonitor(ByVal fileName As String) As ccTool.App.Monitor Implements IDECS2100.ImportMonitor
        Return Device.ImportMonitor(fileName)
    End Function

    Function IsBridgeConnect() As Boolean Implements IDECS2100.IsBridgeConnect
        ' Checked first so that a configuration-only session answers False without consulting
        ' Connection.
        If ConfigFileOnly Then Return False

        Return Connection.IsBridgeConnect
    End Function

    Function PurchaseBlock(blockNumber As Integer) As Boolean Implements IDECS2100.PurchaseBlock
        Return Device.PurchaseBlock(blockNumber)
    End Function

    Function PurchaseBlocks(blockList As List(Of String)) As Boolean Implements IDECS2100.PurchaseBlocks
        Return Device.PurchaseBlocks(blockList)
    End Function

    Sub RemoveBlock(ByVal blockName As String) Implements IDECS2100.RemoveBlock
        Device.RemoveBlock(blockName)
    End Sub

    Sub SaveControllerState() Implements IDECS2100.SaveControllerState
        Device.SaveControllerState()
    End Sub

    Sub SetInitials(ByVal initials As String) Implements IDECS2100.SetInitials
        Device.SetInitials(initials)
    End Sub

    Function Validate(ByVal errorsOnly As Boolean, ByVal readTables As Boolean, Optional ByVal version As Integer = 1) As String Implements IDECS2100.Validate
        Return Device.Validate(errorsOnly, readTables, version)
    End Function

    Function VerifyResolve(Optional ByVal showErrors As Boolean = True) As String Implements IDECS2100.VerifyResolve
        ' The flag is inverted before forwarding: showErrors True passes False to the device, and
        ' False passes True.
        Return Device.VerifyResolve(Not showErrors)
    End Function
#End Region

    Private Sub _device_InitializationComplete(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _device.InitializationComplete
        ' Forwards the device's cancel flag to the base notification, with the second argument
        ' fixed at True.
        OnInitializationComplete(e.Cancel, True)
    End Sub

    Private Sub AddBlock()
        Dim handled As Boolean = False
        ' Diagram views are tried before tree node views. The first open DiagramViewController for
        ' "File" handles the add, and the loop stops there.
        Dim viewTypes() As MainLibrary.TreeViewCollection.TreeViewLoadType = {MainLibrary.TreeViewCollection.TreeViewLoadType.Diagram, MainLibrary.TreeViewCollection.TreeViewLoadType.Nodes}

        For Each viewType In viewTypes
            Dim controller = MainMDIViewController.GetController("DiagramViewController", viewType, "File")
            If controller IsNot Nothing Then
                CType(controller, ScreenLibrary.DiagramViewController).AddBlock()
                handled = True
                Exit For
            End If
        Next

        ' When no such controller is open, the stand-alone dialog adds to the Active configuration
        ' instead.
        If Not handled Then
            Using view As ScreenLibrary.AddBlockDialog = New ScreenLibrary.AddBlockDialog
                view.ShowDialog(Me, Utilities.ConfigType.Active, ScreenLibrary.AddBlockMode.Add)
                view.Close()
            End Using
        End If
    End Sub

    Private Sub ConfigureBlocks()
        Using view As ScreenLibrary.AddBlockDialog = New ScreenLibrary.AddBlockDialog
            view.ShowDialog(Me, Utilities.ConfigType.Active, ScreenLibrary.AddBlockMode.Configure)
            view.Close()
        End Using
    End Sub

    Private Sub PurchaseBlocks()
        ' Security levels below 4 get the basic purchase dialog, and 4 and above get the admin
        ' dialog, which is given BlockList. For example, level 3 shows PurchaseBlockDialog and
        ' level 4 shows PurchaseBlocksDialogAdmin.
        If SecurityLevel < 4 Then
            Using view As New ScreenLibrary.PurchaseBlockDialog
                view.ShowDialog(Me)
            End Using
        Else
            Using view As New ScreenLibrary.PurchaseBlocksDialogAdmin
                view.ShowDialog(Me, BlockList)
            End Using
        End If
    End Sub

    Private Sub RemoveBlock()
        Using view As ScreenLibrary.RemoveBlockDialog = New ScreenLibrary.RemoveBlockDialog
            ' Offers only the blocks of the Active configuration for removal.
            view.ShowDialog(Me, BlockList(Utilities.ConfigType.Active))
            view.Close()
        End Using
    End Sub

    Private Sub ViewAttentions()
        ' Opens the attentions view by controller name with an empty argument.
        OpenView("AttentionsViewController", String.Empty)
    End Sub

    Private Sub ShowBlockHelp()
        ' Reuses the open dialog if there is one; otherwise a new one is created. BringToFront
        ' raises an already visible dialog above the other windows.
        If blockHelp Is Nothing Then
            blockHelp = New ScreenLibrary.BlockHelpDialog
        End If
        blockHelp.Show(Owner, Me)
        blockHelp.BringToFront()
    End Sub

    Private Sub blockHelp_BlockHelpDialogClosed() Handles blockHelp.BlockHelpDialogClosed
        ' Disposing and clearing the field here makes the next ShowBlockHelp create a fresh dialog
        ' and keeps ClosePlugin from disposing it a second time.
        blockHelp.Dispose()
        blockHelp = Nothing
    End Sub
End Class
