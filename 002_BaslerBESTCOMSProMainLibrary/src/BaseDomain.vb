Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

''' <summary>
''' Base of the device domains (the IApplication of one device plugin). It owns the device, the
''' main MDI view controller and the device database, passes the IApplication members on to the
''' device, routes the shell commands and creates controllers and views by name from the
''' namespaces in NamespaceSearchList.
''' </summary>
''' <remarks>
''' The plugin start-up creates the domain, sets ConnectionParms (unless a connection was given)
''' and sends ShellCommands.Command.Initialize. Initialize connects the device; when the device
''' reports InitializationComplete the derived domain calls OnInitializationComplete, which builds
''' the main view, shows it as an MDI child of the shell form and raises DomainInitialized.
''' </remarks>
Public MustInherit Class BaseDomain
    Implements IApplication, IDisposable, IFindInWindowApp

#Region "Fields"
    Private ReadOnly _ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool
    Private ReadOnly _owner As Form
    Private ReadOnly _connection As IConnection
    ''' <summary>
    ''' Protected so a derived domain can supply its own main view controller; otherwise the
    ''' MainMDIViewController property creates one on first read.
    ''' </summary>
    Protected _mainMDIViewController As IMainMDIViewController
    ''' <summary>
    ''' Set only in OnInitializationComplete. Being WithEvents, the assignment also connects the
    ''' Handles methods at the end of the class; until then it is Nothing, and every member that
    ''' checks it does nothing.
    ''' </summary>
    Private WithEvents _viewController As IMainMDIViewController
    Private _database As DB_Data
    ''' <summary>
    ''' Set and cleared only by GetDatabase, around the DB_Data construction.
    ''' </summary>
    Private _readingDatabase As Boolean
    Private _dac As BaseDac
    Private _alarms As Alarms
    ''' <summary>
    ''' Created with the domain; PauseRealTimeTasks and ResumeRealTimeTasks switch it off and on,
    ''' and Dispose disposes it.
    ''' </summary>
    Private ReadOnly _autoRefreshController As New AutoRefreshController()
    ''' <summary>
    ''' Keyed by screen ID; AddScreenProperties overwrites an existing entry instead of throwing.
    ''' </summary>
    Private ReadOnly _screenProperties As New Dictionary(Of String, ScreenProperties)
    Private ReadOnly _propertyBag As New Dictionary(Of String, Object)
    Private ReadOnly _testMethods As New List(Of CustomDebugMenu.AppSpecificDebugMenuItem)
    ''' <summary>
    ''' Nesting depth of BeginBatchAssignmentUpdate calls; _batchAssignmentChanged records that a
    ''' block assignment changed while the depth was above zero.
    ''' </summary>
    Private _batchAssignmentUpdates As Integer
    Private _batchAssignmentChanged As Boolean
    ''' <summary>
    ''' Keeps ClosePlugin from running twice; Initialize clears it, ClosePlugin clears it again when
    ''' a view cancels the close, and a main view closing that isn't cancelled sets it.
    ''' </summary>
    Private _isClosing As Boolean
    ''' <summary>
    ''' Set by Dispose(Boolean) on any call, so a second Dispose releases nothing again.
    ''' </summary>
    Private _disposed As Boolean
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.BaseDomain")
#End Region

