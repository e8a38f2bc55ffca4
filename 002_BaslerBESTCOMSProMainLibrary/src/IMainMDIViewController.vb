' Controls the main MDI window of the host. It opens views and builds controllers either from a
' tree item or by controller name, reacts to configuration, security-level and state changes,
' shows alarm and attention indicators, and toggles or closes the metering and settings panels. It
' raises events when the view is activated or closing, and as an IDisposable it must be disposed
' by its owner.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool

Public Interface IMainMDIViewController
    Inherits IDisposable

    Event MainMDIViewActivated()
    ''' <summary>
    ''' Because the args are a CancelEventArgs, a handler can set Cancel.
    ''' </summary>
    Event MainMDIViewClosing(e As CancelEventArgs)

    Sub CloseMainMDIView()

    Sub Destroy()

    Sub Initialize(app As IApplication, inBetaMode As Boolean, showBetaString As Boolean)

    Sub OnConfigurationChanged(newConfig As ConfigType, context As Object)

    Sub OnSecurityLevelChanged(newSecurityLevel As Integer)

    Sub OnStateChanged(newState As App.ControllerState)

    Sub OpenNewView(treeItem As TreeViewCollection.TreeViewItem, viewType As TreeViewCollection.TreeViewLoadType)

    ''' <summary>
    ''' Overload that takes a controller name, with an optional suffix that defaults to empty.
    ''' </summary>
    Sub OpenNewView(controllerName As String, viewType As TreeViewCollection.TreeViewLoadType, Optional viewNameSuffix As String = "")

    Sub ShowAlarmsIndicator(showIndicator As Boolean)

    Sub ShowAttentionsIndicator(showIndicator As Boolean)

    Sub ToggleMeteringPanel()

    Sub ToggleSettingsPanel()

    Sub SetConnectionStatus(ByVal status As Basler.BESTCOMSPro.ccTool.App.ControllerState)

    Sub OpenDefaultWorkspace()

    Sub UpdateAllViews()

    Sub CloseAllMeteringWindows()

    Sub CloseAllSettingsWindows()

    Sub UpdateControllerDisplayStatus()

    Sub OnNotifyPluginClosing()

    Sub ShowDebugMenu()

    Function GetController(treeItem As TreeViewCollection.TreeViewItem, viewType As TreeViewCollection.TreeViewLoadType) As BaseController

    ''' <summary>
    ''' Mirrors the two OpenNewView overloads but returns the BaseController.
    ''' </summary>
    Function GetController(controllerName As String, viewType As TreeViewCollection.TreeViewLoadType, Optional viewNameSuffix As String = "") As BaseController

    Function ValidateAllViews() As Boolean

End Interface
