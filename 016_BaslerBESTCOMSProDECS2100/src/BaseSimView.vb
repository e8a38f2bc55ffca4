' A base settings view for simulation screens. Initialize connects it to a simulation controller
' and the application. It then keeps a header of configuration-select, help and close controls in
' step with its display flags. UpdateView refreshes the File/RAM/Flash availability for this
' view's block, shows the controller's current configuration and enables controls by the
' controller's editability. User actions leave through events: a configuration pick raises
' ConfigChanged, and ShowView raises PopupView for a listener to open another view. Initialize
' must run before UpdateView, GetViewBlockNum or the help button, because they read _controller
' and _app.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App


Friend Class BaseSimView
    Inherits MainLibrary.BaseSettingsView
    Implements ISimulationView

    Public Event ConfigChanged(ByVal sender As Object, ByVal configuration As ConfigType)
    Event PopupView(ByVal name As String, ByVal Title As String)

    Protected _app As IApplication
    Protected _controller As ISimulationControllerBase
    Private _IsModal As Boolean
    Private _showFileRamFlashControl As Boolean = True
    Private _showHelpButton As Boolean = True
    Private _showHeader As Boolean = True

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        ' CType throws an InvalidCastException if the controller does not implement
        ' ISimulationControllerBase, so only simulation controllers can back this view.
        _controller = CType(controller, ISimulationControllerBase)
        _app = controller.App
    End Sub

#Region "Properties"

    Public Property IsModal() As Boolean Implements ISimulationView.IsModal
        Get
            Return _IsModal
        End Get
        Set(ByVal value As Boolean)
            _IsModal = value
            ' Close is visible only in a modal view while the header is shown.
            uiClose.Visible = value AndAlso _showHeader
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("Basler Properties"), _
     System.ComponentModel.Description("Show/Hide the File/Ram/Flash selection control.")> _
    Public Property ShowFileRamFlash() As Boolean
        Get
            Return _showFileRamFlashControl
        End Get
        Set(ByVal value As Boolean)
            _showFileRamFlashControl = value
            uiConfigSelect.Visible = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("Basler Properties"), _
    System.ComponentModel.Description("Show/Hide the Help button.")> _
    Public Property ShowHelpButton() As Boolean
        Get
            Return _showHelpButton
        End Get
        Set(ByVal value As Boolean)
            _showHelpButton = value
            uiHelp.Visible = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
       System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("Basler Properties"), _
       System.ComponentModel.Description("Show Header")> _
       Public Property ShowHeader() As Boolean
        Get
            Return _showHeader
        End Get
        Set(ByVal value As Boolean)
            _showHeader = value
            uiConfigSelect.Visible = value
            ' The header hides or shows all three controls, but Close still needs a modal view:
            ' ShowHeader True with IsModal False leaves Close hidden.
            uiClose.Visible = value AndAlso _IsModal
            uiHelp.Visible = value
        End Set
    End Property


#Region "Support"

    Private Sub EnableFileRamFlash()
        Dim canFile As Boolean
        Dim canRam As Boolean
        Dim canFlash As Boolean

        ' While the selector is hidden, availability is not recomputed and the selector keeps its
        ' last state.
        If ShowFileRamFlash Then
            ' Status is asked for a one-element array holding only this view's block. The result
            ' is then reduced to the three flags that the selector applies.
            FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(_app, New Integer() {GetViewBlockNum()}), canFile, canRam, canFlash)
            uiConfigSelect.UpdateAvailableState(canFile, canRam, canFlash)
        End If
    End Sub

    Private Sub PositionButtons()
        Try
            ' change button positions
            If IsModal Then
                ' Buttons are right-aligned with a 20-pixel margin and 10 pixels between them. For
                ' example, Width 400 and a Close width of 75 give Close.Left 305; a Help width of
                ' 75 then gives Help.Left 220.
                uiClose.Left = Me.Width - uiClose.Width - 20
                uiHelp.Left = uiClose.Left - uiHelp.Width - 10
                AutoSize = True
                AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            Else
                ' With no Close button, Help takes the right-hand slot itself.
                uiHelp.Left = Me.Width - uiHelp.Width - 20
                AutoSize = False
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

    Public Overridable Sub UpdateView() Implements ISimulationView.UpdateView
        EnableFileRamFlash()
        ' Availability is refreshed before the selected configuration is set, so the selector
        ' already knows which choices are allowed.
        uiConfigSelect.ConfigurationType = _controller.Configuration
        SetControlState()
    End Sub

    Protected Overridable Sub SetControlState()
        ' Enables controls through the base controller reference, using the editability reported
        ' by the simulation interface.
        Controller.SetControlsEnabledProperty(_controller.IsEditable)
    End Sub

    Protected Function GetViewBlockNum() As Integer
        ' The lookup uses this control's Name, so a view whose Name the controller does not
        ' recognise gets whatever block number the controller returns for it.
        Return _controller.GetViewBlockNumber(Name)
    End Function

    ''' <summary>
    ''' Runs on the Shown event; a modal view is auto-sized before its buttons are positioned.
    ''' </summary>
    Protected Overridable Sub FormShown()
        If IsModal Then
            AutoSize = True
        End If
        PositionButtons()
    End Sub

    Protected Sub ShowView(ByVal name As String, ByVal title As String)
        RaiseEvent PopupView(name, title)
    End Sub

    Protected Sub ShowBlockHelp()
        Dim blockNum As Integer = _controller.GetViewBlockNumber(Name)
        Dim Block As IBlock = _app.BlockList.GetBlock(blockNum)
        ' An unknown block number shows no help at all.
        If Block IsNot Nothing Then
            Dim help As New BlockHelpView
            help.Show(Me, _app, Block.BlockName)
        End If
    End Sub
#End Region

#Region "Events"

    Private Sub BaseSimView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Called on every resize so the right-aligned buttons follow the new width.
            PositionButtons()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BaseSimView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FormShown()
    End Sub

    Private Sub uiClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiClose.Click
        [Close]()
    End Sub

    Private Sub uiConfigSelect_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Handles uiConfigSelect.EvtStateChanged
        ' Passes the selector's new configuration to listeners with this view as sender.
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiHelp.Click
        ShowBlockHelp()
    End Sub

#End Region

End Class
