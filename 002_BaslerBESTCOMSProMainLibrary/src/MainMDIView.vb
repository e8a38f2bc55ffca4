' Main MDI window with two docking areas, metering and settings, each holding an explorer tree
' docked left plus document views. For each area it remembers the last activated BaseView and only
' lets the user switch views or act on a tree selection when the active views of both areas pass
' MasterValidate. It reports activation, deactivation, closing and menu clicks to listeners as
' events, and sends several menu items straight to the controller's App as shell commands. The
' constructor builds the controls, Initialize attaches the controller and starts a one-second
' status blink timer when connected, and Shown sets the flag that enables the visibility handlers.
' Caption and indicator updates can be called from any thread because each marshals itself onto
' the UI thread.
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraTreeList

''' <summary>
''' Activates the full screen when moused over.
''' </summary>
Partial Public Class MainMDIView
    Inherits System.Windows.Forms.Form

#Region "Constants"
    ''' <summary>
    ''' Win32 message sent when an inactive window is clicked; WndProc watches for it to activate
    ''' this form.
    ''' </summary>
    Private Const WM_MOUSEACTIVATE As Integer = &H21
#End Region

#Region "Member Variables"

    ''' <summary>
    ''' Explorer tree for the metering area, shown docked left in uiMeteringDockPanel; WithEvents
    ''' lets its DockStateClosed and TreeItemSelected events reach the handlers below.
    ''' </summary>
    Private WithEvents uiMeteringExplorer As New MainMDITreeView
    Private WithEvents uiSettingsExplorer As New MainMDITreeView
    ''' <summary>
    ''' Set by Initialize; most menu handlers and UpdateAllViews/UpdateTreeViews use it, so
    ''' Initialize must run before those are used.
    ''' </summary>
    Private _controller As BaseMainMDIViewController = Nothing
    ''' <summary>
    ''' Stays False until the form is first shown, so dock closing and visibility changes during
    ''' startup layout raise no VisibilityChanged and re-show no explorer.
    ''' </summary>
    Private _initializationComplete As Boolean = False
    ''' <summary>
    ''' Created at most once, in Initialize, and only while connected; stopped and disposed in the
    ''' Disposed handler.
    ''' </summary>
    Private _baseTimer As Timer = Nothing
    ''' <summary>
    ''' Last BaseView activated in the metering panel, or Nothing before the first activation and
    ''' after that view is removed; used as the "current" view for validation and deactivation
    ''' events.
    ''' </summary>
    Private _activeMeteringView As WeifenLuo.WinFormsUI.Docking.IDockContent = Nothing
    Private _activeSettingsView As WeifenLuo.WinFormsUI.Docking.IDockContent = Nothing
    ''' <summary>
    ''' Starts at the enum default (Normal) and is updated on each client size change, so a move out
    ''' of Minimized can be detected.
    ''' </summary>
    Private _lastWindowState As System.Windows.Forms.FormWindowState

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised when the matching toolbar or menu item is clicked; the form itself does nothing else
    ''' with these clicks.
    ''' </summary>
    Friend Event ViewShowMeteringPanelClick()
    Friend Event ViewShowSettingsPanelClick()
    Friend Event ViewOpenWorkspace()
    Friend Event ViewSaveWorkspace()
    Friend Event ViewSaveWorkspaceAs()
    Friend Event ViewSaveAsDefaultWorkspace()
    ''' <summary>
    ''' Raised only when MasterValidate passes, so listeners never navigate away from views holding
    ''' invalid input.
    ''' </summary>
    Public Event ExplorerTreeItemSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
    ''' <summary>
    ''' The viewType argument tells listeners which dock panel the content belongs to, Metering or
    ''' Settings.
    ''' </summary>
    Public Event ViewActivated(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType)
    Public Event ViewDeActivated(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType)
    Public Event BeforeViewChanging(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType)
    Public Event ViewClosed(ByVal content As WeifenLuo.WinFormsUI.Docking.IDockContent, ByVal viewType As TreeViewCollection.TreeViewLoadType)
    'Call VisibilityChangedEvent And pass in the appropriate selector 
    Public Event VisibilityChanged(ByVal viewType As TreeViewCollection.TreeViewLoadType)
    ''' <summary>
    ''' Raised by both the alarm status item and the view-alarms menu item, which share one handler.
    ''' </summary>
    Friend Event ViewControllerAlarms()
    Friend Event ViewAttentions()

#End Region

#Region "Constructor and Initialization"
    ''' <summary>
    ''' InitializeComponent has to run first because InitControls uses the dock panels and bar items
    ''' it creates.
    ''' </summary>
    Friend Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")

        'Initialize user controls
        InitControls()
    End Sub

    ''' <summary>
    ''' Initializes the user controls
    ''' </summary>
    Public Sub InitControls()
        ' DockingWindow style lets documents in each panel dock and float like tool windows
        ' instead of showing as plain tabs.
        Me.uiSettingsDockPanel.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingWindow
        Me.uiMeteringDockPanel.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingWindow

        Me.MeteringExplorer.Text = MLString.ml_string(356, "View Explorer")
        Me.MeteringExplorer.TabText = MLString.ml_string(356, "View Explorer")
        ' The Tag strings label the two explorer instances, which otherwise share a type and
        ' differ only in the panel they are shown in.
        Me.MeteringExplorer.Tag = "Metering Explorer"
        ' Showing the explorer with DockLeft puts the tree at the left of its panel; the
        ' VisibleChanged handlers repeat this call when the panel is shown again.
        Me.MeteringExplorer.Show(Me.uiMeteringDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)

        Me.SettingsExplorer.Text = MLString.ml_string(95, "Settings Explorer")
        Me.SettingsExplorer.TabText = MLString.ml_string(95, "Settings Explorer")
        Me.SettingsExplorer.Tag = "Settings Explorer"
        Me.SettingsExplorer.Show(Me.uiSettingsDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)

        Me.BarManager.AllowMergeInvisibleLinks = True
        ' These colors are the resting state that FlashAlarmsIndicator toggles away from and back
        ' to.
        Me.uiAlarmStatus.Appearance.BackColor = Color.Transparent
        Me.uiAlarmStatus.Appearance.ForeColor = Color.Red
    End Sub

    ''' <summary>
    ''' Initializes the form with the mainview controller.
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Shadows Sub Initialize(ByVal controller As BaseMainMDIViewController)
        ' Log is read right after this assignment, so it already builds the logger name from this
        ' controller's ControllerType.
        _controller = controller
        Log.VerboseFormat("IsConnected={0}", controller.App.IsConnected)
        ' The Nothing check on _baseTimer keeps repeated Initialize calls from adding a second
        ' timer; a controller that is not connected at this point gets no blink timer.
        If (_controller IsNot Nothing AndAlso _controller.App.IsConnected) AndAlso (_baseTimer Is Nothing) Then
            _baseTimer = New Timer()
            ' 1000 ms per tick, so each image of the two-image blink shows for one second.
            _baseTimer.Interval = 1000
            _baseTimer.Enabled = True
            AddHandler _baseTimer.Tick, AddressOf _baseTimer_Tick
        End If
    End Sub
