' Drives the main MDI window of a device plugin. It builds the window and fills the metering and
' settings explorer trees from the application's data access object. For each tree item the user
' picks, it opens a controller and a docked view. It also passes configuration, security-level and
' state notifications on to every open controller. Open controllers live in two collections, one
' per dock panel, and are found by the tree address that each view carries in its Tag. Initialize
' must run first, because nearly every member reaches App, View and the tree data it sets up;
' Destroy or Dispose tears all of it down. Workspaces are saved by writing the panel layouts,
' general layout and per-view properties to temp files, merging them into one gzipped Base64 XML
' document, and restoring them by the reverse path inside a wait dialog.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml
Imports System.Reflection
Imports System.Drawing
Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking
Imports DevExpress.XtraTreeList
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

''' <summary>
''' Derived classes supply the device-specific behaviour by overriding the Overridable members.
''' Examples are TreeItemEnabled to filter explorer items, InitTreeView to pass an application
''' style, and the GetController/OpenNewView pairs to change how views are found or created.
''' </summary>
Public MustInherit Class BaseMainMDIViewController
    Implements IMainMDIViewController, IDisposable

    ''' <summary>
    ''' These values are written straight into the connection status item's ImageIndex, so each
    ''' number must match a position in that item's image list.
    ''' </summary>
    Protected Enum ConnStatus
        None = 0
        Offline = 15
        Online = 13
        Connecting = 14
    End Enum

    ''' <summary>
    ''' These captions are computed once, when the instance is constructed. SetConnectionStatus
    ''' appends the device state text to them, and derived classes read them through the upper-case
    ''' properties further down.
    ''' </summary>
    Private ReadOnly STATUS_OFFLINE As String = ml_string(118, "OFFLINE")
    Private ReadOnly STATUS_ONLINE As String = ml_string(319, "ONLINE")
    Private ReadOnly STATUS_CONNECTING As String = ml_string(320, "CONNECTING...")

