' Hosts a ZedGraph chart, two settings-group checkboxes, a file/RAM/flash control and a help
' button inside a settings view, and re-raises their user actions as the view's own events so the
' owning code never wires to the child controls directly. Enabled and the two ShowSettingsGroup
' properties read and write the child controls' state. Each time the chart builds its context
' menu, that menu is localized and trimmed.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Public Class HXLCurveView
    Inherits BaseSettingsView
    Implements IFileRamFlashView

#Region "Constructor(s)"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub
#End Region

#Region "Events"
    Public Event ConfigChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Implements IFileRamFlashView.ConfigChanged
    Public Event SettingsGroupVisibilityChanged(sender As Object, e As EventArgs)
    Public Event ShowBlockHelp(sender As Object, e As EventArgs)
#End Region

#Region "Public Properties"
    Public ReadOnly Property ZedGraphControl As ZedGraph.ZedGraphControl
        Get
            Return uiZedGraphControl
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base Enabled, so the getter reports only the chart's state while the
    ''' setter also covers both checkboxes, leaving the file/RAM/flash control and help button
    ''' untouched.
    ''' </summary>
    Public Shadows Property Enabled As Boolean
        Get
            Return Me.uiZedGraphControl.Enabled
        End Get
        Set(value As Boolean)
            Me.uiZedGraphControl.Enabled = value
            Me.uiShowSettingsGroup0.Enabled = value
            Me.uiShowSettingsGroup1.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this from code raises SettingsGroupVisibilityChanged whenever the checked state
    ''' actually changes, because it goes through the checkbox.
    ''' </summary>
    Public Property ShowSettingsGroup0 As Boolean
        Get
            Return Me.uiShowSettingsGroup0.Checked
        End Get
        Set(value As Boolean)
            Me.uiShowSettingsGroup0.Checked = value
        End Set
    End Property

    Public Property ShowSettingsGroup1 As Boolean
        Get
            Return Me.uiShowSettingsGroup1.Checked
        End Get
        Set(value As Boolean)
            Me.uiShowSettingsGroup1.Checked = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
    End Sub

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlashControl
    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Sender becomes this view rather than the inner control, matching the IFileRamFlashView
    ''' contract.
    ''' </summary>
    Private Sub uiFileRamFlashControl_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Handles uiFileRamFlashControl.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

    ''' <summary>
    ''' Both checkboxes share this handler and pass the checkbox itself as sender, so listeners can
    ''' tell which group changed.
    ''' </summary>
    Private Sub uiShowSettingsGroup_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowSettingsGroup0.CheckedChanged, uiShowSettingsGroup1.CheckedChanged
        RaiseEvent SettingsGroupVisibilityChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Localization runs before removing the "set_default" entry from the menu being built for this
    ''' right-click.
    ''' </summary>
    Private Sub uiZedGraphControl_ContextMenuBuilder(sender As ZedGraph.ZedGraphControl, menuStrip As ContextMenuStrip, mousePt As Point, objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles uiZedGraphControl.ContextMenuBuilder
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
    End Sub

#End Region

End Class