#End Region

#Region "Properties"
    Private _log As Basler.TracerX.Logger = Nothing

    ''' <summary>
    ''' Before a controller with an App is attached it returns the shared current logger without
    ''' caching it; after that it builds and keeps one logger named after the controller type, for
    ''' example "X::MainMDIView" when ControllerType is X.
    ''' </summary>
    Protected ReadOnly Property Log() As Basler.TracerX.Logger
        Get
            If _controller Is Nothing OrElse _controller.App Is Nothing Then Return Basler.TracerX.Logger.Current
            If _log Is Nothing Then
                _log = Basler.TracerX.Logger.GetLogger(String.Format("{0}::MainMDIView", _controller.App.ProductInfo.ControllerType))
            End If
            Return _log
        End Get
    End Property

    Friend ReadOnly Property MeteringExplorer() As MainMDITreeView
        Get
            Return Me.uiMeteringExplorer
        End Get
    End Property


    Friend ReadOnly Property SettingsExplorer() As MainMDITreeView
        Get
            Return Me.uiSettingsExplorer
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Called to update the views based on new parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateAllViews()
        ' Delegates to the controller; the form keeps no view list of its own.
        _controller.UpdateAllViews()
    End Sub

    ''' <summary>
    ''' Called to update the trees.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateTreeViews()
        _controller.UpdateTreeViews()
    End Sub

#End Region

#Region "Internal Methods"

    Private Delegate Sub SetFormCaptionDelegate(ByVal caption As String, ByVal fileName As String, ByVal inBETAMode As Boolean, ByVal showBETAString As Boolean)

    ''' <summary>
    ''' Builds the title from up to three parts. Example: caption "C", file "f", BETA mode and
    ''' display both on gives "C - BETA - f"; with no file it gives "C - BETA"; with BETA off and
    ''' file "f" it gives "C - f"; otherwise just "C". BETA appears only when both flags are True.
    ''' </summary>
    Friend Sub SetFormCaption(ByVal caption As String, ByVal fileName As String, ByVal inBETAMode As Boolean, ByVal showBETAString As Boolean)
        If InvokeRequired Then
            ' Calls from a worker thread re-enter this same method on the UI thread through
            ' Invoke, which blocks until the caption is set, and then return.
            Invoke(New SetFormCaptionDelegate(AddressOf SetFormCaption), caption, fileName, inBETAMode, showBETAString)
            Return
        End If
        If inBETAMode AndAlso showBETAString Then
            If Not String.IsNullOrEmpty(fileName) Then
                Me.Text = String.Format("{0} - BETA - {1}", caption, fileName)
            Else
                Me.Text = String.Format("{0} - BETA", caption)
            End If
        ElseIf Not String.IsNullOrEmpty(fileName) Then
            Me.Text = String.Format("{0} - {1}", caption, fileName)
        Else
            Me.Text = String.Format("{0}", caption)
        End If
    End Sub

    ''' <summary>
    ''' Called when the view comes out of minimize
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RestoreViewStates()
        ' Each document in both panels is treated as a BaseView so it can restore the state it had
        ' before the window was minimized.
        For Each view As BaseView In Me.uiMeteringDockPanel.Documents
            view.RestoreViewState()
        Next
        For Each view As BaseView In Me.uiSettingsDockPanel.Documents
            view.RestoreViewState()
        Next
    End Sub

    Private Delegate Sub ShowAlarmsIndicatorDelegate(ByVal showIndicator As Boolean)

    ''' <summary>
    ''' Shows the alarms indicator in the toolbar.
    ''' </summary>
    ''' <param name="showIndicator">If True shows the indicator.</param>
    ''' <remarks></remarks>
    Friend Sub ShowAlarmsIndicator(ByVal showIndicator As Boolean)
        If InvokeRequired Then
            Invoke(New ShowAlarmsIndicatorDelegate(AddressOf ShowAlarmsIndicator), showIndicator)
            Return
        End If
        ' BeginUpdate/EndUpdate group the visibility change so the bars lay themselves out once.
        BarManager.BeginUpdate()
        If showIndicator Then
            ' Always/Never make the item shown or hidden outright rather than leaving it to the
            ' customization setting.
            uiAlarmStatus.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            uiAlarmStatus.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If
        BarManager.EndUpdate()
    End Sub

    Private Delegate Sub ShowAttentionsIndicatorDelegate(ByVal showIndicator As Boolean)

    ''' <summary>
    ''' Shows the attentions indicator in the toolbar.
    ''' </summary>
    ''' <param name="showIndicator">If True shows the indicator.</param>
    ''' <remarks></remarks>
    Friend Sub ShowAttentionsIndicator(ByVal showIndicator As Boolean)
        ' Same thread marshalling as ShowAlarmsIndicator, applied to the attentions item.
        If InvokeRequired Then
            Invoke(New ShowAttentionsIndicatorDelegate(AddressOf ShowAttentionsIndicator), showIndicator)
            Return
        End If
        BarManager.BeginUpdate()
        If showIndicator Then
            uiViewAttentions.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            uiViewAttentions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If
        BarManager.EndUpdate()
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Lets us know if the window is minimized or maximized
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainMDIView_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        ' Acts only when WindowState actually changes, since ordinary resizes raise this event as
        ' well. Example: Minimized to Normal calls RestoreViewStates, while Normal to Maximized
        ' only records the new state.
        If Me.WindowState <> _lastWindowState Then
            If _lastWindowState = FormWindowState.Minimized Then
                RestoreViewStates()
            End If
            _lastWindowState = Me.WindowState
        End If
    End Sub

    Private Sub MainMDIView_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' The Tick handler is removed before Dispose, so a tick already queued cannot reach the
        ' handler while the form is torn down.
        If _baseTimer IsNot Nothing Then
            _baseTimer.Stop()
            RemoveHandler _baseTimer.Tick, AddressOf _baseTimer_Tick
            _baseTimer.Dispose()
        End If
        If Me.uiMeteringExplorer IsNot Nothing Then Me.uiMeteringExplorer.Dispose()
        If Me.uiSettingsExplorer IsNot Nothing Then Me.uiSettingsExplorer.Dispose()
        ' Dropping these references lets the removed views and logger be collected along with the
        ' form.
        If _activeMeteringView IsNot Nothing Then _activeMeteringView = Nothing
        If _activeSettingsView IsNot Nothing Then _activeSettingsView = Nothing
        If _log IsNot Nothing Then _log = Nothing
    End Sub

    Private Sub MainMDIView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' From here on the DockStateClosed and VisibleChanged handlers act on events.
        _initializationComplete = True
        If _controller IsNot Nothing Then
            ' The controller type caption is filled only when a controller was attached before the
            ' form was shown.
            Me.uiControllerType.Caption = _controller.App.ControllerTitle
        End If
    End Sub

    Private Sub MainMDIView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Integer division keeps the height whole, so a client height of 701 gives 350 pixels for
        ' the metering area.
        Me.uiMeteringPanel.Height = Me.ClientSize.Height \ 2
    End Sub