#Region "Events"
    Public Event BlockAssignmentChanged(ByVal blockName As String) Implements IApplication.BlockAssignmentChanged
    Public Event ConfigFileChanged(ByVal fileName As String) Implements IApplication.ConfigFileChanged
    Public Event OnNewAlarm() Implements IApplication.OnNewAlarm

    ''' <summary>Raised once the device is connected (or its file opened) and the main view is built; cancel tells that it failed.</summary>
    Public Event DomainInitialized(ByVal cancel As Boolean)
    ''' <summary>The main view was activated; the shell marks this plugin's child form active.</summary>
    Public Event MainViewActivated(ByVal connected As Boolean)
    ''' <summary>The main view is closing; the shell may cancel.</summary>
    Public Event MainViewClosing(ByVal e As CancelEventArgs)
    ''' <summary>A file was opened that belongs in the shell's most recently used list.</summary>
    Public Event DeviceMRUUpdated(ByVal fileName As String, ByVal keyType As MRU_KeyType)
    ''' <summary>The plugin closed itself.</summary>
    Public Event PluginClosed()
#End Region

#Region "Construction"
    ''' <summary>
    ''' Without a connection, ConnectionParms must be set before Initialize so InitializeDevice can
    ''' hand the parameters to the device.
    ''' </summary>
    Protected Sub New(ByVal ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool, ByVal mdiParent As Form)
        Me.New(ccTool, mdiParent, Nothing)
    End Sub

    Protected Sub New(ByVal ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool, ByVal mdiParent As Form, ByVal connection As IConnection)
        _ccTool = ccTool
        _owner = mdiParent
        _connection = connection
        ' Message boxes raised by the device are owned by the shell form until something else sets
        ' PopupMessageOwner.
        PopupMessageOwner = mdiParent
    End Sub

    ''' <summary>
    ''' Connects the device: the first read of Device creates it and calls InitializeDevice.
    ''' </summary>
    Protected Overridable Sub Initialize()
        ' Clearing the flag lets a ClosePlugin after this connect run, even if an earlier close
        ' had set it.
        _isClosing = False
        Device.Connect()
    End Sub

    ''' <summary>
    ''' Hands the connection (or its parameters) to a newly created device and subscribes to its
    ''' events. Derived domains call this from their Device property.
    ''' </summary>
    Protected Sub InitializeDevice()
        ' Device is read once into dev so all the settings and subscriptions below go to the same
        ' object. A connection given to the constructor wins over _connectionParms; with neither,
        ' the device keeps its own ConnectionParms.
        Dim dev As IDevice = Device
        If _connection IsNot Nothing Then
            dev.SetConnection(_connection)
            ' The parameters are taken from that connection so the device's ConnectionParms match
            ' it.
            dev.ConnectionParms = _connection.ConnectionParms
        ElseIf _connectionParms IsNot Nothing Then
            dev.ConnectionParms = _connectionParms
        End If
        ' AddHandler adds a further handler on each call, so this must run once per device; a
        ' second call would make each event below run twice.
        AddHandler dev.OnAssignmentChanged, AddressOf Device_OnAssignmentChanged
        AddHandler dev.OnBlockAssignmentChanged, AddressOf Device_OnBlockAssignmentChanged
        AddHandler dev.OnConfigFileChanged, AddressOf Device_OnConfigFileChanged
        AddHandler dev.OnNewAlarms, AddressOf Device_OnNewAlarms
        AddHandler dev.OnNewEvents, AddressOf Device_OnNewEvents
        AddHandler dev.OnStateChange, AddressOf Device_OnStateChange
        AddHandler dev.OnSecurityLevelChanged, AddressOf Device_OnSecurityLevelChanged
        ' The device can close its plugin, refresh every view and write to the event log through
        ' these three handlers, which are the domain's public members.
        AddHandler dev.OnClosePlugin, AddressOf ClosePlugin
        AddHandler dev.OnRefreshDisplay, AddressOf RefreshMainView
        AddHandler dev.OnAddEventToLog, AddressOf AddEventToEventQueue
        AddHandler dev.OnOpenFileDialog, AddressOf Device_OnOpenFileDialog
        AddHandler dev.OnSaveFileDialog, AddressOf Device_OnSaveFileDialog
        ' Message boxes and file dialogs requested by the device are shown by the domain, owned by
        ' a form of this plugin.
        AddHandler dev.OnShowMessageBox, AddressOf Device_OnShowMessageBox
    End Sub

    ''' <summary>
    ''' Completes the start-up once the device reports InitializationComplete. Unless cancelled,
    ''' the main view is built and, with showView, shown as an MDI child of the shell form.
    ''' </summary>
    Protected Sub OnInitializationComplete(ByVal cancel As Boolean, ByVal showView As Boolean)
        If Not cancel Then
            Try
                ' The steps run in this order: the Dac gets the database path before any view
                ' exists, the view controller is created and initialized, the device finishes its
                ' own start-up, the app-specific tests are set up, then the view is shown. An
                ' exception at any step is logged and turns the start-up into a cancelled one;
                ' steps already done are not undone.
                Dac.InitializeBaseDac(Me, DatabaseFileNamenPath)
                ' Assigning the WithEvents field connects MainMDIViewActivated and
                ' MainMDIViewClosing to this domain.
                _viewController = MainMDIViewController
                _viewController.Initialize(Me, ProgramData.InBetaMode, ProgramData.DisplayBetaString)
                Device.OnInitializationComplete()
                InitAppSpecificTests()
                If showView Then ShowMainView(_owner)
            Catch ex As Exception
                log.Error(ex)
                ' cancel is ByVal, so this only changes the value passed to DomainInitialized.
                cancel = True
            End Try
        End If
        ' Raised on both paths, once per call, so the start-up hears the outcome whether or not it
        ' failed.
        RaiseEvent DomainInitialized(cancel)
    End Sub

    ''' <summary>
    ''' Shows the main view as an MDI child of the given form (the shell).
    ''' </summary>
    Public Sub ShowMainView(ByVal mdiParent As Form)
        ' MainView is Nothing until OnInitializationComplete has set the view controller, so an
        ' early call shows nothing.
        If MainView Is Nothing Then Return
        ' A form that is not an MDI container leaves MdiParent unset and the view opens as a
        ' separate top-level window.
        If mdiParent IsNot Nothing AndAlso mdiParent.IsMdiContainer Then
            MainView.MdiParent = mdiParent
        End If
        MainView.Show()
    End Sub
#End Region

#Region "Members for the derived domains"
    Protected MustOverride ReadOnly Property Device As IDevice

    ''' <summary>
    ''' Private implementation so callers through IApplication reach the derived domain's Device.
    ''' </summary>
    Private ReadOnly Property ApplicationDevice As IDevice Implements IApplication.Device
        Get
            Return Device
        End Get
    End Property

    ''' <summary>Asks what to find and where (the Find dialog); FindCanceled when the user cancels.</summary>
    Public Function FindDialog(ByVal selectedWindow As IFindInWindowApp.AvailableWindows) As IFindInWindowApp.FindInfo Implements IFindInWindowApp.FindDialog
        Using dlg As New FindDialog()
            ' Any result but OK, Cancel included, is reported as FindCanceled with no other fields
            ' set; the Using block disposes the dialog on both paths.
            If dlg.ShowDialog(Me, selectedWindow) <> DialogResult.OK Then Return New IFindInWindowApp.FindInfo With {.FindCanceled = True}
            ' The find target comes back as the controller name and type string that FindInWindow
            ' splits on ";".
            Return New IFindInWindowApp.FindInfo With {.BlockName = dlg.BlockName, .PortNumber = dlg.PortNumber, .PortType = dlg.PortType,
                                                       .FindObjectType = dlg.FindObjectType, .ControllerNameAndType = dlg.ControllerNameAndType}
        End Using
    End Function

    ''' <summary>
    ''' Opens the window named "Controller;suffix" (e.g. "DiagramViewController;RAM") and lets its
    ''' controller show the found block or port.
    ''' </summary>
    Public Sub FindInWindow(ByVal info As IFindInWindowApp.FindInfo) Implements IFindInWindowApp.FindInWindow
        If info.FindCanceled OrElse String.IsNullOrEmpty(info.ControllerNameAndType) OrElse MainMDIViewController Is Nothing Then Return
        Dim parts() As String = info.ControllerNameAndType.Split(";"c)
        ' For "XController;RAM" parts are {"XController", "RAM"} and the suffix is "RAM"; a name
        ' without ";" gives an empty suffix, and any text after a second ";" is ignored.
        Dim suffix As String = If(parts.Length > 1, parts(1), String.Empty)
        OpenView(parts(0), suffix)
        ' OpenView runs first, so this lookup finds the view that was just opened or brought
        ' forward. A controller that doesn't implement IFindController gets no find.
        Dim finder As IFindController = TryCast(MainMDIViewController.GetController(parts(0), TreeViewCollection.TreeViewLoadType.Settings, suffix), IFindController)
        ' The controller must also be a BaseController or CType throws InvalidCastException; its
        ' own view is passed as the place to search.
        If finder IsNot Nothing Then finder.Find(CType(finder, BaseController).View, info)
    End Sub

    Protected Overridable ReadOnly Property MainMDIViewController As IMainMDIViewController
        Get
            If _mainMDIViewController Is Nothing Then
                ' Created on first read unless a derived domain set _mainMDIViewController or
                ' overrides this property.
                _mainMDIViewController = New MainMDIViewController()
            End If
            Return _mainMDIViewController
        End Get
    End Property

    Private ReadOnly Property MainViewController As IMainMDIViewController Implements IApplication.MainMDIViewController
        Get
            Return MainMDIViewController
        End Get
    End Property

    Protected ReadOnly Property ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool
        Get
            Return _ccTool
        End Get
    End Property

    ''' <summary>The shell form: the owner of dialogs and the MDI parent of the main view.</summary>
    Protected ReadOnly Property Owner As Form
        Get
            Return _owner
        End Get
    End Property

    ''' <summary>
    ''' Where controllers and views are looked for by name, first entry first. An entry is a
    ''' namespace, or "assembly name|namespace" when the two differ.
    ''' </summary>
    Protected Overridable ReadOnly Property NamespaceSearchList As List(Of String)
        Get
            ' A new list is built on each read, so a caller may change it without affecting later
            ' lookups. Neither entry has a "|", so each string is both the assembly name and the
            ' namespace name tried by CreateByName.
            Return New List(Of String) From {"Basler.BESTCOMSPro.ScreenLibrary", GetType(BaseDomain).Namespace}
        End Get
    End Property

    ''' <summary>
    ''' Hook for derived domains, called last in Dispose(True) after the shared objects are
    ''' released.
    ''' </summary>
    Protected Overridable Sub DestroyObjects()
    End Sub

    ''' <summary>
    ''' Hook called during OnInitializationComplete, after the device completes its start-up and
    ''' before the main view is shown.
    ''' </summary>
    Protected Overridable Sub InitAppSpecificTests()
    End Sub

    ''' <summary>
    ''' Opens the view of the named controller in the settings area; one already open is brought
    ''' forward instead (GetController activates it), as choosing its tree row again does.
    ''' </summary>
    Protected Sub OpenView(ByVal controllerName As String, ByVal viewNameSuffix As String)
        ' GetController returns Nothing when no view of that controller and suffix is open; only
        ' then is a new one opened.
        If MainMDIViewController.GetController(controllerName, TreeViewCollection.TreeViewLoadType.Settings, viewNameSuffix) Is Nothing Then
            MainMDIViewController.OpenNewView(controllerName, TreeViewCollection.TreeViewLoadType.Settings, viewNameSuffix)
        End If
    End Sub

    Protected Function CreateController(ByVal controllerName As String, ByVal searchList As List(Of String), ByVal viewType As TreeViewCollection.TreeViewLoadType) As BaseController
        ' The type found must derive from BaseController or CType throws InvalidCastException.
        Return CType(CreateByName(controllerName, searchList), BaseController)
    End Function

    Protected Function CreateView(ByVal viewName As String, ByVal searchList As List(Of String)) As BaseView
        Return CType(CreateByName(viewName, searchList), BaseView)
    End Function

    ''' <summary>
    ''' Creates the first type of that name found in the search list's namespaces. The assembly of
    ''' an entry is one already loaded, or else loaded by name.
    ''' </summary>
    Private Shared Function CreateByName(ByVal typeName As String, ByVal searchList As List(Of String)) As Object
        For Each entry As String In searchList
            ' An entry "Asm|Name.Space" gives assembly "Asm" and namespace "Name.Space"; an entry
            ' without "|" has one part, so parts(0) and parts(Length - 1) are the same string.
            Dim parts() As String = entry.Split("|"c)
            Dim assemblyName As String = parts(0)
            Dim nameSpaceName As String = parts(parts.Length - 1)
            ' An assembly already in the application domain with that simple name is used first,
            ' so it is not loaded again.
            Dim asm As Assembly = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) a.GetName().Name = assemblyName)
            If asm Is Nothing Then
                Try
                    ' FileNotFoundException and FileLoadException derive from IOException, so a
                    ' missing or unloadable assembly only skips this entry; other exceptions, such
                    ' as BadImageFormatException, pass out of the method.
                    asm = Assembly.Load(assemblyName)
                Catch ex As IOException
                    Continue For
                End Try
            End If
            ' throwOnError False makes a missing type return Nothing; ignoreCase True lets
            ' "diagramviewcontroller" match a type whose name differs only in case.
            Dim found As Type = asm.GetType(nameSpaceName & "." & typeName, False, True)
            If found IsNot Nothing Then
                ' The first entry that has the type wins, so list order decides between equal
                ' names in two namespaces. The type needs a public parameterless constructor, or
                ' CreateInstance throws MissingMethodException.
                Return Activator.CreateInstance(found)
            End If
        Next
        ' Reached only when no entry holds the type; the message lists every entry searched.
        Throw New TypeLoadException(String.Format("{0} was not found in {1}", typeName, String.Join(", ", searchList)))
    End Function
