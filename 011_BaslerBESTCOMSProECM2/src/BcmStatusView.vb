' Displays a bridge-status meter screen made of LED indicators, meter-value readouts and a
' DevExpress toolbar with a single help button. Initialize hands the controller to the base view
' and keeps a typed reference to it as a BridgeStatusController. The view's block name is the
' constant prefix followed by the base view's ViewNameSuffix. The controller reads that name
' through the IBridgeStatusView interface, and the help button sends the same name back to the
' controller to open block help.
Partial Public Class BcmStatusView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseMeterView
    Implements BridgeStatusController.IBridgeStatusView

    ''' <summary>
    ''' Every field is declared WithEvents so handlers can attach through Handles clauses, but among
    ''' the fields here only uiHelp has a handler in this code.
    ''' </summary>
    Private WithEvents uiRtd2OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd2ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd3OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd3ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd4OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd4ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd5OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd5ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd6OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd6ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd7OpenAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRtd7ShortAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRunningState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiExecutingState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiActiveAlarms As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiActiveTrips As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiTripReceived As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiRunEnabled As MainLibrary.EZMeterLEDNormal

    Private WithEvents uiDigin1State As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiDigin2State As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiDigin3State As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiDigin4State As MainLibrary.EZMeterLEDNormal

    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiApTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiAnTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiBpTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiBnTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiCpTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiCnTemp As CustomControls.BaslerMeterValue
    Private WithEvents uiApCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiAnCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiBpCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiBnCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiCpCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiCnCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiPositiveCurrent As CustomControls.BaslerMeterValue
    Private WithEvents uiNegativeCurrent As CustomControls.BaslerMeterValue
    Private WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiAmbientTemp As Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
    ''' <summary>
    ''' BarManager1 owns Bar2, which carries the uiHelp button, and the four dock controls around
    ''' the view edges; those dock controls are Friend, while the other controls are Private.
    ''' </summary>
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents uiHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    ''' <summary>
    ''' The prefix is joined directly to the suffix with no separator, so a ViewNameSuffix of 3
    ''' yields "BCM_DATA#3", and an empty suffix leaves just the prefix.
    ''' </summary>
    Private Const BASE_BCM_BLOCK_NAME As String = "BCM_DATA#"
    ''' <summary>
    ''' Stays Nothing when the controller passed to Initialize is not a BridgeStatusController,
    ''' because TryCast returns Nothing instead of throwing.
    ''' </summary>
    Private _controller As BridgeStatusController

    ''' <summary>
    ''' The base view is initialized first, then the same controller is kept here under its narrower
    ''' type so the view can call bridge-specific members such as ShowBlockHelp.
    ''' </summary>
    Public Overrides Sub Initialize(controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        _controller = TryCast(controller, BridgeStatusController)
    End Sub

    ''' <summary>
    ''' String.Format calls ToString on ViewNameSuffix, so whatever type the base exposes turns into
    ''' text in the name.
    ''' </summary>
    Friend Function GetViewBlockName() As String
        Return String.Format("{0}{1}", BASE_BCM_BLOCK_NAME, MyBase.ViewNameSuffix)
    End Function

    ''' <summary>
    ''' This private explicit implementation keeps the interface member off the class's public
    ''' surface and delegates to GetViewBlockName, so the controller and the help button always use
    ''' the same name.
    ''' </summary>
    Private Function IBridgeStatusView_GetViewBlockName() As String Implements BridgeStatusController.IBridgeStatusView.GetViewBlockName
        Return Me.GetViewBlockName()
    End Function

#Region " Control Event Handlers "

    ''' <summary>
    ''' Handles the menu item click event for the View Help menu item.
    ''' </summary>
    Private Sub uiHelp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelp.ItemClick
        ' Without this guard, clicking help before Initialize, or after it received a different
        ' controller type, would throw a NullReferenceException; instead the click is ignored.
        If _controller IsNot Nothing Then _controller.ShowBlockHelp(Me.GetViewBlockName())
    End Sub

#End Region

End Class