#End Region

#Region "Connection Status"

    ''' <summary>
    ''' Each tick picks two image indices from the device state and swaps the status image between
    ''' them. When the two are equal (the DisabledRead state and any state not listed) the image
    ''' stays steady; otherwise it alternates once per second. If the current image belongs to
    ''' neither index, for example after a state change, the first tick sets the first index.
    ''' </summary>
    Private Sub _baseTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If _controller IsNot Nothing AndAlso _controller.App.IsConnected Then
            Dim imageSet1 As Integer
            Dim imageSet2 As Integer
            Select Case _controller.App.DeviceState.State
                Case ccTool.DeviceState.DirtySettings
                    imageSet1 = 30
                    imageSet2 = 29
                Case ccTool.DeviceState.EnabledTesting
                    imageSet1 = 30
                    imageSet2 = 31
                Case ccTool.DeviceState.EnabledRead
                    imageSet1 = 32
                    imageSet2 = 33
                Case ccTool.DeviceState.DisabledRead
                    imageSet1 = 33
                    imageSet2 = 33
                Case Else
                    imageSet1 = 29
                    imageSet2 = 29
            End Select

            ' Comparing with imageSet1 alone means any index other than imageSet1 moves to
            ' imageSet1 on this tick, so a new state takes effect within one tick.
            If Me.uiControllerSetState.ImageIndex = imageSet1 Then
                Me.uiControllerSetState.ImageIndex = imageSet2
            Else
                Me.uiControllerSetState.ImageIndex = imageSet1
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Lets us know if a window is activated by mouse over.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_MOUSEACTIVATE
                ' Activating here, before default processing, lets the first click on an inactive
                ' window reach the control under the cursor in a window that is already active.
                Activate()
        End Select
        ' The message always continues to the base handler, so normal mouse activation still
        ' happens.
        MyBase.WndProc(m)
    End Sub