#End Region

#Region "IApplication: overridable members"
    Public Overridable ReadOnly Property DatabaseStrings As IDatabaseStrings Implements IApplication.DatabaseStrings
        Get
            ' Nothing unless overridden; GetDatabase passes the value to DB_Data.
            Return Nothing
        End Get
    End Property

    Public Overridable ReadOnly Property DeviceName As String Implements IApplication.DeviceName
        Get
            Return ProgramData.DeviceName
        End Get
    End Property

    Public Overridable ReadOnly Property ProductType As IApplication.ProductTypes Implements IApplication.ProductType
        Get
            Return IApplication.ProductTypes.Unknown
        End Get
    End Property

    Public MustOverride ReadOnly Property ProgramData As IProgramData Implements IApplication.ProgramData

    ''' <summary>
    ''' The device database: ProgramData.DatabaseFileName in the Data folder beside the program (the
    ''' application base folder, which is also the test's folder under a test host).
    ''' </summary>
    Public Overridable ReadOnly Property DatabaseFileNamenPath As String Implements IApplication.DatabaseFileNamenPath
        Get
            ' With a base folder of ...\App\ and a database file name of X.db this gives
            ' ...\App\Data\X.db.
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", ProgramData.DatabaseFileName)
        End Get
    End Property

    Public Overridable Sub ClosePlugin() Implements IApplication.ClosePlugin
        ' The flag stops re-entry: the device's OnClosePlugin, Disconnect and the view's closing
        ' can each lead back here while a close is under way.
        If _isClosing Then Return
        _isClosing = True
        Try
            If _viewController IsNot Nothing Then
                _viewController.OnNotifyPluginClosing()
                _viewController.CloseMainMDIView()
                ' A close that a view cancelled (a setting that doesn't validate) leaves the window open: a later Close runs again.
                Dim controller As BaseMainMDIViewController = TryCast(_viewController, BaseMainMDIViewController)
                If controller IsNot Nothing AndAlso controller.View IsNot Nothing AndAlso Not controller.View.IsDisposed Then _isClosing = False
            End If
        Finally
            ' PluginClosed is raised even when the close was cancelled or threw. Without a view
            ' controller the flag stays set, so the domain is disposed.
            RaiseEvent PluginClosed()
            ' The closed window's domain lets go of its device, whose connection then releases the shared link.
            If _isClosing Then Dispose()
        End Try
    End Sub

    Public Overridable Function CreateController(ByVal controllerName As String, Optional ByVal viewType As TreeViewCollection.TreeViewLoadType = TreeViewCollection.TreeViewLoadType.Settings) As BaseController Implements IApplication.CreateController
        ' Searches NamespaceSearchList, so a derived domain changes where controllers come from by
        ' overriding that list.
        Return CreateController(controllerName, NamespaceSearchList, viewType)
    End Function

    Public Overridable Function CreateView(ByVal viewName As String) As BaseView Implements IApplication.CreateView
        Return CreateView(viewName, NamespaceSearchList)
    End Function

    Public Overridable Function PauseRealTimeTasks() As Boolean Implements IApplication.PauseRealTimeTasks
        ' Pausing disables auto-refresh and pauses the alarms only if they were already created,
        ' since reading the Alarms property would create them. Both this and ResumeRealTimeTasks
        ' always return True.
        _autoRefreshController.Enabled = False
        If _alarms IsNot Nothing Then _alarms.Pause()
        Return True
    End Function

    Public Overridable Function ResumeRealTimeTasks() As Boolean Implements IApplication.ResumeRealTimeTasks
        _autoRefreshController.Enabled = True
        If _alarms IsNot Nothing Then _alarms.ResumeImportTask()
        Return True
    End Function

    ''' <summary>
    ''' Carries out a shell or screen command; the device domains handle their own commands first.
    ''' </summary>
    Public Overridable Sub ProcessShellCommand(ByVal command As ShellCommands.Command, Optional ByVal context As Object = Nothing) Implements IApplication.ProcessShellCommand
        Select Case command
            Case ShellCommands.Command.Initialize
                ' Initialize, ClosePlugin and Disconnect are handled by the domain itself; most
                ' other commands pass straight to the device.
                Initialize()
            Case ShellCommands.Command.ClosePlugin
                ClosePlugin()
            Case ShellCommands.Command.CmdDisconnect
                Disconnect()
            Case ShellCommands.Command.SaveFile
                Device.SaveFile()
            Case ShellCommands.Command.SaveFileAs
                Device.SaveFileAs()
            ' Copying and loading from file to RAM both run Device.CopyFileToRam.
            Case ShellCommands.Command.CopyFileToRam, ShellCommands.Command.LoadFileToRam
                Device.CopyFileToRam()
            Case ShellCommands.Command.CopyRamToFile
                Device.CopyRamToFile()
            Case ShellCommands.Command.CopyRamToFlash
                Device.CopyRamToFlash()
            Case ShellCommands.Command.CopyFlashToRam
                Device.CopyFlashToRam()
            Case ShellCommands.Command.CopyFlashToFile
                Device.CopyFlashToFile()
            Case ShellCommands.Command.ExportUserDefinitions
                Device.ExportUserDefinitions()
            Case ShellCommands.Command.ImportUserDefinitions
                Device.ImportUserDefinitions()
            Case ShellCommands.Command.ExportUserDescriptions
                UserDescriptionsReport.ExportUserDescriptions(Me)
            Case ShellCommands.Command.ImportUserDescriptions
                UserDescriptionsReport.ImportUserDescriptions(Me)
            Case ShellCommands.Command.ExportMemory
                Device.ExportMemory()
            Case ShellCommands.Command.CopyMemoryToFile
                Device.CopyMemoryToFile()
            Case ShellCommands.Command.ImportMemoryFromFile
                Device.ImportMemoryFromFile()
            Case ShellCommands.Command.SaveInputAssignments
                Device.SaveInputAssignments()
            Case ShellCommands.Command.ImportInputAssignments
                Device.ImportInputAssignments()
            Case ShellCommands.Command.ImportNewInputAssignments
                Device.ImportNewInputAssignments()
            Case ShellCommands.Command.CompactRAM
                Device.CompactRamUserArea()
            Case ShellCommands.Command.RefreshPlugin
                Device.RefreshPlugin()
            Case ShellCommands.Command.SetSecurityLevel
                Device.SetSecurityLevel()
            Case ShellCommands.Command.SetState
                Device.SetControllerState()
            Case ShellCommands.Command.SaveCurrentState
                Device.SaveControllerState()
            Case ShellCommands.Command.AssociateFile
                ' The file name comes in context; CStr throws InvalidCastException if it holds
                ' something that cannot be converted to a string.
                Device.AssociateFile(CStr(context))
            Case ShellCommands.Command.Print, ShellCommands.Command.PrintPreview
                ' Nothing is printed without an active view; the Boolean below makes PrintPreview
                ' show the preview instead of printing.
                If ActiveView IsNot Nothing Then
                    Dim report As New SettingsReport(MainView, Me)
                    report.PrintView(ActiveView, command = ShellCommands.Command.PrintPreview)
                End If
            Case ShellCommands.Command.PrintController
                ' The controller report is built without needing an active view.
                Dim report As New SettingsReport(MainView, Me)
                report.GenerateControllerReport()
            Case ShellCommands.Command.ShowDebugMenu
                ' The flag is set before the menu is shown so the domain reports the menu as
                ' enabled while it is up.
                DebugMenuEnabled = True
                MainMDIViewController.ShowDebugMenu()
            Case Else
                ' Commands not listed are only logged, not raised as errors.
                log.InfoFormat("Shell command {0} is not handled by {1}", command, Me.GetType().Name)
        End Select
    End Sub
#End Region

#Region "IApplication: members passed on to the device"
    Public ReadOnly Property AlarmsDbReady As Boolean Implements IApplication.AlarmsDbReady
        Get
            ' This and the following pass-through members read the derived Device property on
            ' every call and hold no copy of their own.
            Return Device.AlarmsDbReady
        End Get
    End Property

    ''' <summary>True while the device has a connection to a controller (not to a settings file).</summary>
    Public ReadOnly Property IsConnected As Boolean Implements IApplication.IsConnected
        Get
            ' False when there is no connection and for a session on a file, whose
            ' ConnectionMethod is File.
            Return Connection IsNot Nothing AndAlso Connection.ConnectionParms.ConnectionMethod <> ConnectionMethod.File
        End Get
    End Property

    Public ReadOnly Property DeviceType As DeviceTypes Implements IApplication.DeviceType
        Get
            Return Device.DeviceType
        End Get
    End Property

    Public ReadOnly Property DeviceConfigFileName As String Implements IApplication.DeviceConfigFileName
        Get
            Return Device.DeviceConfigFileName
        End Get
    End Property

    Public ReadOnly Property DeviceLanguages As IEnumerable(Of String) Implements IApplication.DeviceLanguages
        Get
            Return Device.DeviceLanguages
        End Get
    End Property

    Public ReadOnly Property FileConfigName As String Implements IApplication.FileConfigName
        Get
            Return Device.FileConfigName
        End Get
    End Property

    Public ReadOnly Property FileConfigNamenPath As String Implements IApplication.FileConfigNamenPath
        Get
            Return Device.FileConfigNamenPath
        End Get
    End Property

    Public Property RAMConfigName As String Implements IApplication.RAMConfigName
        Get
            Return Device.RAMConfigName
        End Get
        Set(ByVal value As String)
            Device.RAMConfigName = value
        End Set
    End Property

    Public ReadOnly Property FlashConfigName As String Implements IApplication.FlashConfigName
        Get
            Return Device.FlashConfigName
        End Get
    End Property

    Public ReadOnly Property BlockList As App.BlockList Implements IApplication.BlockList
        Get
            Return Device.BlockList
        End Get
    End Property

    Public ReadOnly Property BlockList(ByVal configuration As ConfigType) As App.BlockList Implements IApplication.BlockList
        Get
            Return Device.BlockList(configuration)
        End Get
    End Property

    Public ReadOnly Property ProductInfo As App.ProductInfo Implements IApplication.ProductInfo
        Get
            Return Device.ProductInfo
        End Get
    End Property

    Public ReadOnly Property Connection As IConnection Implements IApplication.Connection
        Get
            Return Device.Connection
        End Get
    End Property

    Private _connectionParms As IConnectionParms
    Public Property ConnectionParms As IConnectionParms Implements IApplication.ConnectionParms
        Get
            ' The device's parameters win; _connectionParms is returned only while the device
            ' reports Nothing. The setter stores the value for InitializeDevice and gives it to
            ' the current device.
            Return If(Device.ConnectionParms, _connectionParms)
        End Get
        Set(ByVal value As IConnectionParms)
            _connectionParms = value
            Device.ConnectionParms = value
        End Set
    End Property

    Public ReadOnly Property RealTimeTask As Jobs.ReadMeteringPorts Implements IApplication.RealTimeTask
        Get
            Return Device.RealTimeTask
        End Get
    End Property

    Public ReadOnly Property ConfigFileOnly As Boolean Implements IApplication.ConfigFileOnly
        Get
            Return Device.ConfigFileOnly
        End Get
    End Property

    Public ReadOnly Property JobScheduler As Scheduler Implements IApplication.JobScheduler
        Get
            Return Device.JobScheduler
        End Get
    End Property

    Public ReadOnly Property Attentions As App.Attentions Implements IApplication.Attentions
        Get
            Return Device.Attentions
        End Get
    End Property

    Public ReadOnly Property TableOfTables As App.TableList Implements IApplication.TableOfTables
        Get
            Return Device.TableOfTables
        End Get
    End Property

    Public ReadOnly Property DeviceState As App.ControllerState Implements IApplication.DeviceState
        Get
            Return Device.DeviceState
        End Get
    End Property

    Public ReadOnly Property ControllerTitle As String Implements IApplication.ControllerTitle
        Get
            Return Device.ControllerTitle
        End Get
    End Property

    Public ReadOnly Property SecurityLevel As Integer Implements IApplication.SecurityLevel
        Get
            Return Device.SecurityLevel
        End Get
    End Property

    Public Sub SetAlarmsDbReadyFlag(ByVal value As Boolean) Implements IApplication.SetAlarmsDbReadyFlag
        Device.SetAlarmsDbReadyFlag(value)
    End Sub

    Public Function GetMemoryViewController() As App.MemoryViewController Implements IApplication.GetMemoryViewController
        Return Device.GetMemoryViewController()
    End Function

    Public Function SetControllerState(ByVal state As Basler.BESTCOMSPro.ccTool.DeviceState) As Basler.BESTCOMSPro.ccTool.DeviceState Implements IApplication.SetControllerState
        Return Device.SetControllerState(state)
    End Function

    Public Sub SetModifiedState(ByVal config As ConfigType) Implements IApplication.SetModifiedState
        Device.SetModifiedState(config)
    End Sub

    Public Function IsReadyToClose() As Boolean Implements IApplication.IsReadyToClose
        ' AndAlso short-circuits: views are validated first, and Device.CheckClose runs only when
        ' ValidateAllViews returns True; without a view controller the device alone decides.
        Return (_viewController Is Nothing OrElse _viewController.ValidateAllViews()) AndAlso Device.CheckClose()
    End Function

    Public Sub Disconnect() Implements IApplication.Disconnect
        ' Disconnect closes the whole plugin, which also disposes the domain when the close goes
        ' through.
        ClosePlugin()
    End Sub