#Region "Events"

    ''' <summary>
    ''' MainMDIViewActivated is raised from the window's Activated handler. MainMDIViewClosing is
    ''' raised either at the end of the FormClosing shutdown, or directly by CloseMainMDIView when
    ''' no window exists.
    ''' </summary>
    Public Event MainMDIViewActivated() Implements IMainMDIViewController.MainMDIViewActivated
    Public Event MainMDIViewClosing(ByVal e As System.ComponentModel.CancelEventArgs) Implements IMainMDIViewController.MainMDIViewClosing

#End Region

#Region "Fields"

    ''' <summary>
    ''' This is the application object that supplies tree data, controllers, device state, security
    ''' level and the shell command sink. Initialize sets it and InitializeBase sets it again, and
    ''' most members assume it is not Nothing.
    ''' </summary>
    Private WithEvents _app As IApplication
    ''' <summary>
    ''' Both tree collections are taken from App.Dac in InitializeBase. They are indexed by tree
    ''' address, as the explorer selection handler shows, and their Values are walked in order to
    ''' rebuild the explorers and to resolve controller names.
    ''' </summary>
    Private _meteringTreeData As TreeViewCollection
    Private _settingsTreeData As TreeViewCollection
    ''' <summary>
    ''' These hold the controllers of the open metering and settings views. Destroy disposes both
    ''' collections and sets them to Nothing, so after Destroy the properties that expose them
    ''' return Nothing.
    ''' </summary>
    Private _meteringControllers As New BaseControllerCollection
    Private _settingControllers As New BaseControllerCollection
    ''' <summary>
    ''' Both flags are stored only to be passed to View.SetFormCaption on every caption refresh.
    ''' </summary>
    Private _inBetaMode As Boolean
    Private _showBetaString As Boolean
    ''' <summary>
    ''' These track the last activated BaseView in each panel. They are set by the ViewActivated
    ''' handler and disposed in Destroy.
    ''' </summary>
    Private _activeMeterView As BaseView
    Private _activeSettingsView As BaseView
    ''' <summary>
    ''' While this is True, ToggleMeteringPanel and ToggleSettingsPanel return immediately.
    ''' RestoreWorkspace holds it True while panel layouts are rebuilt, and
    ''' RestoreGeneralWorkspaceOptions lowers it only for the moment it applies the saved panel
    ''' visibility.
    ''' </summary>
    Private _ignorePanelToggle As Boolean
    ''' <summary>
    ''' Only ever read and written through the Initialized property, whose setter also switches the
    ''' application's auto-refresh.
    ''' </summary>
    Private _initialized As Boolean
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses further down receive the window's events.
    ''' </summary>
    Protected WithEvents _mainMDIView As MainMDIView
    Private _log As TracerX.Logger
    ''' <summary>
    ''' This is True from the start of a FormClosing shutdown until that shutdown is cancelled.
    ''' While it is set, the notification fan-outs, connection status updates and visibility-driven
    ''' panel toggles are skipped.
    ''' </summary>
    Private _ClosingMainMDI As Boolean

#End Region

#Region "Delegates"

    ''' <summary>
    ''' These delegates let OpenNewView and SetConnectionStatus call themselves again through
    ''' Control.Invoke on the window's thread. Their signatures must match the methods they wrap.
    ''' </summary>
    Private Delegate Sub OpenNewViewDelegate(ByVal treeItem As TreeViewCollection.TreeViewItem, ByVal viewType As TreeViewCollection.TreeViewLoadType)
    Private Delegate Sub OpenNewViewDelegate1(ByVal controllerName As String, ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal viewNameSuffix As String)
    Private Delegate Sub SetConnectionStatusDelegate(ByVal status As ccTool.App.ControllerState)

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Does nothing; an instance becomes usable only after Initialize has supplied the application
    ''' and created the window.
    ''' </summary>
    Protected Sub New()
    End Sub

#End Region

#Region "Properties"

    Protected Friend ReadOnly Property App() As IApplication
        Get
            Return _app
        End Get
    End Property

    ''' <summary>
    ''' Reached by the shutdown handler and by the guards in the notification, status and visibility
    ''' handlers.
    ''' </summary>
    Protected Property ClosingMainMDI As Boolean
        Get
            Return _ClosingMainMDI
        End Get
        Set(value As Boolean)
            _ClosingMainMDI = value
        End Set
    End Property

    ''' <summary>
    ''' The setter switches App.AutoRefreshController on or off together with the flag.
    ''' OpenWorkspace therefore pauses refreshing by setting it False and resumes it in a Finally.
    ''' Setting it requires App to be assigned.
    ''' </summary>
    Private Property Initialized() As Boolean
        Get
            Return _initialized
        End Get
        Set(ByVal value As Boolean)
            _initialized = value
            App.AutoRefreshController.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the logger.
    ''' </summary>
    Protected ReadOnly Property Log() As TracerX.Logger
        Get
            ' Before Initialize there is no product information, so the process-wide current
            ' logger is returned. After that, a logger named after the controller type is created
            ' once and cached; for example, type X gives the name X::BaseMainMDIViewController.
            If _app Is Nothing Then
                Return TracerX.Logger.Current
            Else
                If _log Is Nothing Then
                    _log = TracerX.Logger.GetLogger(String.Format("{0}::BaseMainMDIViewController", App.ProductInfo.ControllerType))
                End If
                Return _log
            End If
        End Get
    End Property

    Protected ReadOnly Property MeteringTreeData() As TreeViewCollection
        Get
            Return _meteringTreeData
        End Get
    End Property

    ''' <summary>
    ''' These upper-case accessors expose the three fixed status captions to derived classes.
    ''' </summary>
    Protected ReadOnly Property ONLINE_STATUS() As String
        Get
            Return STATUS_ONLINE
        End Get
    End Property

    Protected ReadOnly Property OFFLINE_STATUS() As String
        Get
            Return STATUS_OFFLINE
        End Get
    End Property
    Protected ReadOnly Property CONNECTING_STATUS() As String
        Get
            Return STATUS_CONNECTING
        End Get
    End Property

    Protected ReadOnly Property SettingsTreeData() As TreeViewCollection
        Get
            Return _settingsTreeData
        End Get
    End Property

    Protected ReadOnly Property ActiveMeterView() As BaseView
        Get
            Return _activeMeterView
        End Get
    End Property

    Protected ReadOnly Property ActiveSettingsView() As BaseView
        Get
            Return _activeSettingsView
        End Get
    End Property

    ''' <summary>
    ''' Friend access lets other classes in the assembly read the open controllers directly. Destroy
    ''' leaves these returning Nothing.
    ''' </summary>
    Protected Friend ReadOnly Property MeteringControllers() As BaseControllerCollection
        Get
            Return _meteringControllers
        End Get
    End Property

    Protected Friend ReadOnly Property SettingControllers() As BaseControllerCollection
        Get
            Return _settingControllers
        End Get
    End Property

    ''' <summary>
    ''' Returns the same window as _mainMDIView. It is Nothing before Initialize and after Destroy.
    ''' </summary>
    Protected Friend ReadOnly Property View() As MainMDIView
        Get
            Return _mainMDIView
        End Get
    End Property

#End Region

#Region "Methods"

#Region "Public"

    ''' <summary>
    ''' When a window exists, closing it goes through _mainMDIView_FormClosing, which does the
    ''' shutdown and raises MainMDIViewClosing itself. Without a window the event is raised directly
    ''' with a new, uncancelled CancelEventArgs, so listeners still run their close path.
    ''' </summary>
    Public Sub CloseMainMDIView() Implements IMainMDIViewController.CloseMainMDIView
        Log.Verbose("BaseMainMDIViewController::CloseMainMDIView")

        If (_mainMDIView IsNot Nothing) Then
            _mainMDIView.Close()
        Else
            Dim e As New CancelEventArgs()
            RaiseEvent MainMDIViewClosing(e)
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Handlers are detached first so that no menu click or view event reaches a
    ''' controller being torn down. Next, every controller's Destroy runs while the collections
    ''' still exist. Only then are the collections, tree data, active views and window disposed and
    ''' cleared.
    ''' </summary>
    Public Sub Destroy() Implements IMainMDIViewController.Destroy
        Log.Verbose("BaseMainMDIViewController::Destroy")

        RemoveEventHandlers()
        DestroyControllers()

        If Not _meteringTreeData Is Nothing Then
            _meteringTreeData.Dispose()
            _meteringTreeData = Nothing
        End If

        If Not _settingsTreeData Is Nothing Then
            _settingsTreeData.Dispose()
            _settingsTreeData = Nothing
        End If

        If Not _meteringControllers Is Nothing Then
            _meteringControllers.Dispose()
            _meteringControllers = Nothing
        End If

        If Not _settingControllers Is Nothing Then
            _settingControllers.Dispose()
            _settingControllers = Nothing
        End If

        If Not _activeMeterView Is Nothing Then
            _activeMeterView.Dispose()
            _activeMeterView = Nothing
        End If

        If Not _activeSettingsView Is Nothing Then
            _activeSettingsView.Dispose()
            _activeSettingsView = Nothing
        End If

        If Not _mainMDIView Is Nothing Then
            _mainMDIView.Dispose()
            _mainMDIView = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Scans the chosen tree for the first item whose controller name and view-name suffix both
    ''' match exactly. The suffix defaults to empty, so an item that has a suffix is found only when
    ''' that suffix is passed. The match is handed to the tree-item overload, which returns only an
    ''' already open controller. Any viewType other than Metering searches the settings tree.
    ''' </summary>
    Public Overridable Function GetController( _
                                ByVal controllerName As String, _
                                ByVal viewType As TreeViewCollection.TreeViewLoadType, _
                                Optional ByVal viewNameSuffix As String = "") _
                                    As BaseController _
                        Implements IMainMDIViewController.GetController
        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
            For Each treeItem As TreeViewCollection.TreeViewItem In MeteringTreeData.Values
                If treeItem.ControllerName = controllerName AndAlso treeItem.ViewNameSuffix = viewNameSuffix Then
                    Return GetController(treeItem, viewType)
                End If
            Next
        Else
            For Each treeItem As TreeViewCollection.TreeViewItem In SettingsTreeData.Values
                If treeItem.ControllerName = controllerName AndAlso treeItem.ViewNameSuffix = viewNameSuffix Then
                    Return GetController(treeItem, viewType)
                End If
            Next
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Get the controller specified by the TreeViewItem
    ''' </summary>
    ''' <returns>BaseController or nothing if BaseController is not found</returns>
    ''' <remarks>Sets the view to view if it exists</remarks>
    Public Overridable Function GetController( _
                   ByVal treeItem As TreeViewCollection.TreeViewItem, _
                   ByVal viewType As TreeViewCollection.TreeViewLoadType _
               ) As BaseController Implements IMainMDIViewController.GetController
        ' Finds an open controller by comparing its view's Tag text with the item's tree address.
        ' The view that is found is activated as a side effect. A result of Nothing means no view
        ' is open for that item, not that the item is unknown.
        Dim applicableControllers As ICollection

        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
            applicableControllers = MeteringControllers.Controllers
        ElseIf viewType = TreeViewCollection.TreeViewLoadType.Settings Then
            applicableControllers = SettingControllers.Controllers
        Else
            applicableControllers = Nothing
        End If

        For Each controller As BaseController In applicableControllers
            If controller.View IsNot Nothing AndAlso controller.View.Tag.ToString() = treeItem.TreeAddress Then
                controller.View.Activate()
                Return controller
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: fields are set, the window is created with layout suspended,
    ''' the view is bound to this controller, and the caption is set (this needs both App and View).
    ''' Then the status bar and float window factories are configured, and InitializeBase wires
    ''' events and fills the trees before layout resumes. Setting Initialized last turns on
    ''' auto-refresh only once everything is wired.
    ''' </summary>
    Public Overridable Sub Initialize( _
                                        ByVal app As IApplication, _
                                        ByVal inBetaMode As Boolean, _
                                        ByVal showBetaString As Boolean _
            ) Implements IMainMDIViewController.Initialize

        _app = app
        _inBetaMode = inBetaMode
        _showBetaString = showBetaString

        _mainMDIView = New MainMDIView
        _mainMDIView.SuspendLayout()

        View.Initialize(Me)
        Log.VerboseFormat("Device type determined to be {0}", app.DeviceName)
        SetFormCaption()

        ' The status bar first shows the connection parameters; UpdateControllerDisplayStatus
        ' later replaces this with the controller title.
        _mainMDIView.uiControllerType.Caption = app.ConnectionParms.ToString()
        View.uiSettingsDockPanel.Theme.Extender.FloatWindowFactory = New FloatWindowFactory
        View.uiMeteringDockPanel.Theme.Extender.FloatWindowFactory = New FloatWindowFactory

        ' Runs before ResumeLayout, so the explorer trees and menus are filled while the window's
        ' layout is still suspended.
        InitializeBase(app)
        _mainMDIView.ResumeLayout()

        Initialized = True
    End Sub

    ''' <summary>
    ''' Passes the change to every metering controller, then every settings controller. The indices
    ''' run downward from the end, so removing the current entry during the call does not shift the
    ''' entries still to be visited. Entries that are not BaseController are skipped. The whole
    ''' fan-out is skipped during shutdown, and an exception ends the remaining notifications and is
    ''' only logged.
    ''' </summary>
    Protected Overridable Sub OnConfigurationChanged(ByVal newConfig As ConfigType, ByVal context As Object) Implements IMainMDIViewController.OnConfigurationChanged
        If Not ClosingMainMDI Then
            Try
                Dim controller As BaseController

                ' Update each metering screen
                For idx As Integer = MeteringControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(MeteringControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnConfigurationChanged(newConfig, context)
                    End If
                Next

                ' Update each settings screen
                For idx As Integer = SettingControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(SettingControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnConfigurationChanged(newConfig, context)
                    End If
                Next
            Catch ex As Exception
                Log.Error(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other fan-outs, this one walks the collections forward with For Each and is not
    ''' gated on ClosingMainMDI. The first exception ends the remaining notifications and is logged.
    ''' </summary>
    Protected Overridable Sub OnNotifyPluginClosing() Implements IMainMDIViewController.OnNotifyPluginClosing
        Try
            For Each controller As BaseController In MeteringControllers.Controllers
                controller.OnNotifyPluginClosing()
            Next

            For Each controller As BaseController In SettingControllers.Controllers
                controller.OnNotifyPluginClosing()
            Next
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same downward fan-out, then refreshes the status bar and caption.
    ''' UpdateMenuItemState runs outside the Try, so menu visibility follows the new level even if a
    ''' controller threw.
    ''' </summary>
    Protected Overridable Sub OnSecurityLevelChanged(ByVal newSecurityLevel As Integer) Implements IMainMDIViewController.OnSecurityLevelChanged
        If Not ClosingMainMDI Then
            Try
                Dim controller As BaseController

                ' Update each metering screen
                For idx As Integer = MeteringControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(MeteringControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnSecurityLevelChanged(newSecurityLevel)
                    End If
                Next

                ' Update each settings screen
                For idx As Integer = SettingControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(SettingControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnSecurityLevelChanged(newSecurityLevel)
                    End If
                Next
                UpdateControllerDisplayStatus()
            Catch ex As Exception
                Log.Error(ex)
            End Try

            UpdateMenuItemState()
        End If
    End Sub

    ''' <summary>
    ''' Passes the new device state to every open controller, then recomputes menu enabled states,
    ''' because many items depend on App.IsConnected and the device state.
    ''' </summary>
    Protected Overridable Sub OnStateChanged(ByVal newState As ccTool.App.ControllerState) Implements IMainMDIViewController.OnStateChanged
        If Not ClosingMainMDI Then
            Try
                Dim controller As BaseController

                ' Update each metering screen
                For idx As Integer = MeteringControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(MeteringControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnStateChanged(newState)
                    End If
                Next

                ' Update each settings screen
                For idx As Integer = SettingControllers.Controllers.Count - 1 To 0 Step -1
                    controller = TryCast(SettingControllers.Controllers(idx), BaseController)

                    If Not controller Is Nothing Then
                        controller.OnStateChanged(newState)
                    End If
                Next
            Catch ex As Exception
                Log.Error(ex)
            End Try

            UpdateMenuItemState()
        End If
    End Sub

    ''' <summary>
    ''' First moves itself onto the window's thread if needed. The application builds the controller
    ''' from the item's controller name. The cast means the created controller must be a
    ''' BaseDataController, or an InvalidCastException is raised to the caller. The controller is
    ''' initialized with the item before it is added and shown as a tabbed document; any type other
    ''' than Metering goes to the settings panel.
    ''' </summary>
    Protected Overridable Sub OpenNewView(ByVal treeItem As TreeViewCollection.TreeViewItem, _
                                ByVal viewType As TreeViewCollection.TreeViewLoadType) Implements IMainMDIViewController.OpenNewView
        If Not View Is Nothing AndAlso View.InvokeRequired Then
            View.Invoke(New OpenNewViewDelegate(AddressOf OpenNewView), treeItem, viewType)
            Return
        End If

        Dim controller As BaseController = _app.CreateController(treeItem.ControllerName, viewType)
        CType(controller, BaseDataController).Initialize(_app, treeItem)

        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
            MeteringControllers.Add(controller)
            controller.View.Show(_mainMDIView.uiMeteringDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
        Else
            SettingControllers.Add(controller)
            controller.View.Show(_mainMDIView.uiSettingsDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
        End If
    End Sub

    ''' <summary>
    ''' Resolves the name and suffix to the first matching tree item and opens a new view for it.
    ''' Unlike the explorer selection path, it does not first check for an already open view of that
    ''' item. If nothing matches, nothing happens.
    ''' </summary>
    Protected Overridable Sub OpenNewView(ByVal controllerName As String, _
                                ByVal viewType As TreeViewCollection.TreeViewLoadType, _
                                Optional viewNameSuffix As String = "") Implements IMainMDIViewController.OpenNewView
        If Not View Is Nothing AndAlso View.InvokeRequired Then
            View.Invoke(New OpenNewViewDelegate1(AddressOf OpenNewView), controllerName, viewType, viewNameSuffix)
            Return
        End If

        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
            For Each treeItem As TreeViewCollection.TreeViewItem In MeteringTreeData.Values
                If treeItem.ControllerName = controllerName AndAlso treeItem.ViewNameSuffix = viewNameSuffix Then
                    OpenNewView(treeItem, viewType)
                    Exit For
                End If
            Next
        Else
            For Each treeItem As TreeViewCollection.TreeViewItem In SettingsTreeData.Values
                If treeItem.ControllerName = controllerName AndAlso treeItem.ViewNameSuffix = viewNameSuffix Then
                    OpenNewView(treeItem, viewType)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the status bar text with the controller title and rebuilds the window caption from
    ''' the current App values.
    ''' </summary>
    Protected Sub UpdateControllerDisplayStatus() Implements IMainMDIViewController.UpdateControllerDisplayStatus
        _mainMDIView.uiControllerType.Caption = App.ControllerTitle
        SetFormCaption()
    End Sub

    ''' <summary>
    ''' Both indicator methods ignore the call when no window exists, for example after Destroy.
    ''' </summary>
    Protected Sub ShowAlarmsIndicator(ByVal showIndicator As Boolean) Implements IMainMDIViewController.ShowAlarmsIndicator
        If Not _mainMDIView Is Nothing Then
            _mainMDIView.ShowAlarmsIndicator(showIndicator)
        End If
    End Sub

    Protected Sub ShowAttentionsIndicator(ByVal showIndicator As Boolean) Implements IMainMDIViewController.ShowAttentionsIndicator
        If Not _mainMDIView Is Nothing Then
            _mainMDIView.ShowAttentionsIndicator(showIndicator)
        End If
    End Sub

    ''' <summary>
    ''' The final visibility of the debug menu is whatever UpdateMenuItemState then computes from
    ''' App.DebugMenuEnabled and developer mode.
    ''' </summary>
    Public Sub ShowDebugMenu() Implements IMainMDIViewController.ShowDebugMenu
        _mainMDIView.uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        UpdateMenuItemState()
    End Sub

    ''' <summary>
    ''' Stops at the first controller whose Validate returns False, so the controllers after it are
    ''' not validated. Settings controllers are checked only if every metering controller passed.
    ''' With no open views the result is True. OpenWorkspace uses this to refuse loading a workspace
    ''' while a view does not validate.
    ''' </summary>
    Public Function ValidateAllViews() As Boolean Implements IMainMDIViewController.ValidateAllViews
        Log.Info("ValidateAllViews")

        Dim allValid As Boolean = True

        For Each controller As BaseController In MeteringControllers.Controllers
            If Not controller.Validate() Then
                allValid = False
                Exit For
            End If
        Next

        If (allValid) Then
            For Each controller As BaseController In SettingControllers.Controllers
                If Not controller.Validate() Then
                    allValid = False
                    Exit For
                End If
            Next
        End If

        Return allValid
    End Function

    ''' <summary>
    ''' The caption joins device name, controller title and connection parameters with dashes; for
    ''' example, device D, title T and connection C give D - T - C. The view also receives the
    ''' configuration file name and the beta flags.
    ''' </summary>
    Friend Sub SetFormCaption()
        Dim newCaption As String

        newCaption = String.Format("{0} - {1} - {2}", App.DeviceName, App.ControllerTitle, App.ConnectionParms.ToString())
        View.SetFormCaption(newCaption, App.DeviceConfigFileName, _inBetaMode, _showBetaString)
    End Sub

    ''' <summary>
    ''' Rebuilds the settings explorer first and then the metering explorer, each through the
    ''' overridable InitTreeView.
    ''' </summary>
    Public Overridable Sub UpdateTreeViews()
        InitTreeView(SettingsTreeData, TreeViewCollection.TreeViewLoadType.Settings)
        InitTreeView(MeteringTreeData, TreeViewCollection.TreeViewLoadType.Metering)
    End Sub

    ''' <summary>
    ''' Asks every open view's controller to refresh through its thread-safe path, settings before
    ''' metering, walking each collection from the end.
    ''' </summary>
    Public Sub UpdateAllViews() Implements IMainMDIViewController.UpdateAllViews
        For Settings As Integer = SettingControllers.Controllers.Count - 1 To 0 Step -1
            CType(SettingControllers.Controllers(Settings), BaseController).UpdateScreenThreadSafe()
        Next

        For Metering As Integer = MeteringControllers.Controllers.Count - 1 To 0 Step -1
            CType(MeteringControllers.Controllers(Metering), BaseController).UpdateScreenThreadSafe()
        Next
    End Sub

    ''' <summary>
    ''' Flips the metering panel and keeps the menu check in step. If hiding it would leave the
    ''' settings panel unchecked too, the settings menu item is clicked, so the other panel is
    ''' brought back rather than leaving both hidden. Nothing happens while _ignorePanelToggle is
    ''' set.
    ''' </summary>
    Public Sub ToggleMeteringPanel() Implements IMainMDIViewController.ToggleMeteringPanel
        If Not _ignorePanelToggle Then
            With View
                ' Toggle the visibility of the Metering panel
                .uiMeteringPanel.Visible = Not .uiMeteringPanel.Visible

                ' Set the menu checkmark based on the panels updated visibility
                If .uiMeteringPanel.Visible Then
                    .uiViewShowMeteringPanel.Checked = True
                Else
                    .uiViewShowMeteringPanel.Checked = False

                    ' Ensure at least one panel remains visible
                    If (Not .uiViewShowSettingsPanel.Checked) Then
                        .uiViewShowSettingsPanel.PerformClick()
                    End If
                End If
                ' The splitter can be used only while both panels are visible.
                .uiSplitter.Enabled = .uiMeteringPanel.Visible And .uiSettingsPanel.Visible
            End With
        End If
    End Sub

    ''' <summary>
    ''' Besides visibility, this changes how the metering panel docks. With settings shown it docks
    ''' to the top and shares the space through the splitter; with settings hidden it fills the
    ''' whole area. If both panels would end up hidden, the metering menu item is clicked to bring
    ''' that panel back.
    ''' </summary>
    Public Sub ToggleSettingsPanel() Implements IMainMDIViewController.ToggleSettingsPanel
        If Not _ignorePanelToggle Then
            With View
                ' Toggle the visibility of the settings panel
                .uiSettingsPanel.Visible = Not .uiSettingsPanel.Visible

                ' Set the menu checkmark based on the panels updated visibility
                If .uiSettingsPanel.Visible Then
                    .uiViewShowSettingsPanel.Checked = True
                    .uiMeteringPanel.Dock = DockStyle.Top
                    .uiSplitter.Enabled = .uiMeteringPanel.Visible
                    Trace.WriteLine(String.Format("uiSplitter.Enabled = {0}", .uiSplitter.Enabled))
                Else
                    .uiViewShowSettingsPanel.Checked = False
                    .uiMeteringPanel.Dock = DockStyle.Fill
                    ' Ensure at least one panel remains visible
                    If (Not .uiViewShowMeteringPanel.Checked) Then
                        .uiViewShowMeteringPanel.PerformClick()
                    End If
                End If
                ' This final assignment decides the splitter state in both branches.
                .uiSplitter.Enabled = .uiMeteringPanel.Visible And .uiSettingsPanel.Visible
            End With
        End If
    End Sub

    ''' <summary>
    ''' True tells the caller not to open a new view. For Settings, this happens first when the
    ''' panel's active document fails Validate, so an invalid settings screen keeps focus. It also
    ''' happens when a view for the item is already open: that view is activated and, if it floats
    ''' in a minimized window, the window is restored. False means the caller will create a new
    ''' view.
    ''' </summary>
    Public Overridable Function CheckAllOpenViews(ByVal treeItem As TreeViewCollection.TreeViewItem, _
                                        ByVal viewType As TreeViewCollection.TreeViewLoadType) _
                                        As Boolean
        Dim applicableControllers As ICollection
        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
            applicableControllers = MeteringControllers.Controllers
        ElseIf viewType = TreeViewCollection.TreeViewLoadType.Settings Then
            applicableControllers = SettingControllers.Controllers
            Dim settingView As DockContent = CType(View.uiSettingsDockPanel.ActiveDocument, DockContent)
            If Not settingView Is Nothing AndAlso Not settingView.Validate() Then
                Return True
            End If
        Else
            applicableControllers = Nothing
        End If

        For Each controller As BaseController In applicableControllers
            If controller.View IsNot Nothing AndAlso controller.View.Tag.ToString() = treeItem.TreeAddress Then
                controller.View.Activate()
                ' A floating view lives in its own float window, which is treated as a Form so
                ' that a minimized window can be activated and restored to normal size.
                If controller.View.IsFloat Then
                    Dim fw = controller.View.FloatPane.FloatWindow
                    If (CType(fw, Form).WindowState = FormWindowState.Minimized) Then
                        CType(fw, Form).Activate()
                        CType(fw, Form).WindowState = FormWindowState.Normal
                    End If
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Set the connection status in the UI
    ''' </summary>
    ''' <param name="status">status from App.UpdateStatus</param>
    Public Sub SetConnectionStatus(ByVal status As ccTool.App.ControllerState) Implements IMainMDIViewController.SetConnectionStatus
        ' Ignored during shutdown, before the window exists, after it is disposed, or when status
        ' is Nothing. Otherwise the call runs again on the window's thread when needed. Afterwards
        ' the caption is rebuilt, because it includes the connection parameters.
        If (Not ClosingMainMDI AndAlso Not View Is Nothing AndAlso
            Not View.IsDisposed AndAlso Not status Is Nothing) Then
            If View.InvokeRequired Then
                View.Invoke(New SetConnectionStatusDelegate(AddressOf SetConnectionStatus), status)
                Return
            End If

            With View
                ' Both connection error states show the offline caption and image; every other
                ' state, including a connecting one, shows the online caption.
                Select Case status.State
                    Case ccTool.DeviceState.Error_Cannot_Connect
                        .uiConnectionStatus.Caption = STATUS_OFFLINE
                        .uiConnectionStatus.ImageIndex = ConnStatus.Offline
                    Case ccTool.DeviceState.Error_Not_Connected
                        .uiConnectionStatus.Caption = STATUS_OFFLINE
                        .uiConnectionStatus.ImageIndex = ConnStatus.Offline
                    Case Else
                        .uiConnectionStatus.Caption = STATUS_ONLINE
                        .uiConnectionStatus.ImageIndex = ConnStatus.Online
                End Select
                ' The state's own text is appended, so the item reads like the online caption
                ' followed by " - " and the status text.
                .uiConnectionStatus.Caption += String.Format(" - {0}", status.ToString())
            End With
            SetFormCaption()
        End If

    End Sub

    Public Sub CloseAllMeteringWindows() Implements IMainMDIViewController.CloseAllMeteringWindows
        CloseAllDockPanelWindows(TreeViewCollection.TreeViewLoadType.Metering)
    End Sub

    Public Sub CloseAllSettingsWindows() Implements IMainMDIViewController.CloseAllSettingsWindows
        CloseAllDockPanelWindows(TreeViewCollection.TreeViewLoadType.Settings)
    End Sub

    ''' <summary>
    ''' An empty exclusion list means every open view of that panel is closed.
    ''' </summary>
    Private Sub CloseAllDockPanelWindows(ByVal viewType As TreeViewCollection.TreeViewLoadType)
        Dim excludeViews As New List(Of String)
        CloseAllDockPanelWindows(viewType, excludeViews)
    End Sub

    ''' <summary>
    ''' Only the Settings and Metering types map to a collection; any other value closes nothing.
    ''' </summary>
    Private Sub CloseAllDockPanelWindows(ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal excludeViews As List(Of String))
        Select Case viewType
            Case TreeViewCollection.TreeViewLoadType.Settings
                CloseAllDockPanelWindows(_settingControllers, excludeViews)
            Case TreeViewCollection.TreeViewLoadType.Metering
                CloseAllDockPanelWindows(_meteringControllers, excludeViews)
        End Select
    End Sub

    ''' <summary>
    ''' Each controller's view is closed as a Form unless its control Name appears in the exclusion
    ''' list; the workspace restore uses that list to keep the explorer tree. A failure to close one
    ''' view is logged, and the loop moves on to the next key.
    ''' </summary>
    Private Sub CloseAllDockPanelWindows(ByVal controllers As BaseControllerCollection, ByVal excludeViews As List(Of String))
        For Each key As String In controllers.GetKeys()
            If Not excludeViews.Contains(CType(controllers(key).View, Control).Name) Then
                Try
                    CType(controllers(key).View, System.Windows.Forms.Form).Close()
                Catch ex As Exception
                    Log.Error(ex)
                End Try
            End If
        Next
    End Sub

#End Region

#Region "Protected"

    ''' <summary>
    ''' The parent address is the item's address up to its last dot; for example, 2.3.1 gives 2.3,
    ''' which is then looked up in the same tree. An address with no dot, or with its only dot at
    ''' position 0, has no parent. Nothing is also returned for an item that is not in its tree.
    ''' </summary>
    Protected Function GetParentNode(ByVal treeItem As TreeViewCollection.TreeViewItem) _
        As TreeViewCollection.TreeViewItem

        Dim parentItem As TreeViewCollection.TreeViewItem = Nothing
        Dim treeData As TreeViewCollection = Nothing

        If treeItem.ViewType = TreeViewCollection.TreeViewLoadType.Metering Then
            treeData = MeteringTreeData
        Else
            treeData = SettingsTreeData
        End If

        If Not treeData Is Nothing AndAlso treeData.Contains(treeItem) Then
            Dim lastDotIndex As Integer = treeItem.TreeAddress.LastIndexOf(".")
            If lastDotIndex > 0 Then
                Dim parentAddress As String = treeItem.TreeAddress.Substring(0, lastDotIndex)
                parentItem = treeData.Find(parentAddress)
            End If
        End If
        Return parentItem
    End Function

    ''' <summary>
    ''' Returns the child items from the tree that matches the item's own view type; any type other
    ''' than Metering uses the settings tree.
    ''' </summary>
    Protected Function GetChildNodes(ByVal treeItem As TreeViewCollection.TreeViewItem) As List(Of TreeViewCollection.TreeViewItem)
        If (treeItem.ViewType = TreeViewCollection.TreeViewLoadType.Metering) Then
            Return MeteringTreeData.GetChildNodes(treeItem)
        Else
            Return SettingsTreeData.GetChildNodes(treeItem)
        End If
    End Function

    ''' <summary>
    ''' Passes "*" as the application style. Derived classes can override this to pass another
    ''' style, which TreeItemEnabled then receives for each item.
    ''' </summary>
    Protected Overridable Sub InitTreeView(ByVal treeView As TreeViewCollection, ByVal TreeViewType As TreeViewCollection.TreeViewLoadType)
        InitTreeView(treeView, TreeViewType, "*")
    End Sub

    ''' <summary>
    ''' Chooses the explorer TreeView for the panel type and hands it, together with the
    ''' collection's items and the style, to UpdateTreeView, which may run later on the window's
    ''' thread.
    ''' </summary>
    Protected Sub InitTreeView(ByVal treeView As TreeViewCollection, _
                                ByVal TreeViewType As TreeViewCollection.TreeViewLoadType, _
                                ByVal applicationStyle As String _
                              )

        Dim tree As TreeView = Nothing
        Dim treeContents = treeView.Values

        If TreeViewType = TreeViewCollection.TreeViewLoadType.Settings Then
            tree = _mainMDIView.SettingsExplorer.uiTreeView
        ElseIf TreeViewType = TreeViewCollection.TreeViewLoadType.Metering Then
            tree = _mainMDIView.MeteringExplorer.uiTreeView
        End If
        UpdateTreeView(tree, treeContents, applicationStyle)
    End Sub

    ''' <summary>
    ''' Allows Derived classes to determine if a specific item should be displayed or not
    ''' </summary>
    Protected Overridable Function TreeItemEnabled(ByVal treeItem As TreeViewCollection.TreeViewItem, _
                                                   ByVal applicationStyle As String) As Boolean
        ' The base class keeps every item. An override that returns False causes the item to be
        ' marked disabled and left out of the explorer, and GetContentFromPersistString then
        ' refuses to restore such an item from a workspace.
        Return True
    End Function

#End Region

#Region "Private"

    ''' <summary>
    ''' Only calls Destroy on each controller; the entries stay in the collections until Destroy
    ''' disposes the collections themselves.
    ''' </summary>
    Private Sub DestroyControllers()
        For Each key As String In _meteringControllers.GetKeys()
            _meteringControllers(key).Destroy()
        Next

        For Each key As String In _settingControllers.GetKeys()
            _settingControllers(key).Destroy()
        Next
    End Sub

    ''' <summary>
    ''' Wires the window's panel, workspace and key events, and points every menu item at a handler
    ''' that forwards a shell command. It then loads both tree collections, fills the explorers,
    ''' shows the current connection state, builds the application's debug entries and computes menu
    ''' visibility. Each AddHandler here has a matching RemoveHandler in RemoveEventHandlers, so a
    ''' new menu item has to be added in both places.
    ''' </summary>
    Private Sub InitializeBase(ByVal app As IApplication)
        _app = app

        AddHandler _mainMDIView.ViewShowMeteringPanelClick, New MainMDIView.ViewShowMeteringPanelClickEventHandler(AddressOf ToggleMeteringPanel)
        AddHandler _mainMDIView.ViewShowSettingsPanelClick, New MainMDIView.ViewShowSettingsPanelClickEventHandler(AddressOf ToggleSettingsPanel)
        AddHandler _mainMDIView.ViewOpenWorkspace, New MainMDIView.ViewOpenWorkspaceEventHandler(AddressOf OpenWorkspace)
        AddHandler _mainMDIView.ViewSaveWorkspace, New MainMDIView.ViewSaveWorkspaceEventHandler(AddressOf SaveWorkspace)
        AddHandler _mainMDIView.ViewSaveWorkspaceAs, New MainMDIView.ViewSaveWorkspaceAsEventHandler(AddressOf SaveWorkspaceAs)
        AddHandler _mainMDIView.ViewSaveAsDefaultWorkspace, New MainMDIView.ViewSaveAsDefaultWorkspaceEventHandler(AddressOf SaveAsDefaultWorkspace)

        ' The trees must be assigned before UpdateTreeViews, which reads them through the
        ' properties.
        _meteringTreeData = _app.Dac.MeteringTreeView
        _settingsTreeData = _app.Dac.SettingsTreeView
        UpdateTreeViews()
        SetConnectionStatus(app.DeviceState)

        ' Routes Ctrl+P and Ctrl+S to the print and save menu items through KeyDown.
        AddHandler _mainMDIView.KeyDown, AddressOf KeyDown

        'Setup menu states for this app & add toolbar buttons
        AddHandler _mainMDIView.uiAddBlock.ItemClick, AddressOf AddBlock
        AddHandler _mainMDIView.uiRemoveBlock.ItemClick, AddressOf RemoveBlock
        AddHandler _mainMDIView.uiConfigureBlocks.ItemClick, AddressOf ConfigureBlocks
        AddHandler _mainMDIView.uiConfigurationsReload.ItemClick, AddressOf ReloadPlugin
        AddHandler _mainMDIView.uiBridgeConnect.ItemClick, AddressOf BridgeConnect

        AddHandler _mainMDIView.uiFileSave.ItemClick, AddressOf SaveFile
        AddHandler _mainMDIView.uiFileSaveAs.ItemClick, AddressOf SaveFileAs
        AddHandler _mainMDIView.uiFileClose.ItemClick, AddressOf CloseFile

        'File >> Memory IO menu
        AddHandler _mainMDIView.uiConfigurationsDownloadFileToRAM.ItemClick, AddressOf DownloadFileToRam
        AddHandler _mainMDIView.uiConfigurationsRecallFlashToRAM.ItemClick, AddressOf RecallFlashToRam
        AddHandler _mainMDIView.uiConfigurationsSaveRAMToFlash.ItemClick, AddressOf SaveRamToFlash
        AddHandler _mainMDIView.uiConfigurationsUploadFlashToFile.ItemClick, AddressOf SaveFlashToFile
        AddHandler _mainMDIView.uiConfigurationsUploadRAMToFile.ItemClick, AddressOf UploadRamToFile

        'User Definitions
        AddHandler _mainMDIView.uiEditUserDefinitions.ItemClick, AddressOf EditUserDefinitions
        AddHandler _mainMDIView.uiExportUserDefinitions.ItemClick, AddressOf ExportUserDefinitions
        AddHandler _mainMDIView.uiImportUserDefinitions.ItemClick, AddressOf ImportUserDefinitions
        AddHandler _mainMDIView.uiExportUserDescriptions.ItemClick, AddressOf ExportUserDescriptions
        AddHandler _mainMDIView.uiImportUserdescriptions.ItemClick, AddressOf ImportUserDescriptions

        'Workspace menu
        AddHandler _mainMDIView.uiControllerExportMemory.ItemClick, AddressOf ExportMemory
        AddHandler _mainMDIView.uiCopyToFile.ItemClick, AddressOf CopyMemoryToFile
        AddHandler _mainMDIView.uiInsertFromFile.ItemClick, AddressOf ImportMemoryFromFile
        AddHandler _mainMDIView.uiConfigurationsSetInitials.ItemClick, AddressOf SetInitials
        AddHandler _mainMDIView.uiControllerPurchaseBlocks.ItemClick, AddressOf PurchaseBlock
        AddHandler _mainMDIView.uiControllerSetState.ItemClick, AddressOf SetState
        AddHandler _mainMDIView.uiControllerSaveCurrentState.ItemClick, AddressOf SaveCurrentState
        AddHandler _mainMDIView.uiEditExportConfigDifferences.ItemClick, AddressOf ExportConfigDifferences

        AddHandler _mainMDIView.uiSaveAssignmentsToFile.ItemClick, AddressOf SaveInputAssignments
        AddHandler _mainMDIView.uiImportIntoExistingConfig.ItemClick, AddressOf ImportInputAssignments
        AddHandler _mainMDIView.uiImportIntoNewConfig.ItemClick, AddressOf ImportNewInputAssignments
        AddHandler _mainMDIView.uiConfigurationsAssociateFile.ItemClick, AddressOf AssociateFile

        AddHandler _mainMDIView.uiFilePrint.ItemClick, AddressOf Print
        AddHandler _mainMDIView.uiFilePrintPreview.ItemClick, AddressOf PrintPreview

        AddHandler _mainMDIView.uiPrintController.ItemClick, AddressOf PrintController
        AddHandler _mainMDIView.uiTBCompare.ItemClick, AddressOf ShowConfigDifferences
        AddHandler _mainMDIView.uiBlockHelp.ItemClick, AddressOf BlockHelp

        ' The debug entries are created before UpdateMenuItemState, so their ids already exist
        ' when that method looks up their links to enable them.
        InitializeCustomDebugMenu()
        UpdateMenuItemState()
    End Sub

    ''' <summary>
    ''' For each test method the application supplies, this creates a check item with its initial
    ''' state or a plain button. Each item gets a fresh bar-manager id, is registered and is added
    ''' to the debug menu. The id is written back into the menu item so UpdateMenuItemState can find
    ''' the link later. The merge order is 100 plus the id; for example, id 42 gets 142.
    ''' </summary>
    Private Sub InitializeCustomDebugMenu()
        Using Log.VerboseCall()
            ' Add test methods and event handlers
            For Each menuItem As CustomDebugMenu.AppSpecificDebugMenuItem In App.TestMethods
                Dim item As DevExpress.XtraBars.BarItem
                If menuItem.UseCheckedMenuItem Then
                    Dim checkItem As New DevExpress.XtraBars.BarCheckItem(_mainMDIView.BarManager, menuItem.InitialCheckState)
                    checkItem.Caption = menuItem.Name
                    item = checkItem
                Else
                    item = New DevExpress.XtraBars.BarButtonItem(_mainMDIView.BarManager, menuItem.Name)
                End If
                item.Id = _mainMDIView.BarManager.GetNewItemId()
                item.MergeOrder = 100 + item.Id
                _mainMDIView.BarManager.Items.Add(item)
                _mainMDIView.uiDebugMenu.AddItem(item)
                menuItem.Id = item.Id

                ' Clicks go straight to the test method the application supplied for this entry.
                AddHandler item.ItemClick, menuItem.Test
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors InitializeBase. RemoveHandler with AddressOf matches the earlier delegates by target
    ''' and method, so the handlers are detached even though new delegate instances are built. Does
    ''' nothing when the window was never created or has already been released.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        If Not _mainMDIView Is Nothing Then
            RemoveHandler _mainMDIView.KeyDown, AddressOf KeyDown
            RemoveHandler _mainMDIView.ViewShowMeteringPanelClick, AddressOf ToggleMeteringPanel
            RemoveHandler _mainMDIView.ViewShowSettingsPanelClick, AddressOf ToggleSettingsPanel
            RemoveHandler _mainMDIView.ViewOpenWorkspace, AddressOf OpenWorkspace
            RemoveHandler _mainMDIView.ViewSaveWorkspace, AddressOf SaveWorkspace
            RemoveHandler _mainMDIView.ViewSaveWorkspaceAs, AddressOf SaveWorkspaceAs
            RemoveHandler _mainMDIView.ViewSaveAsDefaultWorkspace, AddressOf SaveAsDefaultWorkspace

            RemoveHandler _mainMDIView.uiAddBlock.ItemClick, AddressOf AddBlock
            RemoveHandler _mainMDIView.uiRemoveBlock.ItemClick, AddressOf RemoveBlock
            RemoveHandler _mainMDIView.uiConfigureBlocks.ItemClick, AddressOf ConfigureBlocks
            RemoveHandler _mainMDIView.uiConfigurationsReload.ItemClick, AddressOf ReloadPlugin

            RemoveHandler _mainMDIView.uiFileSave.ItemClick, AddressOf SaveFile
            RemoveHandler _mainMDIView.uiFileSaveAs.ItemClick, AddressOf SaveFileAs
            RemoveHandler _mainMDIView.uiFileClose.ItemClick, AddressOf CloseFile
            RemoveHandler _mainMDIView.uiConfigurationsDownloadFileToRAM.ItemClick, AddressOf DownloadFileToRam
            RemoveHandler _mainMDIView.uiConfigurationsRecallFlashToRAM.ItemClick, AddressOf RecallFlashToRam
            RemoveHandler _mainMDIView.uiConfigurationsSaveRAMToFlash.ItemClick, AddressOf SaveRamToFlash
            RemoveHandler _mainMDIView.uiConfigurationsUploadFlashToFile.ItemClick, AddressOf SaveFlashToFile
            RemoveHandler _mainMDIView.uiConfigurationsUploadRAMToFile.ItemClick, AddressOf UploadRamToFile

            'User Definitions
            RemoveHandler _mainMDIView.uiEditUserDefinitions.ItemClick, AddressOf EditUserDefinitions
            RemoveHandler _mainMDIView.uiExportUserDefinitions.ItemClick, AddressOf ExportUserDefinitions
            RemoveHandler _mainMDIView.uiImportUserDefinitions.ItemClick, AddressOf ImportUserDefinitions
            RemoveHandler _mainMDIView.uiExportUserDescriptions.ItemClick, AddressOf ExportUserDescriptions
            RemoveHandler _mainMDIView.uiImportUserdescriptions.ItemClick, AddressOf ImportUserDescriptions

            'Workspace menu
            RemoveHandler _mainMDIView.uiControllerExportMemory.ItemClick, AddressOf ExportMemory
            RemoveHandler _mainMDIView.uiCopyToFile.ItemClick, AddressOf CopyMemoryToFile
            RemoveHandler _mainMDIView.uiInsertFromFile.ItemClick, AddressOf ImportMemoryFromFile
            RemoveHandler _mainMDIView.uiConfigurationsSetInitials.ItemClick, AddressOf SetInitials
            RemoveHandler _mainMDIView.uiControllerPurchaseBlocks.ItemClick, AddressOf PurchaseBlock
            RemoveHandler _mainMDIView.uiControllerSetState.ItemClick, AddressOf SetState
            RemoveHandler _mainMDIView.uiControllerSaveCurrentState.ItemClick, AddressOf SaveCurrentState
            RemoveHandler _mainMDIView.uiEditExportConfigDifferences.ItemClick, AddressOf ExportConfigDifferences

            RemoveHandler _mainMDIView.uiSaveAssignmentsToFile.ItemClick, AddressOf SaveInputAssignments
            RemoveHandler _mainMDIView.uiImportIntoExistingConfig.ItemClick, AddressOf ImportInputAssignments
            RemoveHandler _mainMDIView.uiImportIntoNewConfig.ItemClick, AddressOf ImportNewInputAssignments
            RemoveHandler _mainMDIView.uiConfigurationsAssociateFile.ItemClick, AddressOf AssociateFile

            RemoveHandler _mainMDIView.uiFilePrint.ItemClick, AddressOf Print
            RemoveHandler _mainMDIView.uiFilePrintPreview.ItemClick, AddressOf PrintPreview

            RemoveHandler _mainMDIView.uiPrintController.ItemClick, AddressOf PrintController
            RemoveHandler _mainMDIView.uiTBCompare.ItemClick, AddressOf ShowConfigDifferences
            RemoveHandler _mainMDIView.uiBlockHelp.ItemClick, AddressOf BlockHelp
            RemoveHandler _mainMDIView.uiBridgeConnect.ItemClick, AddressOf BridgeConnect

        End If
    End Sub

    ''' <summary>
    ''' Works in three passes on the window's thread. First every gated item is hidden. Then items
    ''' are revealed by security-level thresholds and developer mode; a higher level also passes
    ''' every lower check, so level 3 gets the level 3 and level 2 items but not the level 4 ones.
    ''' Finally, enabled states follow the connection. Does nothing before App is set.
    ''' </summary>
    Private Sub UpdateMenuItemState()
        If App IsNot Nothing Then
            If View.InvokeRequired Then
                View.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateMenuItemState))
                Return
            End If

            ' The level is read once, so all threshold checks in this pass use the same value.
            Dim appSecurityLevel As Integer = App.SecurityLevel

            With _mainMDIView
                ' First setup standard menu items available to everyone
                .uiFileSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiFileSaveAs.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                .uiControllerExportMemory.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiControllerMemoryIO.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiCopyToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiInsertFromFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                .uiControllerSetState.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiControllerSaveCurrentState.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiControllerPurchaseBlocks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                ' Block Menu
                .uiAddBlock.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiRemoveBlock.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigureBlocks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                .uiConfigurationsUploadFlashToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsUploadRAMToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsDownloadFileToRAM.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsRecallFlashToRAM.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsSaveRAMToFlash.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsSetInitials.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsInputAssignments.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiUserDescriptions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiImportUserDefinitions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiExportUserDefinitions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsAssociateFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiConfigurationsReload.Enabled = False
                .uiFirmwareUpload.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiCompactRam.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiLoadFileToRam.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                .uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiDebugCorruptedDiagram.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiSetRamName.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                ' Second turn on access for items granted a higher level of access
                If appSecurityLevel >= 5 AndAlso App.ProgramData.InDeveloperMode Then
                    ' The memory export and memory I/O items need level 5 and developer mode
                    ' together. The connection pass further down hides them again in every case.
                    .uiControllerExportMemory.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiControllerMemoryIO.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiCopyToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiInsertFromFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If

                ' Level 4 and above adds the initials, user description and user definition import
                ' and export items.
                If appSecurityLevel >= 4 Then
                    .uiConfigurationsSetInitials.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiUserDescriptions.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiImportUserDefinitions.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiExportUserDefinitions.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If

                If appSecurityLevel >= 3 Then
                    .uiSetRamName.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    .uiAddBlock.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiRemoveBlock.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' Firmware upload is shown only for a device that is not legacy and not on a
                    ' bridge connection. While the device is updating it is disabled; otherwise it
                    ' is enabled only while connected.
                    If Not App.ProductInfo.IsLegacyDevice AndAlso Not App.Connection.IsBridgeConnect Then
                        .uiFirmwareUpload.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        If (App.DeviceState.State = ccTool.DeviceState.Updating) Then
                            .uiFirmwareUpload.Enabled = False
                        Else
                            .uiFirmwareUpload.Enabled = App.IsConnected
                        End If
                    End If
                End If

                ' Level 2 and above adds file saving, state handling, block configuration, the
                ' memory transfer items, file association, block purchase and RAM compaction.
                If appSecurityLevel >= 2 Then
                    .uiFileSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiFileSaveAs.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    .uiControllerSetState.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiControllerSaveCurrentState.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    .uiConfigureBlocks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsUploadFlashToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsUploadRAMToFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsDownloadFileToRAM.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsRecallFlashToRAM.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsSaveRAMToFlash.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiConfigurationsAssociateFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' The connection pass below overwrites this Enabled value.
                    .uiConfigurationsReload.Enabled = True

                    .uiControllerPurchaseBlocks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiCompactRam.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If

                ' Developer mode shows the debug menu and its developer-only items regardless of
                ' security level.
                If App.ProgramData.InDeveloperMode Then
                    .uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiLoadFileToRam.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    .uiDebugCorruptedDiagram.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If

                ' Third lets adjust the enabled state of all menu items based on connection state
                Dim appIsConnected As Boolean = App.IsConnected

                ' From here, Enabled follows the connection alone and is independent of
                ' visibility; a hidden item's Enabled value takes effect only once the item is
                ' shown.
                .uiBridgeConnect.Enabled = appIsConnected
                .uiViewAlarms.Enabled = appIsConnected

                .uiControllerExportMemory.Enabled = appIsConnected
                .uiControllerMemoryIO.Enabled = appIsConnected
                .uiControllerPurchaseBlocks.Enabled = appIsConnected


                .uiControllerSaveCurrentState.Enabled = appIsConnected
                .uiControllerSetState.Enabled = appIsConnected

                .uiConfigurationsAssociateFile.Enabled = appIsConnected
                .uiConfigurationsDownloadFileToRAM.Enabled = appIsConnected
                .uiConfigurationsRecallFlashToRAM.Enabled = appIsConnected
                .uiConfigurationsSaveRAMToFlash.Enabled = appIsConnected
                .uiConfigurationsUploadFlashToFile.Enabled = appIsConnected
                .uiConfigurationsUploadRAMToFile.Enabled = appIsConnected
                .uiCompactRam.Enabled = appIsConnected
                .uiLoadFileToRam.Enabled = appIsConnected
                .uiSetRamName.Enabled = appIsConnected
                .uiConfigurationsReload.Enabled = appIsConnected

                ' Hide items that only work with connected devices in the GPS port
                .uiControllerExportMemory.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                .uiControllerMemoryIO.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                ' The debug menu's visibility is decided again here, so App.DebugMenuEnabled can
                ' show it even without developer mode.
                If App.DebugMenuEnabled OrElse App.ProgramData.InDeveloperMode Then
                    .uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    .uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If

                ' If the user clicked on a standard debug menu item and we store the security level for
                ' that item then use the required security level when enabling the menu item.
                For Each menuItem As CustomDebugMenu.AppSpecificDebugMenuItem In App.TestMethods
                    ' Locate the menu item
                    For Each link As DevExpress.XtraBars.BarItemLink In CType(.uiDebugMenu, DevExpress.XtraBars.BarCustomContainerItem).ItemLinks
                        ' Finds the link by the id stored in InitializeCustomDebugMenu. An entry
                        ' starts enabled and is disabled by the first rule it fails: it may not
                        ' run while disconnected, the security level is below its required level,
                        ' or it needs developer mode and that is off.
                        If link.ItemId = menuItem.Id Then
                            Dim enabled As Boolean = True

                            ' Determine if we are enabling or disabling this item
                            If Not menuItem.EnableWhenDisconnected AndAlso Not App.IsConnected Then
                                enabled = False
                            End If
                            If enabled AndAlso App.SecurityLevel < menuItem.RequiredSecurityLevel Then
                                enabled = False
                            End If
                            If enabled AndAlso menuItem.RequiresDeveloperMode AndAlso Not App.ProgramData.InDeveloperMode Then
                                enabled = False
                            End If

                            ' Enable/disable menu item as appropriate
                            link.Item.Enabled = enabled

                            ' Hide the menu item if it is always visible(has a security level of 5) and is not enabled
                            If menuItem.RequiredSecurityLevel = 5 Then
                                ' For required levels other than 5, visibility is left as it was,
                                ' so those entries appear greyed out when disabled.
                                If enabled Then
                                    link.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                Else
                                    link.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                End If
                            End If

                            ' Each test entry was added to the debug menu once, so the search
                            ' stops at the first matching link.
                            Exit For
                        End If
                    Next
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Signature used by UpdateTreeView to post itself to the tree's thread through BeginInvoke.
    ''' </summary>
    Private Delegate Sub ModifyTreeView(ByVal tree As System.Windows.Forms.TreeView, ByVal treeData As IList(Of TreeViewCollection.TreeViewItem), _
                                    ByVal applicationStyle As String)

    ''' <summary>
    ''' Rebuilds the explorer from scratch while keeping expansion. The current expanded state of
    ''' each node is copied into its tree item before the nodes are cleared. Nodes are then added
    ''' again in list order and expanded from those flags. When called from another thread, the work
    ''' is posted with BeginInvoke, so the caller returns before the tree changes.
    ''' </summary>
    Private Sub UpdateTreeView(ByVal tree As System.Windows.Forms.TreeView, _
                               ByVal treeData As IList(Of TreeViewCollection.TreeViewItem), _
                               ByVal applicationStyle As String)

        If (tree.InvokeRequired) Then
            Dim d = New ModifyTreeView(AddressOf UpdateTreeView)


            tree.BeginInvoke(d, New Object() {tree, treeData, applicationStyle})
            Return
        End If

        tree.SuspendLayout()

        ' Save any expand information that has changed and release any current nodes
        For Each treeItem In treeData
            ' Find with True searches every level by node key, and each node's key is its tree
            ' address.
            Dim matchingNodes = tree.Nodes.Find(treeItem.TreeAddress, True)
            If (matchingNodes.Length > 0) Then
                treeItem.IsExpanded = matchingNodes(0).IsExpanded
            End If
        Next

        tree.Nodes.Clear()

        ' Items are added in list order. GetTreeNodeCollection returns Nothing when the parent
        ' node is not present, so a parent must come before its children in the list. An item
        ' without a parent is logged and skipped, and its IsEnabled is left unchanged.
        For i = 0 To treeData.Count - 1
            Dim treeItem = treeData(i)

            If (TreeItemEnabled(treeItem, applicationStyle)) Then
                Dim treeNodes As TreeNodeCollection = TreeViewCollection.GetTreeNodeCollection( _
                                                                            tree.Nodes, _
                                                                            treeItem.TreeAddress, 0)

                If Not treeNodes Is Nothing Then

                    ' Both the key and the Tag hold the tree address: the key is used by Find, and
                    ' the Tag by the selection handler to look the item up in the tree data.
                    Dim newNode As TreeNode = treeNodes.Add(treeItem.TreeAddress, treeItem.TreeNodeName)
                    newNode.Tag = treeItem.TreeAddress
                    treeItem.IsEnabled = True
                Else
                    Log.VerboseFormat("The parent for tree node '{0}' with address '{1}' was not found.", _
                        treeItem.TreeNodeName, treeItem.TreeAddress)
                End If
            Else
                ' GetContentFromPersistString checks this flag, so disabled items cannot come back
                ' through a workspace restore.
                treeItem.IsEnabled = False
            End If
        Next

        ' Runs after all nodes exist, so that expanding a parent shows its children that were just
        ' added.
        For Each treeItem In treeData
            If (treeItem.IsExpanded) Then
                Dim matchingNodes = tree.Nodes.Find(treeItem.TreeAddress, True)
                If (matchingNodes.Length > 0) Then
                    matchingNodes(0).Expand()
                End If
            End If
        Next

        tree.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Forwards the window's Activated event to listeners as MainMDIViewActivated.
    ''' </summary>
    Private Sub Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mainMDIView.Activated
        RaiseEvent MainMDIViewActivated()
    End Sub

    ''' <summary>
    ''' Handle when a user selects a node on the Main MDI tree
    ''' </summary>
    Private Sub _mainMDIView_ExplorerTreeItemSelected(ByVal sender As Object, _
                                                      ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                                                      Handles _mainMDIView.ExplorerTreeItemSelected

        ' The status bar shows the node's full path. The panel is chosen by the parent control's
        ' Tag text, "Metering Explorer"; anything else is treated as settings. If the lookup
        ' fails, a placeholder item marked invalid is used and the node is painted red, so no view
        ' opens.
        _mainMDIView.uiStatusMessage.Caption = e.Node.FullPath

        Dim viewType As TreeViewCollection.TreeViewLoadType
        Dim treeItem As TreeViewCollection.TreeViewItem
        Try
            If CStr(CType(sender, TreeView).Parent.Tag) = "Metering Explorer" Then
                viewType = TreeViewCollection.TreeViewLoadType.Metering
                treeItem = MeteringTreeData(e.Node.Tag.ToString())
            Else
                viewType = TreeViewCollection.TreeViewLoadType.Settings
                treeItem = SettingsTreeData(e.Node.Tag.ToString())
            End If
        Catch ex As Exception
            treeItem = New TreeViewCollection.TreeViewItem
            treeItem.IsValidScreen = False
            e.Node.ForeColor = Drawing.Color.Red
            Log.Error(ex)
        End Try

        ' Only valid screens that are ready can open; one that is not ready shows a message.
        ' CheckAllOpenViews then either focuses an existing view or blocks. Only when it returns
        ' False does OpenNewView run, and a failure there is logged and paints the node red.
        If treeItem.IsValidScreen Then
            If Not treeItem.IsScreenReady Then
                MessageBox.Show("Screen is under construction.",
                                "Screen Not Ready",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            If Not CheckAllOpenViews(treeItem, viewType) Then
                Try
                    OpenNewView(treeItem, viewType)
                Catch ex As Exception
                    Log.Error(ex)
                    e.Node.ForeColor = Drawing.Color.Red
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+P and Ctrl+S act by clicking the print and save menu items, so they go through the same
    ''' handlers as the menu.
    ''' </summary>
    Private Sub KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.P
                If e.Control Then
                    View.uiFilePrint.PerformClick()
                End If

            Case Keys.S
                If e.Control Then
                    View.uiFileSave.PerformClick()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Does the shutdown once per close attempt and is skipped when one is already under way or
    ''' another handler cancelled. If the application is not ready to close, the window is activated
    ''' again and the close is cancelled. Otherwise refreshing stops, every view must agree to
    ''' close, the plugin is closed, and MainMDIViewClosing reports the outcome in e.Cancel.
    ''' </summary>
    Private Sub _mainMDIView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _mainMDIView.FormClosing
        Log.VerboseFormat("MainMDIView_FormClosing - e.Cancel={0}", e.Cancel)
        If Not ClosingMainMDI AndAlso Not e.Cancel Then
            ClosingMainMDI = True
            e.Cancel = False

            If App.IsReadyToClose Then
                Try
                    Log.Info("Start shutting down the controllers and views")

                    ' Shutdown Controllers
                    For Each controller As BaseDataController In MeteringControllers.Controllers
                        controller.StopAutoRefresh()
                    Next

                    ' Closing a view can lead to _mainMDIView_ViewClosed removing its controller
                    ' from this collection, so the loop walks the indices downward.
                    For index As Integer = MeteringControllers.Controllers.Count - 1 To 0 Step -1
                        Dim controller As BaseController = TryCast(MeteringControllers.Controllers(index), BaseController)
                        If Not controller Is Nothing Then

                            ' Shutdown Views
                            If controller.View.IsReadyToClose Then
                                ' Remove the controller from the collection
                                CType(controller.View, System.Windows.Forms.Form).Close()
                            Else
                                ' Any view that refuses to close cancels the whole shutdown, and
                                ' views already closed earlier in the loop stay closed. The flag is
                                ' cleared so a later close attempt is handled. The Return
                                ' still runs the Finally below, so MainMDIViewClosing is raised
                                ' with e.Cancel = True and listeners must check it.
                                ClosingMainMDI = False
                                e.Cancel = True
                                Return
                            End If
                        End If
                    Next

                    ' Settings views are closed the same way, after all metering views have
                    ' closed. A refusal here leaves those metering views closed.
                    For index As Integer = SettingControllers.Controllers.Count - 1 To 0 Step -1
                        Dim controller As BaseController = TryCast(SettingControllers.Controllers(index), BaseController)
                        If Not controller Is Nothing Then

                            ' Shutdown Views
                            If controller.View.IsReadyToClose Then
                                ' Remove the controller from the collection
                                CType(controller.View, System.Windows.Forms.Form).Close()
                            Else
                                ClosingMainMDI = False
                                e.Cancel = True
                                Return
                            End If
                        End If
                    Next

                    ' Reached only after every view agreed to close. An exception from here is
                    ' logged, and the event is still raised with e.Cancel False.
                    App.ClosePlugin()
                Catch ex As Exception
                    Log.Error(ex)
                Finally
                    RaiseEvent MainMDIViewClosing(e)
                End Try
            Else
                ' The application refused, so the main window is brought back to the front, the
                ' flag is cleared for the next attempt, and the close is cancelled.
                _mainMDIView.Activate()
                ClosingMainMDI = False
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Finds the controller by the activated content's Tag address in that panel's collection. On
    ''' the first activation, the controller's Initialized flag is set before
    ''' ViewActivateThreadSafe; later activations only call it. The content then becomes the panel's
    ''' active view, or Nothing if it is not a BaseView.
    ''' </summary>
    Private Sub _mainMDIView_ViewActivated(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType) Handles _mainMDIView.ViewActivated
        If Not content Is Nothing AndAlso Not content.DockHandler.Form.Tag Is Nothing Then
            Dim address As String = content.DockHandler.Form.Tag.ToString()
            Dim panelControllers As BaseControllerCollection = Nothing

            Select Case viewType
                Case TreeViewCollection.TreeViewLoadType.Settings
                    panelControllers = _settingControllers

                Case TreeViewCollection.TreeViewLoadType.Metering
                    panelControllers = _meteringControllers

                Case Else
            End Select

            If panelControllers.ControllerExists(address) Then
                If panelControllers(address).Initialized Then
                    panelControllers(address).ViewActivateThreadSafe()
                Else
                    With panelControllers(address)
                        .Initialized = True
                        .ViewActivateThreadSafe()
                    End With
                End If

                Select Case viewType
                    Case TreeViewCollection.TreeViewLoadType.Settings
                        _activeSettingsView = TryCast(content, BaseView)

                    Case TreeViewCollection.TreeViewLoadType.Metering
                        _activeMeterView = TryCast(content, BaseView)

                    Case Else
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tells the matching controller through its thread-safe path that its view lost activation.
    ''' Content without a Tag, or with no matching controller, is ignored.
    ''' </summary>
    Private Sub _mainMDIView_ViewDeActivated(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType) Handles _mainMDIView.ViewDeActivated
        If Not content Is Nothing AndAlso Not content.DockHandler.Form.Tag Is Nothing Then
            Dim panelControllers As BaseControllerCollection = Nothing
            Dim address As String = content.DockHandler.Form.Tag.ToString()

            Select Case viewType
                Case TreeViewCollection.TreeViewLoadType.Settings
                    panelControllers = _settingControllers

                Case TreeViewCollection.TreeViewLoadType.Metering
                    panelControllers = _meteringControllers

                Case Else
            End Select

            If Not panelControllers Is Nothing AndAlso panelControllers.ControllerExists(address) Then
                panelControllers(address).ViewDeActivatedThreadSafe()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Destroys the closed view's controller, clears its slot and removes the key, so
    ''' GetController, CheckAllOpenViews, the fan-outs and workspace saving no longer see it. The
    ''' Nothing checks cover close events that arrive after Destroy has released the collections.
    ''' </summary>
    Private Sub _mainMDIView_ViewClosed(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType) Handles _mainMDIView.ViewClosed
        If Not content.DockHandler.Form.Tag Is Nothing Then
            Dim address As String = content.DockHandler.Form.Tag.ToString()

            If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
                If Not _meteringControllers Is Nothing AndAlso _meteringControllers.ControllerExists(address) Then
                    _meteringControllers(address).Destroy()
                    _meteringControllers(address) = Nothing
                    _meteringControllers.Remove(address)
                End If
            Else
                If Not _settingControllers Is Nothing AndAlso _settingControllers.ControllerExists(address) Then
                    _settingControllers(address).Destroy()
                    _settingControllers(address) = Nothing
                    _settingControllers.Remove(address)
                End If
            End If
        End If
    End Sub

    Private Sub VisibilityChanged(ByVal viewType As TreeViewCollection.TreeViewLoadType) Handles _mainMDIView.VisibilityChanged
        ' Don't allow this event to cause new windows to get created
        ' while the MainMDIView is closing
        If Not ClosingMainMDI Then
            ' The panel's visibility change is routed through the matching toggle, which also
            ' updates the menu check and the splitter; the toggle does nothing while
            ' _ignorePanelToggle is set.
            If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
                ToggleMeteringPanel()
            Else
                ToggleSettingsPanel()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both indicator clicks are handed to the application as shell commands with no argument.
    ''' </summary>
    Private Sub _mainMDIView_ViewAttentions() Handles _mainMDIView.ViewAttentions
        _app.ProcessShellCommand(ShellCommands.Command.ViewAttentions, Nothing)
    End Sub

    Private Sub _mainMDIView_ViewControllerAlarms() Handles _mainMDIView.ViewControllerAlarms
        _app.ProcessShellCommand(ShellCommands.Command.ViewAlarms, Nothing)
    End Sub

    ''' <summary>
    ''' Toggles only when the metering dock panel's visibility differs from the wanted state. For
    ''' example, True with the panel hidden toggles, while True with the panel shown does nothing.
    ''' </summary>
    Private Sub SetMeteringViewState(ByVal state As Boolean)
        If (state And Not View.uiMeteringDockPanel.Visible) OrElse (Not state And View.uiMeteringDockPanel.Visible) Then
            ToggleMeteringPanel()
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the settings dock panel; used when a restored workspace applies saved
    ''' visibility.
    ''' </summary>
    Private Sub SetSettingsViewState(ByVal state As Boolean)
        If (state And Not View.uiSettingsDockPanel.Visible) OrElse (Not state And View.uiSettingsDockPanel.Visible) Then
            ToggleSettingsPanel()
        End If
    End Sub

    ''' <summary>
    ''' This is the reverse of the percentage stored by SaveWorkspace. For example, 40 with panel
    ''' heights of 300 and 200 gives CInt(0.4 * 500) = 200.
    ''' </summary>
    Private Sub SetSplitterPercent(ByVal per As Single)
        ' splitter pos = (per/100)*(height of dockpanels)
        Dim splitterPos As Integer = CInt(per / 100 * (View.uiMeteringDockPanel.Height + View.uiSettingsDockPanel.Height))
        View.uiSplitter.SplitPosition = splitterPos
    End Sub

    ''' <summary>
    ''' This handler and the ones below each forward one fixed shell command with no argument; the
    ''' application decides what the command does and whether it is allowed.
    ''' </summary>
    Private Sub AddBlock(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.AddBlock, Nothing)
    End Sub

    Private Sub RemoveBlock(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.RemoveBlock, Nothing)
    End Sub

    Private Sub ConfigureBlocks(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ConfigureBlock, Nothing)
    End Sub

    Private Sub ReloadPlugin(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.RefreshPlugin, Nothing)
    End Sub

    Private Sub BridgeConnect(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.BridgeConnect, Nothing)
    End Sub

    Private Sub SaveFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SaveFile, Nothing)
    End Sub

    Private Sub SaveFileAs(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SaveFileAs, Nothing)
    End Sub

    ''' <summary>
    ''' Writes a timestamped trace line before asking the application to close the plugin.
    ''' </summary>
    Private Sub CloseFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Trace.WriteLine(String.Format("{0} - CloseFile", DateTime.Now.ToString()))
        _app.ProcessShellCommand(ShellCommands.Command.ClosePlugin, Nothing)
    End Sub

    Private Sub DownloadFileToRam(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyFileToRam, Nothing)
    End Sub

    Private Sub UploadRamToFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyRamToFile, Nothing)
    End Sub

    Private Sub SaveRamToFlash(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyRamToFlash, Nothing)
    End Sub

    Private Sub RecallFlashToRam(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyFlashToRam, Nothing)
    End Sub

    Private Sub SaveFlashToFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyFlashToFile, Nothing)
    End Sub

    Private Sub EditUserDefinitions(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.EditUserDefinitions, Nothing)
    End Sub

    Private Sub ExportUserDefinitions(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ExportUserDefinitions, Nothing)
    End Sub

    Private Sub ImportUserDefinitions(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ImportUserDefinitions, Nothing)
    End Sub

    Private Sub ExportUserDescriptions(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ExportUserDescriptions, Nothing)
    End Sub

    Private Sub ImportUserDescriptions(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ImportUserDescriptions, Nothing)
    End Sub

    Private Sub ExportMemory(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ExportMemory, Nothing)
    End Sub

    Private Sub CopyMemoryToFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.CopyMemoryToFile, Nothing)
    End Sub

    Private Sub ImportMemoryFromFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ImportMemoryFromFile, Nothing)
    End Sub

    Private Sub SetInitials(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SetInitials, Nothing)
    End Sub

    Private Sub PurchaseBlock(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.PurchaseBlock, Nothing)
    End Sub

    Private Sub SetState(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SetState, Nothing)
    End Sub

    Private Sub SaveCurrentState(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SaveCurrentState, Nothing)
    End Sub

    Private Sub ExportConfigDifferences(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ExportConfigurationDifferences, Nothing)
    End Sub

    Private Sub SaveInputAssignments(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.SaveInputAssignments, Nothing)
    End Sub

    Private Sub ImportInputAssignments(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ImportInputAssignments, Nothing)
    End Sub

    Private Sub ImportNewInputAssignments(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ImportNewInputAssignments, Nothing)
    End Sub

    ''' <summary>
    ''' The only menu handler that passes an argument: the chosen .bpf path. OverwritePrompt is off,
    ''' so choosing an existing file asks for no confirmation, and cancelling the dialog sends
    ''' nothing.
    ''' </summary>
    Private Sub AssociateFile(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Using dialog As New SaveFileDialog With {.Filter = "Settings files (*.bpf)|*.bpf", .Title = "Associate File", .OverwritePrompt = False}
            If dialog.ShowDialog(View) = DialogResult.OK Then _app.ProcessShellCommand(ShellCommands.Command.AssociateFile, dialog.FileName)
        End Using
    End Sub

    Private Sub Print(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.Print, Nothing)
    End Sub

    Private Sub PrintPreview(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.PrintPreview, Nothing)
    End Sub

    ''' <summary>
    ''' The metering panel is shown first, by clicking its menu item, before the print command is
    ''' sent.
    ''' </summary>
    Private Sub PrintController(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Not View.uiMeteringPanel.Visible Then
            View.uiViewShowMeteringPanel.PerformClick()
        End If

        _app.ProcessShellCommand(ShellCommands.Command.PrintController, Nothing)
    End Sub

    Private Sub ShowConfigDifferences(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.ShowConfigDifferences, Nothing)
    End Sub

    Private Sub BlockHelp(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        _app.ProcessShellCommand(ShellCommands.Command.BlockHelp, Nothing)
    End Sub

    ''' <summary>
    ''' Set by the first Dispose(disposing) call, whatever the value of disposing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Destroy runs only when the first call has disposing True. Because the flag is set on every
    ''' call, every later call does nothing more.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Destroy()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Always disposes managed state through Dispose(True), then tells the runtime not to run a
    ''' finalizer for this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        '  Do not change this function.  Put cleanup code in Dispose(disposing As Boolean)
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub _mainMDIView_MinimumSizeChanged(sender As Object, e As EventArgs) Handles _mainMDIView.MinimumSizeChanged

    End Sub

#End Region

#Region "Workspace"

    ''' <summary>
    ''' Carries the file name and options into the wait dialog's worker and back out.
    ''' RestoreWorkspace writes the options it actually applied into this object, and OpenWorkspace
    ''' copies them to its ByRef parameter.
    ''' </summary>
    Private Class RestoreWorkspaceArgs
        Public fileName As String
        Public options As WorkspaceView.WorkspaceOptions
    End Class

    ''' <summary>
    ''' Empty until a workspace has been opened or saved; the open and save dialogs start from it
    ''' when it is set.
    ''' </summary>
    Public ReadOnly Property CurrentWorkspaceFile() As String
        Get
            Return _currentWorkspaceFile
        End Get
    End Property

    ''' <summary>
    ''' A saved file has a ROOT_NODE element whose text is the compressed inner document. That inner
    ''' document uses ROOT_NODE_V1 as its root, with VERSION_ATTR set to CURRENT_VERSION and
    ''' APP_ATTR set to a fixed application name. A plain file whose root is ROOT_NODE_V1 is read as
    ''' the uncompressed layout.
    ''' </summary>
    Private Const CURRENT_VERSION As Integer = 2
    Private Const ROOT_NODE_V1 As String = "workspace"
    Private Const ROOT_NODE As String = "BESTSpace"
    Private Const VERSION_ATTR As String = "Version"
    Private Const APP_ATTR As String = "App"

    Private _currentWorkspaceFile As String = String.Empty
    ''' <summary>
    ''' Both panels by default; changed by every open and by every Save As or default save.
    ''' </summary>
    Private _curWorkspaceOptions As WorkspaceView.WorkspaceOptions = WorkspaceView.WorkspaceOptions.Metering Or WorkspaceView.WorkspaceOptions.Settings

    ''' <summary>
    ''' Looks for default.wks in the workspace folder. Options of None make RestoreWorkspace use
    ''' whatever panels the file contains. Because the field itself is passed ByRef, it ends up
    ''' holding the options that were actually applied. A missing file is only logged.
    ''' </summary>
    Public Overridable Sub OpenDefaultWorkspace() Implements IMainMDIViewController.OpenDefaultWorkspace
        Using Log.VerboseCall()

            Dim filename As String = GetWorkspaceFile("default.wks")
            If File.Exists(filename) Then
                _curWorkspaceOptions = WorkspaceView.WorkspaceOptions.None
                OpenWorkspace(filename, _curWorkspaceOptions)
                _currentWorkspaceFile = filename
            Else
                Log.VerboseFormat("Default workspace file '{0}' does not exist.", filename)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Uses the configured workspace folder when it is set and exists, otherwise the default
    ''' folder. The result ends with exactly one backslash; for example, a folder given as X or as
    ''' X\\ becomes X\. The result is empty only when no folder can be found at all.
    ''' </summary>
    Private Function GetWorkspacePath() As String
        Dim _defaultWorkspacesPath As String = Basler.ConfigSettings.UserSettings.Get().Core.WorkspaceFilePath
        If (String.IsNullOrEmpty(_defaultWorkspacesPath) OrElse Not Directory.Exists(_defaultWorkspacesPath)) Then
            Log.VerboseFormat("Default workspace path [{0}] does not exist.  Using [{1}] instead.",
                              _defaultWorkspacesPath, Basler.BESTCOMSPro.Utilities.DefaultFolders.GetDefaultWorkspacePath())
            _defaultWorkspacesPath = Basler.BESTCOMSPro.Utilities.DefaultFolders.GetDefaultWorkspacePath()
        End If

        If String.IsNullOrEmpty(_defaultWorkspacesPath) Then
            Return String.Empty
        End If

        ' Make sure the path ends with a trailing "\"
        _defaultWorkspacesPath = _defaultWorkspacesPath.TrimEnd(Chr(Asc("\"))) & "\"
        Return _defaultWorkspacesPath
    End Function

    ''' <summary>
    ''' Full path of default.wks in the workspace folder, or empty when there is no folder.
    ''' </summary>
    Private Function GetDefaultWorkspaceFile() As String
        Dim _defaultWorkspacesPath As String = GetWorkspacePath()
        If String.IsNullOrEmpty(_defaultWorkspacesPath) Then
            Return String.Empty
        End If

        Return _defaultWorkspacesPath & "default.wks"
    End Function

    ''' <summary>
    ''' Adds .wks when the name has no extension, then drops any directory part, so the result is
    ''' always a bare file name inside the workspace folder. For example, sub\mine becomes the
    ''' folder followed by mine.wks.
    ''' </summary>
    Private Function GetWorkspaceFile(ByVal filename As String) As String
        Dim _defaultWorkspacesPath As String = GetWorkspacePath()

        If _defaultWorkspacesPath = String.Empty Then
            Return String.Empty
        End If

        If Not Path.HasExtension(filename) Then
            filename = filename & ".wks"
        End If

        filename = Path.GetFileName(filename)
        Return _defaultWorkspacesPath & filename
    End Function

    ''' <summary>
    ''' The user's temp folder, with exactly one trailing backslash so the fixed file names below
    ''' can simply be appended.
    ''' </summary>
    Private Shared Function GetTempPath() As String
        Return Path.GetTempPath.TrimEnd(Chr(Asc("\"))) & "\"
    End Function

    ''' <summary>
    ''' Each workspace part has a fixed temp file: mwks.tmp for the metering layout, swks.tmp for
    ''' the settings layout, gwks.tmp for general layout, vwks.tmp for view properties and wks.tmp
    ''' for the whole packed file. Saving and restoring both reuse these names.
    ''' </summary>
    Private Shared ReadOnly Property TmpMeteringWorkspaceFile() As String
        Get
            Dim _tempWorkspacesPath As String = GetTempPath()
            If _tempWorkspacesPath = String.Empty Then
                Return String.Empty
            End If

            Return _tempWorkspacesPath & "mwks.tmp"
        End Get
    End Property

    Private Shared ReadOnly Property TmpSettingsWorkspaceFile() As String
        Get
            Dim _tempWorkspacesPath As String = GetTempPath()
            If _tempWorkspacesPath = String.Empty Then
                Return String.Empty
            End If

            Return _tempWorkspacesPath & "swks.tmp"
        End Get
    End Property

    Private Shared ReadOnly Property TmpGeneralWorkspaceFile() As String
        Get
            Dim _tempWorkspacesPath As String = GetTempPath()
            If _tempWorkspacesPath = String.Empty Then
                Return String.Empty
            End If

            Return _tempWorkspacesPath & "gwks.tmp"
        End Get
    End Property

    Private Shared ReadOnly Property TmpWorkspaceFile() As String
        Get
            Dim _tempWorkspacesPath As String = GetTempPath()
            If _tempWorkspacesPath = String.Empty Then
                Return String.Empty
            End If

            Return _tempWorkspacesPath & "wks.tmp"
        End Get
    End Property

    Private Shared ReadOnly Property TmpVwWorkspaceFile() As String
        Get
            Dim _tempWorkspacesPath As String = GetTempPath()
            If _tempWorkspacesPath = String.Empty Then
                Return String.Empty
            End If

            Return _tempWorkspacesPath & "vwks.tmp"
        End Get
    End Property

    ''' <summary>
    ''' Saves over the current file with the current options when that file exists; otherwise asks
    ''' for a name through Save As.
    ''' </summary>
    Private Sub SaveWorkspace()
        If File.Exists(_currentWorkspaceFile) Then
            SaveWorkspace(_currentWorkspaceFile, _curWorkspaceOptions)
        Else
            SaveWorkspaceAs()
        End If
    End Sub

    ''' <summary>
    ''' Before saving, checks that the chosen path can be written by deleting any existing file
    ''' there and then creating and deleting an empty one. A failure shows a message and leaves the
    ''' current workspace name unchanged. An existing file at that path is removed during this
    ''' check, before the new content is written.
    ''' </summary>
    Private Sub SaveWorkspaceAs()
        Dim startPath As String = CurrentWorkspaceFile
        If String.IsNullOrEmpty(startPath) Then
            startPath = GetWorkspacePath()
        End If

        Using wkSaveForm As New WorkspaceView()
            If wkSaveForm.ShowDialog(startPath, WorkspaceAction.SaveWorkspace) = Windows.Forms.DialogResult.OK Then
                ' check if we can write the file
                Try
                    If File.Exists(wkSaveForm.FileName) Then
                        File.Delete(wkSaveForm.FileName)
                    End If

                    File.CreateText(wkSaveForm.FileName).Close()
                    File.Delete(wkSaveForm.FileName)
                Catch ex As Exception
                    ex.Data.Add("Specific Error", "Unable to create file: ")
                    Log.Error(ex)
                    MsgBox(ml_string(321, "Unable to create file: ") & wkSaveForm.FileName & ml_string(322, " Please ensure this is a valid filename and you have the correct permissions to create the file here"))
                    Exit Sub
                End Try

                ' The new name and options become current once SaveWorkspace returns.
                SaveWorkspace(wkSaveForm.FileName, wkSaveForm.Options)

                _currentWorkspaceFile = wkSaveForm.FileName
                _curWorkspaceOptions = wkSaveForm.Options
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Always saves both panels to default.wks in the workspace folder and makes that file the
    ''' current workspace.
    ''' </summary>
    Private Sub SaveAsDefaultWorkspace()
        Dim wkFile As String = GetDefaultWorkspaceFile()
        _currentWorkspaceFile = wkFile
        _curWorkspaceOptions = WorkspaceView.WorkspaceOptions.Metering Or WorkspaceView.WorkspaceOptions.Settings
        SaveWorkspace(_currentWorkspaceFile, _curWorkspaceOptions)
    End Sub

    ''' <summary>
    ''' Writes each part to its temp file: the selected dock panels' layouts as Unicode XML, the
    ''' panel visibility and splitter percentage, and a Views document to which each open view adds
    ''' its own properties, metering first. PackWorkspace then merges the parts into the target
    ''' file, and the temp files are deleted only when packing succeeds. Exceptions are logged and
    ''' not rethrown.
    ''' </summary>
    Private Sub SaveWorkspace(ByVal filename As String, ByVal opt As WorkspaceView.WorkspaceOptions)
        Try
            ' Serialize Dockpanels to temp files
            If (opt And WorkspaceView.WorkspaceOptions.Metering) > 0 Then
                View.uiMeteringDockPanel.SaveAsXml(TmpMeteringWorkspaceFile, System.Text.Encoding.Unicode)
            End If
            If (opt And WorkspaceView.WorkspaceOptions.Settings) > 0 Then
                View.uiSettingsDockPanel.SaveAsXml(TmpSettingsWorkspaceFile, System.Text.Encoding.Unicode)
            End If

            ' Serialize PanelPosition to temp files
            Dim wks As New GeneralWorkspaceXML()
            wks.MeteringPanelVisible = View.uiMeteringDockPanel.Visible
            wks.SettingsPanelVisible = View.uiSettingsDockPanel.Visible
            ' Stored as a percentage of the two panels' combined height; for example, a position
            ' of 200 with heights 300 and 200 gives 200 / 500 * 100 = 40.
            wks.SplitterPercentage = CSng(View.uiSplitter.SplitPosition / (View.uiMeteringDockPanel.Height + View.uiSettingsDockPanel.Height) * 100)
            wks.Save(TmpGeneralWorkspaceFile)

            ' Each view writes its own XML between the opening and closing Views tags, so
            ' PackWorkspace can load this file only if every SerializeViewToWorkspace writes
            ' well-formed elements.
            Using w As New StreamWriter(File.Open(TmpVwWorkspaceFile, FileMode.Create), New System.Text.UTF8Encoding)
                w.WriteLine("<Views>")

                For Each controller As BaseController In MeteringControllers.Controllers
                    If Not controller.View Is Nothing Then
                        controller.View.SerializeViewToWorkspace(w)
                    End If
                Next
                For Each controller As BaseController In SettingControllers.Controllers
                    If Not controller.View Is Nothing Then
                        controller.View.SerializeViewToWorkspace(w)
                    End If
                Next

                w.WriteLine("</Views>")
            End Using

            Dim errmsg As String = String.Empty
            If Not PackWorkspace(filename, errmsg, opt) Then
                Log.ErrorFormat("PackWorkspace Failed: {0}", errmsg)
            Else
                DeleteTmpPackFiles()
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the temp parts back and builds an uncompressed document with a ROOT_NODE_V1 root
    ''' holding DockPanel_Metering, DockPanel_Settings, General and ViewProperties. A panel element
    ''' stays empty when that panel was not selected. The document is gzipped into the text of a
    ''' ROOT_NODE element, saved to the temp workspace file and copied over the target. Only a
    ''' failed copy returns False with errmsg set; other errors are logged and shown in a message
    ''' box.
    ''' </summary>
    Private Function PackWorkspace(ByVal filename As String,
                                   ByRef errmsg As String,
                                   ByVal opt As WorkspaceView.WorkspaceOptions) As Boolean

        Dim wksXmlDoc As New System.Xml.XmlDocument
        Dim wksMeteringXmlDoc As New System.Xml.XmlDocument
        Dim wksSettingsXmlDoc As New System.Xml.XmlDocument
        Dim wksGeneralXmlDoc As New XmlDocument
        Dim wksVwXmlDoc As New System.Xml.XmlDocument

        Try
            If (opt And WorkspaceView.WorkspaceOptions.Metering) > 0 Then
                wksMeteringXmlDoc.Load(TmpMeteringWorkspaceFile)
            End If

            If (opt And WorkspaceView.WorkspaceOptions.Settings) > 0 Then
                wksSettingsXmlDoc.Load(TmpSettingsWorkspaceFile)
            End If
            wksGeneralXmlDoc.Load(TmpGeneralWorkspaceFile)
            wksVwXmlDoc.Load(TmpVwWorkspaceFile)

            Dim wksUncompressedXmlDoc As New System.Xml.XmlDocument
            Dim wksRoot As System.Xml.XmlElement = wksUncompressedXmlDoc.CreateElement(ROOT_NODE_V1)
            wksRoot.SetAttribute(VERSION_ATTR, CURRENT_VERSION.ToString)
            wksRoot.SetAttribute(APP_ATTR, "BESTCOMSPro")
            wksUncompressedXmlDoc.AppendChild(wksRoot)

            Dim wkMetering As System.Xml.XmlElement =
                        wksUncompressedXmlDoc.CreateElement("DockPanel_Metering")

            If (opt And WorkspaceView.WorkspaceOptions.Metering) > 0 Then
                ' ImportNode is needed because the node belongs to another XmlDocument; True
                ' copies its whole subtree.
                wkMetering.AppendChild(wksUncompressedXmlDoc.ImportNode(wksMeteringXmlDoc.SelectSingleNode("/DockPanel"), True))
            End If

            Dim wkSettings As System.Xml.XmlElement =
                        wksUncompressedXmlDoc.CreateElement("DockPanel_Settings")

            If (opt And WorkspaceView.WorkspaceOptions.Settings) > 0 Then
                wkSettings.AppendChild(wksUncompressedXmlDoc.ImportNode(wksSettingsXmlDoc.SelectSingleNode("/DockPanel"), True))
            End If

            Dim wkGeneral As System.Xml.XmlElement =
                        wksUncompressedXmlDoc.CreateElement("General")

            wkGeneral.AppendChild(wksUncompressedXmlDoc.ImportNode(wksGeneralXmlDoc.SelectSingleNode("/GeneralWorkspaceXML"), True))

            Dim wkViews As System.Xml.XmlElement = wksUncompressedXmlDoc.CreateElement("ViewProperties")
            wkViews.AppendChild(wksUncompressedXmlDoc.ImportNode(wksVwXmlDoc.SelectSingleNode("/Views"), True))

            wksUncompressedXmlDoc.DocumentElement.AppendChild(wkMetering)
            wksUncompressedXmlDoc.DocumentElement.AppendChild(wkSettings)
            wksUncompressedXmlDoc.DocumentElement.AppendChild(wkGeneral)
            wksUncompressedXmlDoc.DocumentElement.AppendChild(wkViews)

            Dim wkCompressed As System.Xml.XmlElement = wksXmlDoc.CreateElement(ROOT_NODE)
            ' The whole inner document becomes one Base64 string, so the saved file holds a single
            ' element with text content.
            wkCompressed.InnerText = CompressData(wksUncompressedXmlDoc)
            wksXmlDoc.AppendChild(wkCompressed)

            wksXmlDoc.Save(TmpWorkspaceFile)
            Try
                File.Copy(TmpWorkspaceFile, filename, True)
            Catch ex As Exception
                errmsg = ml_string(325, "Error copying temp workspace file to workspace directory")
                Log.Error(ex)
                Return False
            End Try

        Catch ex As Exception
            Log.Error(ex)
            MsgBox(ex.Message)
        Finally
            ' The Finally empties every document used here, whether packing succeeded or not.
            wksXmlDoc.RemoveAll()

            wksMeteringXmlDoc.RemoveAll()
            wksSettingsXmlDoc.RemoveAll()
            wksGeneralXmlDoc.RemoveAll()
            wksVwXmlDoc.RemoveAll()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Shows the load dialog, starting from the current file or the workspace folder. A file that
    ''' does not exist produces a message. The workspace is loaded only if every open view
    ''' validates; otherwise nothing happens, and the current workspace name stays as it was.
    ''' </summary>
    Private Sub OpenWorkspace()
        Using wkSaveForm As New WorkspaceView()
            Dim startPath As String = CurrentWorkspaceFile
            If String.IsNullOrEmpty(startPath) Then
                startPath = GetWorkspacePath()
            End If
            If wkSaveForm.ShowDialog(startPath, WorkspaceAction.LoadWorkspace) = Windows.Forms.DialogResult.OK Then
                ' Now lets open the file and get to work
                If Not File.Exists(wkSaveForm.FileName) Then
                    MsgBox(String.Format(ml_string(323, "The specified file: {0} does not exist"), wkSaveForm.FileName))
                    Exit Sub
                Else
                    If ValidateAllViews() Then
                        OpenWorkspace(wkSaveForm.FileName, wkSaveForm.Options)
                        _currentWorkspaceFile = wkSaveForm.FileName
                        _curWorkspaceOptions = wkSaveForm.Options
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Pauses auto-refresh through Initialized and restores it in the Finally. The work runs as
    ''' RestoreWorkspace inside a modal wait dialog, and each of its UI steps moves onto the
    ''' window's thread when needed. After the dialog closes, the options that were actually applied
    ''' are returned through opt.
    ''' </summary>
    Private Sub OpenWorkspace(ByVal filename As String,
                              ByRef opt As WorkspaceView.WorkspaceOptions)
        If Not File.Exists(filename) Then
            Exit Sub
        End If
        Try
            Initialized = False
            Dim args As New RestoreWorkspaceArgs()
            args.fileName = filename
            args.options = opt
            Using waitForm As New WaitView(View.MdiParent)
                waitForm.Initialize(ml_string(389, "Restoring the workspace..."),
                                    String.Format(ml_string(390, "Restoring {0} ..."), Path.GetFileName(filename)),
                                    "*EMPTY*", False, 100, 1, True,
                                    New WaitView.WaitViewDelegate(AddressOf Me.RestoreWorkspace), args)

                waitForm.UseWaitCursor = True

                waitForm.ShowDialog(View)
            End Using

            opt = args.options
        Finally
            Initialized = True
        End Try


    End Sub

    ''' <summary>
    ''' Holds _ignorePanelToggle True while the panels are rebuilt, unpacks the file into the temp
    ''' parts, and chooses the options. Each panel is restored only if its temp file exists and the
    ''' options ask for it; the general layout is restored whenever present, then the view
    ''' properties. The Finally removes the temp files, allows toggles again, refreshes all views
    ''' and closes the wait dialog, including after an early Exit Sub.
    ''' </summary>
    Private Sub RestoreWorkspace(ByVal closeFormDelegate As WaitView.CloseFormDelegate,
                                 ByVal waitview As IStatusView,
                                 ByVal args As Object)
        _ignorePanelToggle = True
        Dim wargs As RestoreWorkspaceArgs = CType(args, RestoreWorkspaceArgs)
        Dim wsopt As WorkspaceView.WorkspaceOptions = wargs.options

        Try
            Dim errmsg As String = String.Empty
            Dim uopt As WorkspaceView.WorkspaceOptions = WorkspaceView.WorkspaceOptions.None
            If Not UnPackWorkspace(wargs.fileName, errmsg, uopt) Then
                Log.ErrorFormat("UnPackWorkspace Failed: {0}", errmsg)
                Exit Sub
            End If

            ' Options chosen in the dialog take priority; None takes what the file contained. For
            ' example, None with a file holding both panels gives Metering Or Settings.
            If wsopt <= WorkspaceView.WorkspaceOptions.None Then
                wsopt = uopt
            End If

            If System.IO.File.Exists(TmpMeteringWorkspaceFile) And ((wsopt And WorkspaceView.WorkspaceOptions.Metering) > 0) Then
                RestoreMeteringPanel()
            End If

            If System.IO.File.Exists(TmpSettingsWorkspaceFile) And ((wsopt And WorkspaceView.WorkspaceOptions.Settings) > 0) Then
                RestoreSettingsPanel()
            End If

            If System.IO.File.Exists(TmpGeneralWorkspaceFile) Then
                RestoreGeneralWorkspaceOptions()
            End If

            DeSerializeViewsFromWorkspace(wsopt)
            ' Passes the applied options back so OpenWorkspace can report them to its caller.
            wargs.options = wsopt

        Catch ex As Exception
            Log.Error(ex)
        Finally
            DeleteTmpPackFiles()
            _ignorePanelToggle = False
            UpdateAllViews()
            closeFormDelegate.Invoke()
        End Try
    End Sub

    ''' <summary>
    ''' Closes every metering view except the explorer tree, which is excluded by its type name, and
    ''' detaches the explorer from the dock panel. LoadFromXml then rebuilds the layout, calling
    ''' GetContentFromMeteringPersistString for each saved content.
    ''' </summary>
    Private Sub RestoreMeteringPanel()
        If (View.InvokeRequired()) Then
            View.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf RestoreMeteringPanel))
            Return
        End If

        Dim dockCB As New WeifenLuo.WinFormsUI.Docking.DeserializeDockContent(AddressOf GetContentFromMeteringPersistString)
        Dim excludeViews As New List(Of String)
        excludeViews.Add(GetType(MainMDITreeView).Name)
        CloseAllDockPanelWindows(TreeViewCollection.TreeViewLoadType.Metering, excludeViews)
        View.MeteringExplorer.DockPanel = Nothing
        View.uiMeteringDockPanel.LoadFromXml(TmpMeteringWorkspaceFile, dockCB)

    End Sub

    ''' <summary>
    ''' Same steps for the settings panel, with the settings explorer kept and
    ''' GetContentFromSettingsPersistString supplying the contents.
    ''' </summary>
    Private Sub RestoreSettingsPanel()
        If (View.InvokeRequired()) Then
            View.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf RestoreSettingsPanel))
            Return
        End If

        Dim dockCB As New WeifenLuo.WinFormsUI.Docking.DeserializeDockContent(AddressOf GetContentFromSettingsPersistString)
        Dim excludeViews As New List(Of String)
        excludeViews.Add(GetType(MainMDITreeView).Name)
        CloseAllDockPanelWindows(TreeViewCollection.TreeViewLoadType.Settings, excludeViews)
        View.SettingsExplorer.DockPanel = Nothing
        View.uiSettingsDockPanel.LoadFromXml(TmpSettingsWorkspaceFile, dockCB)

    End Sub

    ''' <summary>
    ''' Lowers _ignorePanelToggle only while the saved visibility is applied, so the toggles take
    ''' effect, then raises it again because RestoreWorkspace keeps it set until its Finally. The
    ''' splitter percentage is applied only when both panels are to be shown.
    ''' </summary>
    Private Sub RestoreGeneralWorkspaceOptions()
        If (View.InvokeRequired()) Then
            View.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf RestoreGeneralWorkspaceOptions))
            Return
        End If

        Dim wks As New GeneralWorkspaceXML()
        wks.Load(TmpGeneralWorkspaceFile)

        _ignorePanelToggle = False
        SetMeteringViewState(wks.MeteringPanelVisible)
        SetSettingsViewState(wks.SettingsPanelVisible)
        _ignorePanelToggle = True
        If (wks.MeteringPanelVisible AndAlso wks.SettingsPanelVisible) Then
            SetSplitterPercent(wks.SplitterPercentage)
        End If
    End Sub

    ''' <summary>
    ''' Copies the file to the temp workspace path and inspects it. A ROOT_NODE_V1 root with content
    ''' is the uncompressed layout and is split by UnPackWorkspaceV1. A ROOT_NODE element holds
    ''' Base64 gzip text; it is decompressed and, when its inner version is 2 or lower, split the
    ''' same way into the temp part files. opt reports which panels the file held.
    ''' </summary>
    Private Function UnPackWorkspace(ByVal filename As String,
                                     ByRef errmsg As String,
                                     ByRef opt As WorkspaceView.WorkspaceOptions) As Boolean
        Dim wkspaceName As String = filename
        If String.IsNullOrEmpty(wkspaceName) Then
            errmsg = "Unable to find workspace file: " & filename
            Return False
        End If

        Try
            File.Copy(wkspaceName, TmpWorkspaceFile, True)
        Catch ex As Exception
            ex.Data.Add("SpecificError", "Error copying workspace file to temp directory")
            Log.Error(ex)
            Return False
        End Try

        Try
            ' Attempt to load it as the newest workspace type
            Dim wkXmlDoc As New System.Xml.XmlDocument With {.XmlResolver = Nothing}
            wkXmlDoc.Load(TmpWorkspaceFile)

            Dim wkElem As System.Xml.XmlElement
            ' Is it format version 1
            wkElem = TryCast(wkXmlDoc.SelectSingleNode(String.Format("//{0}", ROOT_NODE_V1)), System.Xml.XmlElement)
            If Not wkElem Is Nothing AndAlso wkElem.HasChildNodes() Then
                Return UnPackWorkspaceV1(TmpWorkspaceFile, errmsg, opt)
            End If

            ' Is it format version 2 (compressed)
            wkElem = TryCast(wkXmlDoc.SelectSingleNode(String.Format("//{0}", ROOT_NODE)), System.Xml.XmlElement)
            If Not wkElem Is Nothing AndAlso wkElem.HasChildNodes() Then
                ' Base64 text contains no characters that XML escapes, so InnerXml here is the
                ' same as the element's text.
                Dim wks As System.Xml.XmlDocument = DecompressData2XML(wkElem.InnerXml)
                If wks.HasChildNodes() Then
                    wkElem = TryCast(wks.SelectSingleNode(String.Format("//{0}", ROOT_NODE_V1)), System.Xml.XmlElement)
                    If Not wkElem Is Nothing AndAlso wkElem.HasChildNodes() Then
                        If Convert.ToInt32(wkElem.GetAttribute(VERSION_ATTR)) <= 2 Then
                            ' This is an expanded/decompressed format 2 workspace
                            ' Save it as format 1
                            Dim wksMeteringXmlDoc As New System.Xml.XmlDocument
                            Dim wksSettingsXmlDoc As New System.Xml.XmlDocument
                            Dim wksGeneralXmlDoc As New XmlDocument
                            Dim wksVwXmlDoc As New System.Xml.XmlDocument

                            Dim wkNode As System.Xml.XmlNode = wks.SelectSingleNode(String.Format("//{0}/DockPanel_Metering/DockPanel", ROOT_NODE_V1))
                            ' opt is built up from what is present; for example, a file with only
                            ' a settings layout gives None Or Settings, which is Settings.
                            opt = WorkspaceView.WorkspaceOptions.None
                            If Not wkNode Is Nothing Then
                                opt = WorkspaceView.WorkspaceOptions.Metering
                                wksMeteringXmlDoc.AppendChild(wksMeteringXmlDoc.ImportNode(wkNode, True))
                                wksMeteringXmlDoc.Save(TmpMeteringWorkspaceFile)
                            End If

                            wkNode = wks.SelectSingleNode(String.Format("//{0}/DockPanel_Settings/DockPanel", ROOT_NODE_V1))
                            If Not wkNode Is Nothing Then
                                opt = opt Or WorkspaceView.WorkspaceOptions.Settings
                                wksSettingsXmlDoc.AppendChild(wksSettingsXmlDoc.ImportNode(wkNode, True))
                                wksSettingsXmlDoc.Save(TmpSettingsWorkspaceFile)
                            End If

                            ' Unlike the panel and view parts, the General part is required. If it
                            ' is missing, ImportNode fails, and the exception is logged and shown.
                            wksGeneralXmlDoc.AppendChild(wksGeneralXmlDoc.ImportNode(wks.SelectSingleNode(String.Format("//{0}/General/GeneralWorkspaceXML", ROOT_NODE_V1)), True))
                            wksGeneralXmlDoc.Save(TmpGeneralWorkspaceFile)

                            wkNode = wks.SelectSingleNode(String.Format("//{0}/ViewProperties/Views", ROOT_NODE_V1))
                            If Not wkNode Is Nothing Then
                                wksVwXmlDoc.AppendChild(wksVwXmlDoc.ImportNode(wkNode, True))
                                wksVwXmlDoc.Save(TmpVwWorkspaceFile)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            MsgBox(ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Splits an uncompressed workspace whose root is the literal workspace element into the same
    ''' temp part files, setting opt from the panel layouts it finds. Errors are logged, placed in
    ''' errmsg and shown in a message box.
    ''' </summary>
    Private Function UnPackWorkspaceV1(ByVal filename As String,
                                       ByRef errmsg As String,
                                       ByRef opt As WorkspaceView.WorkspaceOptions) As Boolean

        Dim wkXmlDoc As New System.Xml.XmlDocument With {.XmlResolver = Nothing}
        Dim wksMeteringXmlDoc As New System.Xml.XmlDocument
        Dim wksSettingsXmlDoc As New System.Xml.XmlDocument
        Dim wksGeneralXmlDoc As New XmlDocument
        Dim wksVwXmlDoc As New System.Xml.XmlDocument

        Try
            opt = WorkspaceView.WorkspaceOptions.None
            wkXmlDoc.Load(filename)
            Dim wkNode As System.Xml.XmlNode = wkXmlDoc.SelectSingleNode("/workspace/DockPanel_Metering/DockPanel")
            If Not wkNode Is Nothing Then
                opt = WorkspaceView.WorkspaceOptions.Metering
                wksMeteringXmlDoc.AppendChild(wksMeteringXmlDoc.ImportNode(wkNode, True))
                wksMeteringXmlDoc.Save(TmpMeteringWorkspaceFile)
            End If

            wkNode = wkXmlDoc.SelectSingleNode("/workspace/DockPanel_Settings/DockPanel")
            If Not wkNode Is Nothing Then
                opt = opt Or WorkspaceView.WorkspaceOptions.Settings
                wksSettingsXmlDoc.AppendChild(wksSettingsXmlDoc.ImportNode(wkNode, True))
                wksSettingsXmlDoc.Save(TmpSettingsWorkspaceFile)
            End If

            wksGeneralXmlDoc.AppendChild(wksGeneralXmlDoc.ImportNode(wkXmlDoc.SelectSingleNode("/workspace/General/GeneralWorkspaceXML"), True))
            wksGeneralXmlDoc.Save(TmpGeneralWorkspaceFile)

            wkNode = wkXmlDoc.SelectSingleNode("/workspace/ViewProperties/Views")
            If Not wkNode Is Nothing Then
                wksVwXmlDoc.AppendChild(wksVwXmlDoc.ImportNode(wkNode, True))
                wksVwXmlDoc.Save(TmpVwWorkspaceFile)
            End If
        Catch ex As Exception
            Log.Error(ex)
            errmsg = ex.Message
            MsgBox(ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Callbacks used by the dock panels' LoadFromXml, each bound to its own tree and panel type.
    ''' </summary>
    Private Function GetContentFromMeteringPersistString(ByVal persistString As String) As WeifenLuo.WinFormsUI.Docking.IDockContent
        Return GetContentFromPersistString(persistString, _meteringTreeData, TreeViewCollection.TreeViewLoadType.Metering)
    End Function

    Private Function GetContentFromSettingsPersistString(ByVal persistString As String) As WeifenLuo.WinFormsUI.Docking.IDockContent
        Return GetContentFromPersistString(persistString, _settingsTreeData, TreeViewCollection.TreeViewLoadType.Settings)
    End Function

    ''' <summary>
    ''' Builds a view for one saved dock content. A persist string that names the explorer tree type
    ''' returns that panel's existing explorer. Any other string is split on the bar into view name
    ''' and suffix; for example, ViewA|2 gives name ViewA and suffix 2. These must resolve to a tree
    ''' item that is valid, ready and enabled. A new controller is then created, initialized, added
    ''' to the panel's collection, and its view is returned.
    ''' </summary>
    Private Function GetContentFromPersistString(ByVal persistString As String,
                                                 ByVal treeData As TreeViewCollection,
                                                 ByVal viewType As TreeViewCollection.TreeViewLoadType) As WeifenLuo.WinFormsUI.Docking.IDockContent

        Try

            If persistString.Contains(GetType(MainMDITreeView).Name) Then

                Select Case viewType
                    Case TreeViewCollection.TreeViewLoadType.Metering
                        Return View.MeteringExplorer
                    Case TreeViewCollection.TreeViewLoadType.Settings
                        Return View.SettingsExplorer
                End Select

            Else

                Dim delimeters() As Char = {"|"c}
                Dim Strings() As String = persistString.Split(delimeters)
                Dim viewName As String = Strings(0)
                Dim viewNameSuffix As String = String.Empty
                If Strings.Length > 0 Then viewNameSuffix = Strings(1)
                Dim treeViewItem As TreeViewCollection.TreeViewItem = treeData.FindItemByViewNameAndViewSuffix(viewName, viewNameSuffix)
                If treeViewItem IsNot Nothing AndAlso treeViewItem.IsValidScreen And treeViewItem.IsScreenReady And treeViewItem.IsEnabled Then
                    Dim controller = _app.CreateController(treeViewItem.ControllerName, viewType)

                    Dim dataController = TryCast(controller, BaseDataController)
                    If dataController IsNot Nothing Then
                        dataController.Initialize(_app, treeViewItem)
                        If viewType = TreeViewCollection.TreeViewLoadType.Metering Then
                            MeteringControllers.Add(controller)
                        Else
                            SettingControllers.Add(controller)
                        End If

                        ' The returned view is placed by the dock panel, so it is not shown here,
                        ' unlike in OpenNewView.
                        Return dataController.View
                    Else
                        Log.ErrorFormat("BaseMainMDIViewController.GetContentFromPersisString: unable to create controller {0}", treeViewItem.ControllerName)
                    End If
                End If

            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try

        ' Nothing is returned for an unknown or disabled item, a controller that is not a
        ' BaseDataController, or any exception.
        Return Nothing
    End Function

    Private Delegate Sub DeSerializeViewsFromWorkspaceDelegate(ByVal options As WorkspaceView.WorkspaceOptions)

    ''' <summary>
    ''' Runs on the window's thread and passes the whole Views document to each open view in the
    ''' selected panels, leaving each view to find its own entry. With options of None, both panels
    ''' are processed. The controllers created during LoadFromXml are already in the collections by
    ''' now, so the restored views receive their properties.
    ''' </summary>
    Private Sub DeSerializeViewsFromWorkspace(ByVal opt As WorkspaceView.WorkspaceOptions)
        If (View.InvokeRequired) Then
            View.Invoke(New DeSerializeViewsFromWorkspaceDelegate(AddressOf DeSerializeViewsFromWorkspace), opt)
            Return
        End If

        If Not System.IO.File.Exists(TmpVwWorkspaceFile) Then
            Return
        End If

        Try
            Dim wkXmlDoc As New System.Xml.XmlDocument With {.XmlResolver = Nothing}

            wkXmlDoc.Load(TmpVwWorkspaceFile)

            If opt = WorkspaceView.WorkspaceOptions.None OrElse
               (opt And WorkspaceView.WorkspaceOptions.Metering) = WorkspaceView.WorkspaceOptions.Metering Then
                For Each controller As BaseController In MeteringControllers.Controllers
                    If Not controller.View Is Nothing Then
                        controller.View.DeSerializeViewFromWorkspace(wkXmlDoc)
                    End If
                Next
            End If

            If opt = WorkspaceView.WorkspaceOptions.None OrElse
               (opt And WorkspaceView.WorkspaceOptions.Settings) = WorkspaceView.WorkspaceOptions.Settings Then
                For Each controller As BaseController In SettingControllers.Controllers
                    If Not controller.View Is Nothing Then
                        controller.View.DeSerializeViewFromWorkspace(wkXmlDoc)
                    End If
                Next
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Tries each of the five temp files on its own; a file that cannot be deleted is logged and
    ''' does not stop the others.
    ''' </summary>
    Private Sub DeleteTmpPackFiles()
        Dim files() As String = {TmpMeteringWorkspaceFile, TmpSettingsWorkspaceFile, TmpGeneralWorkspaceFile, TmpVwWorkspaceFile, TmpWorkspaceFile}

        For Each filename As String In files
            Try
                If File.Exists(filename) Then
                    File.Delete(filename)
                End If
            Catch ex As Exception
                Log.Error(ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Saves the document through a GZipStream into memory and Base64-encodes the bytes. The inner
    ''' Using must end before ToArray so the gzip stream writes its final block. ToArray still works
    ''' after the memory stream has been closed with it. Returns Nothing on failure.
    ''' </summary>
    Private Function CompressData(ByVal doc As System.Xml.XmlDocument) As String
        Try
            Dim text As String = String.Empty

            Using ms As New MemoryStream
                Using zip As New GZipStream(ms, CompressionMode.Compress)
                    doc.Save(zip)
                End Using
                text = Convert.ToBase64String(ms.ToArray())
            End Using

            Return text
        Catch ex As Exception
            Log.Error(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reverses CompressData: Base64 to bytes, gunzip, then load as XML without resolving external
    ''' resources. Invalid Base64 or corrupt data is logged and returns Nothing.
    ''' </summary>
    Private Function DecompressData2XML(ByVal text As String) As System.Xml.XmlDocument
        Try
            Dim bytes As Byte() = Convert.FromBase64String(text)
            Dim doc As New System.Xml.XmlDocument With {.XmlResolver = Nothing}

            Using ms As New MemoryStream(bytes)
                Using zip As New GZipStream(ms, CompressionMode.Decompress)
                    doc.Load(zip)
                End Using
            End Using

            Return doc
        Catch ex As Exception
            Log.Error(ex)
            Return Nothing
        End Try
    End Function

#End Region

#End Region

End Class