#Region "Metering Dock Panel Events"

    Private Sub uiMeteringDockPanel_ActiveContentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMeteringDockPanel.ActiveContentChanged, uiMeteringDockPanel.ActiveDocumentChanged
        ' ActiveContent is used when set; otherwise the active document. The same handler serves
        ' both the content and document change events of this panel.
        Dim activeDocument As WeifenLuo.WinFormsUI.Docking.IDockContent = If(TryCast(sender, WeifenLuo.WinFormsUI.Docking.DockPanel).ActiveContent, TryCast(sender, WeifenLuo.WinFormsUI.Docking.DockPanel).ActiveDocument)

        ' Content that is not a BaseView is ignored, so it never becomes the tracked view and
        ' never blocks a switch.
        If activeDocument IsNot Nothing AndAlso TypeOf activeDocument Is BaseView Then
            ' Re-activation of the tracked view, including the one forced below after a failed
            ' validation, skips the events and only refreshes the status text.
            If Not activeDocument.Equals(_activeMeteringView) Then
                If _activeMeteringView Is Nothing Then
                    'Activate as normal.
                    Log.InfoFormat("Activate {0}", CType(activeDocument, Form).Name)
                    _activeMeteringView = activeDocument
                    RaiseEvent ViewActivated(_activeMeteringView, TreeViewCollection.TreeViewLoadType.Metering)
                Else
                    'Verify master controls validate.
                    If Not Me.MasterValidate Then
                        'Set activeDocument back.
                        Log.InfoFormat("ReActivate {0}", CType(_activeMeteringView, Form).Name)
                        ' Re-activating the previous view fires this handler again; that view
                        ' equals the tracked one, so no further events are raised.
                        CType(_activeMeteringView, BaseView).Activate()
                    Else
                        Log.InfoFormat("DeActivate {0}, Activate {1}", CType(_activeMeteringView, Form).Name, CType(activeDocument, Form).Name)
                        ' Listeners always get the deactivation of the old view before the
                        ' activation of the new one, and only once the tracked view has been
                        ' replaced.
                        RaiseEvent ViewDeActivated(_activeMeteringView, TreeViewCollection.TreeViewLoadType.Metering)
                        _activeMeteringView = activeDocument
                        RaiseEvent ViewActivated(_activeMeteringView, TreeViewCollection.TreeViewLoadType.Metering)
                    End If
                End If
            End If
            If _activeMeteringView IsNot Nothing Then
                ' The status bar shows the tooltip text of the tracked view, which after a
                ' rejected switch is still the previous view.
                Me.uiStatusMessage.Caption = _activeMeteringView.DockHandler.ToolTipText
            End If
        End If
    End Sub

    Private Sub uiMeteringDockPanel_BeforeActiveDocumentChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiMeteringDockPanel.BeforeActiveDocumentChange
        ' The document active before the change is the one asked to validate; with no active
        ' document the change goes ahead.
        Dim content = CType(uiMeteringDockPanel.ActiveDocument, WeifenLuo.WinFormsUI.Docking.DockContent)
        Dim name As String = String.Empty
        If content IsNot Nothing Then
            name = content.Name
            ' Cancelling keeps the current document active while its input fails validation.
            e.Cancel = Not CType(content, BaseView).MasterValidate()

        End If
        Log.InfoFormat("uiMeteringDockPanel_BeforeActiveDocumentChange - {0}", name)
    End Sub

    Private Sub uiMeteringDockPanel_ContentAdded(ByVal sender As Object, ByVal e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs) Handles uiMeteringDockPanel.ContentAdded
    End Sub

    Private Sub uiMeteringDockPanel_ContentRemoved(ByVal sender As Object, ByVal e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs) Handles uiMeteringDockPanel.ContentRemoved
        ' _activeMeteringView refers to the last activated view, which may be Nothing. It is
        ' cleared once the removed content is that view.
        RaiseEvent ViewDeActivated(_activeMeteringView, TreeViewCollection.TreeViewLoadType.Metering)
        ' The closed content can differ from the deactivated one when a view that is not the
        ' tracked one is removed.
        RaiseEvent ViewClosed(e.Content, TreeViewCollection.TreeViewLoadType.Metering)
        If e.Content Is _activeMeteringView Then _activeMeteringView = Nothing
    End Sub

    ''' <summary>
    ''' Checks if the application is in visabilty processing.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiMeteringDockPanel_DockStateClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMeteringExplorer.DockStateClosed
        ' Reported only after the form is first shown, so the initial docking layout produces no
        ' visibility events.
        If _initializationComplete Then
            RaiseEvent VisibilityChanged(TreeViewCollection.TreeViewLoadType.Metering)
        End If
    End Sub

    Private Sub uiViewShowMeteringPanel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewShowMeteringPanel.ItemClick
        RaiseEvent ViewShowMeteringPanelClick()
    End Sub

    Private Sub uiMeteringExplorer_TreeItemSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles uiMeteringExplorer.TreeItemSelected
        ' The tree selection is dropped, not queued, when an active view fails validation.
        If Me.MasterValidate Then
            RaiseEvent ExplorerTreeItemSelected(sender, e)
        End If
    End Sub

    Private Sub uiMeteringDockPanel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMeteringDockPanel.VisibleChanged
        ' Whenever the panel becomes visible again after startup, the explorer is docked back at
        ' the left so the panel is never shown without its tree.
        If _initializationComplete AndAlso Me.uiMeteringDockPanel.Visible Then
            Me.MeteringExplorer.Show(Me.uiMeteringDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)
        End If
    End Sub