#End Region

#Region "IApplication: members of the domain"
    ''' <summary>
    ''' The device database, read once. While it is being read (its object definitions make block
    ''' utilities that ask for it) this returns Nothing.
    ''' </summary>
    Public Function GetDatabase() As DB_Data Implements IApplication.GetDatabase
        If _database Is Nothing AndAlso Not _readingDatabase Then
            _readingDatabase = True
            Try
                ' DatabaseStrings, Nothing unless overridden, goes to the DB_Data constructor
                ' along with the domain.
                _database = New DB_Data(Me, DatabaseStrings)
            Finally
                ' Finally clears the flag even if the constructor throws, so _database stays
                ' Nothing and the next call tries again.
                _readingDatabase = False
            End Try
        End If
        Return _database
    End Function

    Public Function GetLanguageAbbr() As String Implements IApplication.GetLanguageAbbr
        ' Two-letter ISO code of the calling thread's UI culture, such as "en"; another thread can
        ' give a different answer.
        Return Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
    End Function

    Public Sub RefreshAlarmsIndicator() Implements IApplication.RefreshAlarmsIndicator
        If _viewController IsNot Nothing Then
            ' Reading Alarms creates the Alarms object on first use; without a view controller it
            ' is not read at all.
            _viewController.ShowAlarmsIndicator(Alarms.DisplayAlarmsIndicator())
        End If
    End Sub

    ''' <summary>
    ''' Between Begin and End, block assignment changes are gathered and reported once at the end.
    ''' </summary>
    Public Sub BeginBatchAssignmentUpdate() Implements IApplication.BeginBatchAssignmentUpdate
        ' Calls nest: Begin, Begin, a change, End, End raises BlockAssignmentChanged once, on the
        ' second End, with an empty block name.
        _batchAssignmentUpdates += 1
    End Sub

    Public Sub EndBatchAssignmentUpdate() Implements IApplication.EndBatchAssignmentUpdate
        ' An End without a matching Begin leaves the depth at zero instead of going negative; with
        ' nothing changed, no event is raised.
        If _batchAssignmentUpdates > 0 Then _batchAssignmentUpdates -= 1
        If _batchAssignmentUpdates = 0 AndAlso _batchAssignmentChanged Then
            _batchAssignmentChanged = False
            RaiseEvent BlockAssignmentChanged(String.Empty)
        End If
    End Sub

    Public Sub AddScreenProperties(ByVal screenID As String, ByVal screenProp As ScreenProperties) Implements IApplication.AddScreenProperties
        _screenProperties(screenID) = screenProp
    End Sub

    Public Function GetScreenProperties(ByVal screenID As String) As ScreenProperties Implements IApplication.GetScreenProperties
        Dim screenProp As ScreenProperties = Nothing
        ' An unknown screenID leaves screenProp as Nothing, which is returned.
        _screenProperties.TryGetValue(screenID, screenProp)
        Return screenProp
    End Function

    Public Sub DebugMenuVisibilityChanged(ByVal visible As Boolean) Implements IApplication.DebugMenuVisibilityChanged
        DebugMenuEnabled = visible
    End Sub

    Public Function GetFullRamRefreshInterval() As TimeSpan Implements IApplication.GetFullRamRefreshInterval
        ' The user setting is taken as milliseconds: 5000 gives five seconds.
        Return TimeSpan.FromMilliseconds(UserSettings.Get.Core.RAMRefreshInterval)
    End Function

    Public Function IsAttentionViewOpen(ByVal blockName As String) As Boolean Implements IApplication.IsAttentionViewOpen
        ' The attention view of a block is found by using the block name as the view name suffix.
        Return _viewController IsNot Nothing AndAlso _viewController.GetController("AttentionsViewController", TreeViewCollection.TreeViewLoadType.Settings, blockName) IsNot Nothing
    End Function

    ''' <summary>The block's attention view over its record, read from the device first (Frequency Response's Show Bode plot).</summary>
    Public Sub OpenAttentionView(ByVal blockName As String) Implements IApplication.OpenAttentionView
        ' The attentions are refreshed and GetDataForEvent is called with True on the block's
        ' document before the view opens, so the view starts from data just read.
        Attentions.RefreshAttentions()
        Dim eventDoc As App.IEventsDocument = Attentions.GetDocument(blockName)
        eventDoc.GetDataForEvent(blockName, True)
        OpenAttentionView(blockName, eventDoc)
    End Sub

    Public Sub OpenAttentionView(ByVal blockName As String, ByVal eventDoc As App.IEventsDocument) Implements IApplication.OpenAttentionView
        ' The domain must also implement IDeviceApp or CType throws InvalidCastException; a
        ' Nothing controller means no view opens.
        Dim controller As IAttentionController = CType(Me, IDeviceApp).GetAttentionViewController(eventDoc)
        If controller IsNot Nothing Then controller.Show(_owner, Me, eventDoc, blockName)
    End Sub

    Public Sub UpdateDeviceMRU(ByVal filename As String, Optional ByVal keyType As MRU_KeyType = MRU_KeyType.UserFolder) Implements IApplication.UpdateDeviceMRU
        ' The domain keeps no list itself; the shell handles DeviceMRUUpdated.
        RaiseEvent DeviceMRUUpdated(filename, keyType)
    End Sub

    Public ReadOnly Property PropertyBag As Dictionary(Of String, Object) Implements IApplication.PropertyBag
        Get
            ' The same dictionary is returned every time, so values stored by one caller are seen
            ' by every other.
            Return _propertyBag
        End Get
    End Property

    ''' <summary>The controllers of the open metering views.</summary>
    Public ReadOnly Property MeterControllers As BaseControllerCollection Implements IApplication.MeterControllers
        Get
            Return MainControllers(TreeViewCollection.TreeViewLoadType.Metering)
        End Get
    End Property

    ''' <summary>The controllers of the open settings views.</summary>
    Public ReadOnly Property SettingControllers As BaseControllerCollection Implements IApplication.SettingControllers
        Get
            Return MainControllers(TreeViewCollection.TreeViewLoadType.Settings)
        End Get
    End Property

    Private Function MainControllers(ByVal viewType As TreeViewCollection.TreeViewLoadType) As BaseControllerCollection
        Dim controller As BaseMainMDIViewController = TryCast(_viewController, BaseMainMDIViewController)
        ' Before initialization, or when the view controller is not a BaseMainMDIViewController, a
        ' new empty collection is returned, so adding to it changes nothing.
        If controller Is Nothing Then Return New BaseControllerCollection()
        ' Metering returns the controller's metering controllers; every other view type returns
        ' its settings controllers.
        Return If(viewType = TreeViewCollection.TreeViewLoadType.Metering, controller.MeteringControllers, controller.SettingControllers)
    End Function

    Public ReadOnly Property IsClosing As Boolean Implements IApplication.IsClosing
        Get
            Return _isClosing
        End Get
    End Property

    ''' <summary>Set by the plugin start-up from the shell.</summary>
    Public Property MainShellVersion As String Implements IApplication.MainShellVersion

    Public ReadOnly Property TestMethods As List(Of CustomDebugMenu.AppSpecificDebugMenuItem) Implements IApplication.TestMethods
        Get
            ' The same list is returned every time, so items added to it stay for as long as the
            ' domain lives.
            Return _testMethods
        End Get
    End Property

    Public Property DebugMenuEnabled As Boolean Implements IApplication.DebugMenuEnabled

    Public ReadOnly Property Dac As BaseDac Implements IApplication.Dac
        Get
            ' Created on first read; OnInitializationComplete gives it the domain and database
            ' path through InitializeBaseDac.
            If _dac Is Nothing Then _dac = New BaseDac()
            Return _dac
        End Get
    End Property

    Public ReadOnly Property MainView As MainMDIView Implements IApplication.MainView
        Get
            Dim controller As BaseMainMDIViewController = TryCast(_viewController, BaseMainMDIViewController)
            ' Nothing until OnInitializationComplete has set a view controller of type
            ' BaseMainMDIViewController.
            Return If(controller Is Nothing, Nothing, controller.View)
        End Get
    End Property

    Public Property ID As String Implements IApplication.ID

    Public ReadOnly Property Alarms As Alarms Implements IApplication.Alarms
        Get
            ' Created on first read with the current Device; Pause, Resume and Dispose use _alarms
            ' directly so they never create it.
            If _alarms Is Nothing Then _alarms = New Alarms(Me, Device)
            Return _alarms
        End Get
    End Property

    Public Sub AddEventToEventQueue(ByVal message As String) Implements IApplication.AddEventToEventQueue
        ' Both event queue methods write straight to the EventUtils event log; the device's
        ' OnAddEventToLog also lands here.
        EventUtils.AddEventToEventLog(message)
    End Sub

    Public Sub AddExceptionToEventQueue(ByVal ex As Exception, ByVal addStackTrace As Boolean) Implements IApplication.AddExceptionToEventQueue
        EventUtils.AddExceptionToEventLog(ex, addStackTrace)
    End Sub

    Public Sub OnConfigChanged(ByVal newConfig As ConfigType, ByVal context As Object) Implements IApplication.OnConfigChanged
        ' Configuration changes reach the views only once a view controller exists.
        If _viewController IsNot Nothing Then _viewController.OnConfigurationChanged(newConfig, context)
    End Sub

    Public Sub RefreshMainView() Implements IApplication.RefreshMainView
        ' The device's OnRefreshDisplay arrives here; without a view controller nothing is
        ' redrawn.
        If _viewController IsNot Nothing Then _viewController.UpdateAllViews()
    End Sub

    Public Property ActiveView As BaseView Implements IApplication.ActiveView

    Public Property PopupMessageOwner As Form Implements IApplication.PopupMessageOwner

    Public ReadOnly Property MainShell As Form Implements IApplication.MainShell
        Get
            Return _owner
        End Get
    End Property

    Public ReadOnly Property AutoRefreshController As AutoRefreshController Implements IApplication.AutoRefreshController
        Get
            Return _autoRefreshController
        End Get
    End Property

    Public Property IsPrinting As Boolean Implements IApplication.IsPrinting
#End Region

#Region "Device and view events"
    Private Sub Device_OnBlockAssignmentChanged(ByVal blockName As String)
        ' Inside a batch only the flag is set and the block name is dropped;
        ' EndBatchAssignmentUpdate reports the batch once.
        If _batchAssignmentUpdates > 0 Then
            _batchAssignmentChanged = True
        Else
            RaiseEvent BlockAssignmentChanged(blockName)
        End If
    End Sub

    ''' <summary>Save As gives a file session a new file name: the caption names it.</summary>
    Private Sub Device_OnAssignmentChanged()
        Dim controller As BaseMainMDIViewController = TryCast(_viewController, BaseMainMDIViewController)
        ' Only a BaseMainMDIViewController has its caption set; any other view controller keeps
        ' its caption as it is.
        If controller IsNot Nothing Then controller.SetFormCaption()
    End Sub

    Private Sub Device_OnConfigFileChanged(ByVal configFileName As String)
        RaiseEvent ConfigFileChanged(configFileName)
    End Sub

    Private Sub Device_OnNewAlarms()
        ' The indicator is updated before OnNewAlarm is raised, so handlers see it already
        ' changed.
        RefreshAlarmsIndicator()
        RaiseEvent OnNewAlarm()
    End Sub

    Private Sub Device_OnNewEvents(ByVal attnCount As Integer)
        ' The attentions indicator is shown for any count above zero and hidden at zero.
        If _viewController IsNot Nothing Then _viewController.ShowAttentionsIndicator(attnCount > 0)
    End Sub

    Private Sub Device_OnStateChange(ByVal newState As App.ControllerState)
        If _viewController IsNot Nothing Then
            ' The view controller hears the new state before the connection status is set from the
            ' same state.
            _viewController.OnStateChanged(newState)
            _viewController.SetConnectionStatus(newState)
        End If
    End Sub

    Private Sub Device_OnSecurityLevelChanged(ByVal newSecurityLevel As Integer)
        If _viewController IsNot Nothing Then _viewController.OnSecurityLevelChanged(newSecurityLevel)
    End Sub

    ''' <summary>The device asks for a file to open: the user chooses it.</summary>
    Private Sub Device_OnOpenFileDialog(ByVal args As ccTool.Events.FileDialogArgs)
        ' The dialog is filled from args and disposed by Using after ShowFileDialog has copied the
        ' answers back.
        Using dialog As New OpenFileDialog With {.Filter = args.Filter, .Title = args.Title, .CheckPathExists = args.CheckPathExists, .FileName = args.FileName}
            ShowFileDialog(dialog, args)
        End Using
    End Sub

    ''' <summary>The device asks for a file to save to: the user chooses it.</summary>
    Private Sub Device_OnSaveFileDialog(ByVal args As ccTool.Events.FileDialogArgs)
        ' The save dialog also takes OverwritePrompt from args; the other settings match the open
        ' dialog.
        Using dialog As New SaveFileDialog With {.Filter = args.Filter, .Title = args.Title, .OverwritePrompt = args.OverwritePrompt, .CheckPathExists = args.CheckPathExists, .FileName = args.FileName}
            ShowFileDialog(dialog, args)
        End Using
    End Sub

    Private Sub ShowFileDialog(ByVal dialog As FileDialog, ByVal args As ccTool.Events.FileDialogArgs)
        ' The device reads the answer from args after the event returns: Result, the file name
        ' (copied back even when the user cancels) and FilterIndex, which FileDialog counts from
        ' 1.
        args.Result = dialog.ShowDialog(_owner)
        args.FileName = dialog.FileName
        args.FilterIndex = dialog.FilterIndex
    End Sub

    ''' <summary>The device's messages are shown owned by PopupMessageOwner (the wait view while a file loads); the user's choice goes back in args.Result.</summary>
    Private Sub Device_OnShowMessageBox(ByVal args As ccTool.Events.MessageBoxEventArgs)
        ' The title is fixed; the prompt, buttons and icon come from the device.
        args.Result = CustomMessageBoxController.ShowMessage(PopupMessageOwner, args.Prompt, String.Empty, "BESTCOMS™Pro Message", args.Buttons, args.Icon, False, True)
    End Sub

    Private Sub _viewController_MainMDIViewActivated() Handles _viewController.MainMDIViewActivated
        ' A file session is reported as not connected, since IsConnected is False for the File
        ' method.
        RaiseEvent MainViewActivated(IsConnected)
    End Sub

    Private Sub _viewController_MainMDIViewClosing(ByVal e As CancelEventArgs) Handles _viewController.MainMDIViewClosing
        RaiseEvent MainViewClosing(e)
        ' A window closed by its own close box has had ClosePlugin, and so Dispose, already.
        If Not e.Cancel AndAlso Not _disposed Then
            ' A close that goes ahead stops auto-refresh and alarm import while the window closes;
            ' with the flag set, a later ClosePlugin returns at once.
            _isClosing = True
            PauseRealTimeTasks()
        End If
    End Sub
#End Region

#Region "IDisposable"
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Releases in this order: auto-refresh, alarms, view controller, Dac, database, then the
        ' derived DestroyObjects hook; objects never created are skipped. With disposing False
        ' nothing is released, but the domain is still marked disposed.
        If Not _disposed AndAlso disposing Then
            _autoRefreshController.Dispose()
            If _alarms IsNot Nothing Then _alarms.Dispose()
            If _viewController IsNot Nothing Then _viewController.Destroy()
            If _dac IsNot Nothing Then _dac.Dispose()
            If _database IsNot Nothing Then _database.Dispose()
            DestroyObjects()
        End If
        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' SuppressFinalize keeps the runtime from calling a finalizer for this object after
        ' Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
