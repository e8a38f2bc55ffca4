' Hosts a ZedGraph curve display, two checkboxes that show or hide settings groups, a help button
' and a file/RAM/flash configuration control. The view acts on none of these itself: each child
' control's event is re-raised as one of this view's own events for the controller to handle.
' Initialize must run first so that the typed controller is stored.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ZGphUtils
Imports Basler.TracerX
Imports ZedGraph

Public Class OELCurveView
    Inherits BaseSettingsView
    Implements IFileRamFlashView

#Region " EVENTS "

    ''' <summary> Notify the controller when the any of the UC in Filename or Ram or Flash groupbox has been changed </summary>
    Public Event ConfigChanged(ByVal sender As Object, ByVal cfgType As Utilities.ConfigType) Implements IFileRamFlashView.ConfigChanged
    ''' <summary> Notify user when the user has changed visibility of a SG </summary>
    Public Event SettingsGroupVisibilityChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary> Notify the controller when the protection Element Help button has been clicked </summary>
    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Set by Initialize through TryCast, so it stays Nothing when the controller passed in is not
    ''' an OELCurveController.
    ''' </summary>
    Private _controller As OELCurveController

    Public ReadOnly Property ZedGraphControl() As ZedGraph.ZedGraphControl
        Get
            Return uiZedGraphControl
        End Get
    End Property

    ''' <summary>
    ''' Reading returns only the graph's state, while setting applies the same value to the graph
    ''' and both checkboxes so they stay in step; the help button and file/RAM/flash control are
    ''' left untouched.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return uiZedGraphControl.Enabled
        End Get
        Set(ByVal value As Boolean)
            uiZedGraphControl.Enabled = value
            uiShowSettingsGroup0.Enabled = value
            uiShowSettingsGroup1.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Checked to a new value raises CheckedChanged, so changing this property in code also
    ''' raises SettingsGroupVisibilityChanged.
    ''' </summary>
    Public Property ShowSettingsGroup0() As Boolean
        Get
            Return uiShowSettingsGroup0.Checked
        End Get
        Set(value As Boolean)
            uiShowSettingsGroup0.Checked = value
        End Set
    End Property

    Public Property ShowSettingsGroup1() As Boolean
        Get
            Return uiShowSettingsGroup1.Checked
        End Get
        Set(value As Boolean)
            uiShowSettingsGroup1.Checked = value
        End Set
    End Property
#End Region

#Region " PUB METHODS "

    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        _controller = TryCast(controller, OELCurveController)
    End Sub

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlashControl
    End Function

#End Region

#Region " EVENT HANDLERS "

    ''' <summary>
    ''' Re-raised with this view as sender, so listeners see the view rather than the inner control.
    ''' </summary>
    Private Sub uiFileRamFlashControl_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Handles uiFileRamFlashControl.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this passes the clicked checkbox as sender, so a listener can
    ''' tell which group changed.
    ''' </summary>
    Private Sub uiShowSettingsGroup_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowSettingsGroup1.CheckedChanged, uiShowSettingsGroup0.CheckedChanged
        RaiseEvent SettingsGroupVisibilityChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Runs each time ZedGraph builds its context menu, so the menu is localized and "set_default"
    ''' removed on every opening.
    ''' </summary>
    Private Sub uiZedGraphControl_ContextMenuBuilder(sender As ZedGraph.ZedGraphControl, menuStrip As ContextMenuStrip, mousePt As Point, objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles uiZedGraphControl.ContextMenuBuilder
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
    End Sub

#End Region

End Class