#End Region

#Region "Settings Dock Panel Events"
    Private Sub uiSettingsDockPanel_ActiveContentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiSettingsDockPanel.ActiveContentChanged, uiSettingsDockPanel.ActiveDocumentChanged
        ' Same choice as in the metering panel: active content first, then active document.
        Dim activeDocument As WeifenLuo.WinFormsUI.Docking.IDockContent = If(TryCast(sender, WeifenLuo.WinFormsUI.Docking.DockPanel).ActiveContent, TryCast(sender, WeifenLuo.WinFormsUI.Docking.DockPanel).ActiveDocument)

        If activeDocument IsNot Nothing AndAlso TypeOf activeDocument Is BaseView Then
            ' Same tracking rules as in the metering panel: first activation is recorded directly,
            ' later switches need MasterValidate, and a failed check reactivates the previous
            ' settings view.
            If Not activeDocument.Equals(_activeSettingsView) Then
                If _activeSettingsView Is Nothing Then
                    'Activate as normal.
                    Log.InfoFormat("Activate {0}", CType(activeDocument, Form).Name)
                    _activeSettingsView = activeDocument
                    RaiseEvent ViewActivated(_activeSettingsView, TreeViewCollection.TreeViewLoadType.Settings)
                Else
                    'Verify master controls validate.
                    If Not Me.MasterValidate Then
                        'Set activeDocument back.
                        Log.InfoFormat("ReActivate {0}", CType(_activeSettingsView, Form).Name)
                        CType(_activeSettingsView, BaseView).Activate()
                    Else
                        Log.InfoFormat("DeActivate {0}, Activate {1}", CType(_activeSettingsView, Form).Name, CType(activeDocument, Form).Name)
                        RaiseEvent ViewDeActivated(_activeSettingsView, TreeViewCollection.TreeViewLoadType.Settings)
                        _activeSettingsView = activeDocument
                        RaiseEvent ViewActivated(_activeSettingsView, TreeViewCollection.TreeViewLoadType.Settings)
                    End If
                End If
            End If
            If _activeSettingsView IsNot Nothing Then
                Me.uiStatusMessage.Caption = _activeSettingsView.DockHandler.ToolTipText
            End If
        End If
    End Sub

    Private Sub uiSettingsDockPanel_BeforeActiveDocumentChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiSettingsDockPanel.BeforeActiveDocumentChange
        Dim content As WeifenLuo.WinFormsUI.Docking.DockContent = CType(uiSettingsDockPanel.ActiveDocument, WeifenLuo.WinFormsUI.Docking.DockContent)
        If content IsNot Nothing Then
            ' Unlike the metering version this logs nothing; both cancel the change when the
            ' current document fails validation.
            e.Cancel = Not CType(content, BaseView).MasterValidate()
        End If
    End Sub

    Private Sub uiSettingsDockPanel_ContentRemoved(ByVal sender As Object, ByVal e As WeifenLuo.WinFormsUI.Docking.DockContentEventArgs) Handles uiSettingsDockPanel.ContentRemoved
        ' _activeSettingsView refers to the last activated view, which may be Nothing. It is
        ' cleared once the removed content is that view.
        RaiseEvent ViewDeActivated(_activeSettingsView, TreeViewCollection.TreeViewLoadType.Settings)
        RaiseEvent ViewClosed(e.Content, TreeViewCollection.TreeViewLoadType.Settings)
        ' Clearing the tracked view lets the next activation in this panel skip validation, since
        ' there is no previous view to protect.
        If e.Content Is _activeSettingsView Then _activeSettingsView = Nothing
    End Sub

    Private Sub uiSettingsDockPanel_DocStateClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiSettingsExplorer.DockStateClosed
        ' Gated on startup completion like the metering explorer's handler.
        If _initializationComplete Then
            RaiseEvent VisibilityChanged(TreeViewCollection.TreeViewLoadType.Settings)
        End If
    End Sub

    Private Sub uiViewShowSettingsPanel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewShowSettingsPanel.ItemClick
        RaiseEvent ViewShowSettingsPanelClick()
    End Sub

    Private Sub uiSettingsExplorer_TreeItemSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles uiSettingsExplorer.TreeItemSelected
        ' Uses the same cross-panel MasterValidate gate as the metering explorer.
        If Me.MasterValidate Then
            RaiseEvent ExplorerTreeItemSelected(sender, e)
        End If
    End Sub

    Private Sub uiSettingsDockPanel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiSettingsDockPanel.VisibleChanged
        ' Re-docks the settings explorer at the left when its panel becomes visible again after
        ' startup.
        If _initializationComplete AndAlso Me.uiSettingsDockPanel.Visible Then
            Me.SettingsExplorer.Show(Me.uiSettingsDockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when neither area has a tracked BaseView. The metering view is checked first;
    ''' if it fails the settings view is not asked, so only one view runs its validation on a
    ''' failure.
    ''' </summary>
    Private Function MasterValidate() As Boolean
        Dim result As Boolean = True
        If _activeMeteringView IsNot Nothing AndAlso TypeOf _activeMeteringView Is BaseView Then
            result = CType(_activeMeteringView, BaseView).MasterValidate()
        End If
        If result AndAlso _activeSettingsView IsNot Nothing AndAlso TypeOf _activeSettingsView Is BaseView Then
            result = CType(_activeSettingsView, BaseView).MasterValidate()
        End If
        Return result
    End Function

    Private Sub uiMenuView_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMenuView.Popup
        ' Save Workspace needs a current workspace file to write to; Save As and Open stay
        ' available without one.
        If String.IsNullOrEmpty(_controller.CurrentWorkspaceFile) Then
            Me.uiViewSaveWorkspace.Enabled = False
        Else
            Me.uiViewSaveWorkspace.Enabled = True
        End If
    End Sub

    Private Sub uiSaveDefaultWkspc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSaveDefaultWkspc.ItemClick
        RaiseEvent ViewSaveAsDefaultWorkspace()
    End Sub

    Private Sub uiViewSaveWorkspace_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewSaveWorkspace.ItemClick
        RaiseEvent ViewSaveWorkspace()
    End Sub

    Private Sub uiViewOpenWorkspace_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewOpenWorkspace.ItemClick
        RaiseEvent ViewOpenWorkspace()
    End Sub

    Private Sub uiViewSaveWorkspaceAs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewSaveWorkspaceAs.ItemClick
        RaiseEvent ViewSaveWorkspaceAs()
    End Sub

    Private Sub uiFirmwareUpload_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFirmwareUpload.ItemClick
        ' Firmware upload is handed to the application's shell command processing with no
        ' argument; this form does no further work for it.
        _controller.App.ProcessShellCommand(ShellCommands.Command.UploadFirmware, Nothing)
    End Sub

    Private Sub uiSetSecurityLevel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetSecurityLevel.ItemClick
        _controller.App.ProcessShellCommand(ShellCommands.Command.SetSecurityLevel, Nothing)
    End Sub

    Private Sub uiCompactRam_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiCompactRam.ItemClick
        _controller.App.ProcessShellCommand(ShellCommands.Command.CompactRAM, Nothing)
    End Sub

    Private Sub uiLoadFileToRam_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLoadFileToRam.ItemClick
        _controller.App.ProcessShellCommand(ShellCommands.Command.LoadFileToRam, Nothing)
    End Sub

    Private Sub uiViewAttentions_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewAttentions.ItemClick
        RaiseEvent ViewAttentions()
    End Sub

    Private Sub uiAlarmStatus_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiAlarmStatus.ItemClick, uiViewAlarms.ItemClick
        RaiseEvent ViewControllerAlarms()
    End Sub

#Region "Handle Flash Alarm indicator in status bar"
    ''' <summary>
    ''' This overload has the standard event handler signature, so the flash can be attached to an
    ''' event such as a timer tick.
    ''' </summary>
    Private Sub FlashAlarmsIndicator(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        FlashAlarmsIndicator()
    End Sub

    Private Sub FlashAlarmsIndicator()
        If InvokeRequired Then
            ' Re-enters the parameterless method on the UI thread; MethodInvoker fits because it
            ' takes no arguments.
            Invoke(New MethodInvoker(AddressOf FlashAlarmsIndicator))
            Return
        End If
        ' Each call swaps between red text on a transparent background and white text on red,
        ' starting from the colors set in InitControls.
        If Me.uiAlarmStatus.Appearance.ForeColor = Color.Red Then
            Me.uiAlarmStatus.Appearance.ForeColor = Color.White
            Me.uiAlarmStatus.Appearance.BackColor = Color.Red
        Else
            Me.uiAlarmStatus.Appearance.ForeColor = Color.Red
            Me.uiAlarmStatus.Appearance.BackColor = Color.Transparent
        End If
    End Sub
#End Region

#Region "Ram Name"
    Private Sub uiSetRamName_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetRamName.ItemClick
        ' With no controller attached the click is ignored.
        If _controller IsNot Nothing Then
            _controller.App.ProcessShellCommand(ShellCommands.Command.SetRamName, Nothing)
        End If
    End Sub
#End Region

#Region "Debug Item"

    Private Sub uiDebugCorruptedDiagram_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDebugCorruptedDiagram.ItemClick
        If _controller IsNot Nothing AndAlso _controller.App IsNot Nothing Then
            _controller.App.ProcessShellCommand(ShellCommands.Command.DebugCorruptedDiagram, Nothing)
        End If
    End Sub

    Private Sub uiStatusMessage_ItemPress(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiStatusMessage.ItemPress
        ' The top bar accepts drops only after the status message has been pressed at least once.
        barDockControlTop.AllowDrop = True
        ' The drag starts only while Ctrl and Shift are both held and the left and right mouse
        ' buttons are both pressed.
        If (Control.ModifierKeys = (Keys.Control Or Keys.Shift)) AndAlso (Control.MouseButtons = (MouseButtons.Left Or MouseButtons.Right)) Then
            Me.DoDragDrop("Test", DragDropEffects.Copy)
        End If
    End Sub

    Private Sub barDockControlTop_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles barDockControlTop.DragDrop
        ' In DragEventArgs.KeyState, 4 is Shift and 8 is Ctrl, so &HC requires both when the drop
        ' happens; the debug menu is then shown and the App is told.
        If ((e.KeyState) And &HC) = &HC Then
            _controller.App.DebugMenuEnabled = True
            Me.uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            _controller.App.DebugMenuVisibilityChanged(True)
        End If
    End Sub

    Private Sub barDockControlTop_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles barDockControlTop.DragEnter
        ' &HE adds the right mouse button (2) to Shift and Ctrl; without all three the effect
        ' stays None and the top bar refuses the drop.
        If ((e.KeyState) And &HE) = &HE Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

#End Region

End Class
