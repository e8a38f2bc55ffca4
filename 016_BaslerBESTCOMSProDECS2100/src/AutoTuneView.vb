Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DECS_2100.AutoTune
Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
''' Settings Screen to manage DECS-2100 Auto Tune Start and Stop screen
''' </summary>
''' <remarks></remarks>
Partial Public Class AutoTuneView
    Inherits BaseSettingsView

#Region "Events"
    ''' <summary>
    ''' Delegate for Build Graph Menu event handler function prototype
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub BuildGraphMenuEventHandler(ByVal gph As ZedGraph.ZedGraphControl, ByVal mnu As System.Windows.Forms.ContextMenuStrip)

    ''' <summary>
    ''' Delegate for File Menu opening event.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub FileMenuOpenEventHandler()

    ''' <summary>
    ''' Delegate for Loaded event handler function prototype
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub LoadedEventHandler()

    ''' <summary>
    ''' Occurs when "Monitoring" is starting on timer.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub MonitorTickEventHandler()

    ''' <summary>
    ''' Occurs when "Start Button" on AutoTune screen has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub RunAutoTuneEventHandler()

    ''' <summary>
    ''' Occurs when "User test swarm analysis on stored data" has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub RunSwarmAnalysisEventHandler()

    ''' <summary>
    ''' Occurs when "User test run to steady state" has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub RunToSteadyStateEventHandler()

    ''' <summary>
    ''' Occurs when "Screen Shown" is invoked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub ScreenShownEventHandler()

    ''' <summary>
    ''' Occurs when "Options" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub ShowOptionsEventHandler()

    ''' <summary>
    ''' Occurrs when simulation tmrSimulation timer tick
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub SimulationTickEventHandler()

    ''' <summary>
    ''' Occurs when "Open Loop Gain" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub StartLoopGainEventHandler()

    ''' <summary>
    ''' Delegate for Steady State Perform Step event handler function prototype.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub SteadyStatePerformStepEventHandler()

    ''' <summary>
    ''' Occurs when "Step Only" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub StepOnlyEventHandler()

    ''' <summary>
    ''' Occurs when "Stop Button" on AutoTune screen has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub StopAutoTuneEventHandler()

    ''' <summary>
    ''' Occurs when User clicks stop test menu item
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub StopTestEventHandler()

    ''' <summary>
    ''' Delegate for test run swarm analysis
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub TestRunSwarmAnalysisEventHandler()

    ''' <summary>
    ''' Delegate for test trim curve start
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub TestTrimCurveStartEventHandler()

    ''' <summary>
    ''' Occurs when the delay timer ticks.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub TimerDelayTickEventHandler()

    ''' <summary>
    ''' Delegate for Unloaded event handler function prototype
    ''' </summary>
    ''' <remarks></remarks>
    Friend Delegate Sub UnLoadedEventHandler()


    ''' <summary>
    ''' Occurs when "Start Button" on AutoTune screen has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event RunAutoTune As RunAutoTuneEventHandler

    ''' <summary>
    ''' Occurs when "Stop Button" on AutoTune screen has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event StopAutoTune As StopAutoTuneEventHandler

    ''' <summary>
    ''' Occurs when screen is sent Loaded message by Shell
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event Loaded As LoadedEventHandler
  
    ''' <summary>
    ''' Occurs when screen is sent UnLoaded message by Shell
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event UnLoaded As UnLoadedEventHandler

    ''' <summary>
    ''' Occurs when simulation tmrSimulation timer tick
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event SimulationTick As SimulationTickEventHandler

    ''' <summary>
    ''' Screen is finished loading and has been viewed by the user
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event ScreenShown As ScreenShownEventHandler

    ''' <summary>
    ''' Occurs when the delay timer ticks.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event TimerDelayTick As TimerDelayTickEventHandler

    ''' <summary>
    ''' Occurs when "User test swarm analysis on stored data" has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event RunSwarmAnalysis As RunSwarmAnalysisEventHandler

    ''' <summary>
    ''' Occurs when "Monitoring" is starting on timer.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event MonitorTick As MonitorTickEventHandler


    ''' <summary>
    ''' Occurs when User clicks stop test menu item
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event StopTest As StopTestEventHandler

    ''' <summary>
    ''' Occurs when "Open Loop Gain" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event StartLoopGain As StartLoopGainEventHandler

    ''' <summary>
    ''' Occurs when "Options" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event ShowOptions As ShowOptionsEventHandler

    ''' <summary>
    ''' Occurs when "Step Only" has been selected from the Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event StepOnly As StepOnlyEventHandler

    ''' <summary>
    ''' Occurs when the File Menu is being opened.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event FileMenuOpen As FileMenuOpenEventHandler

    ''' <summary>
    ''' Occurs when "User test run to steady state" has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event RunToSteadyState As RunToSteadyStateEventHandler

    ''' <summary>
    ''' Occurs when "User test" run real time step response when "Step" graph menu (in VT Graph) has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event SteadyStatePerformStep As SteadyStatePerformStepEventHandler

    ''' <summary>
    ''' Raised only from the VT graph's ContextMenuBuilder, with that graph and its menu.
    ''' </summary>
    Friend Event BuildGraphMenu As BuildGraphMenuEventHandler

    ''' <summary>
    ''' Occurs when "User test swarm analysis on stored data" has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event TestRunSwarmAnalysis As TestRunSwarmAnalysisEventHandler

    ''' <summary>
    ''' Occurs when the trim curve start test menu item has been clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event TestTrimCurveStart As TestTrimCurveStartEventHandler

#End Region


#Region "Properties"
    ''' <summary>
    ''' One flag is shared by both scroll handlers. Both sync directions pass the same variable.
    ''' </summary>
    Dim _syncflag As Boolean
    Private _impexportCtrl As ZedGraph.ZedGraphControl = Nothing
    ''' <summary>
    ''' Declared WithEvents so that setting it in Initialize hooks the inner graph's
    ''' ContextMenuBuilder to uiGphVT_ContextMenuBuilder.
    ''' </summary>
    Private WithEvents _gphVT As ZedGraph.ZedGraphControl
    Private _controller As AutoTuneController
#End Region


#Region "Methods"

 
    ''' <summary>
    ''' Initializes the screen with the specified supplied controller
    ''' </summary>
    ''' <param name="controller">Controller instance for this screen.</param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        ' The base view is initialized before this screen keeps its own references.
        MyBase.Initialize(controller)
        ' populate menu strip
        _gphVT = uiGphVT.uiGph
        ' DirectCast throws if the controller passed in is not an AutoTuneController.
        _controller = DirectCast(controller, AutoTuneController)
    End Sub

    ''' <summary>
    ''' Hide or Show status panel
    ''' </summary>
    ''' <param name="show"></param>
    ''' <remarks></remarks>
    Friend Sub ShowStatus(ByVal show As Boolean)
        ' Shows or hides the whole status strip, including the iteration labels and the progress
        ' bar.
        uiStatusPanel.Visible = show
    End Sub

    ''' <summary>
    ''' Puts the screen in its idle state. The configuration combos and the Loop Gain, Step Only and
    ''' Options menu items are enabled, and Stop Test is disabled. SetScreenToStop sets the exact
    ''' opposite.
    ''' </summary>
    Friend Sub SetScreenToStart()
        Try
            uibtnAutoTune.Text = MLString.ml_string(7564, "Start")
            ' Clearing the Tag makes the next click of the button raise RunAutoTune again.
            uibtnAutoTune.Tag = Nothing

            uiConfigDesignMethod.Enabled = True
            uiConfigPowerInputType.Enabled = True
            uiExciterType.Enabled = True
            uiMnuLoopGain.Enabled = True
            uiMnuStepOnly.Enabled = True
            uiMnuOptions.Enabled = True
            uimnuStopTest.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub EnableAutoTuneButton(ByVal enable As Boolean)
        uibtnAutoTune.Enabled = enable
    End Sub

    Friend Sub SetScreenToStop()
        Try
            uibtnAutoTune.Text = MLString.ml_string(81, "Stop")
            ' A non-Nothing Tag is what makes the next click raise StopAutoTune. The value 1
            ' itself is never read.
            uibtnAutoTune.Tag = 1

            uiConfigDesignMethod.Enabled = False
            uiConfigPowerInputType.Enabled = False
            uiExciterType.Enabled = False
            uimnuStopTest.Enabled = True
            uiMnuLoopGain.Enabled = False
            uiMnuStepOnly.Enabled = False
            uiMnuOptions.Enabled = False

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the Start/Stop pair, this sets Stop Test to the same value as every other control.
    ''' Enabling the screen therefore also enables Stop Test.
    ''' </summary>
    Friend Sub SetScreenEnabled(ByVal enabled As Boolean)
        Try
            uiConfigDesignMethod.Enabled = enabled
            uiConfigPowerInputType.Enabled = enabled
            uiExciterType.Enabled = enabled
            uiMnuOptions.Enabled = enabled
            uiMnuLoopGain.Enabled = enabled
            uiMnuStepOnly.Enabled = enabled
            uibtnAutoTune.Enabled = enabled
            uimnuStopTest.Enabled = enabled

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stops the periodic MonitorTick events. Ticks already raised are not affected.
    ''' </summary>
    Friend Sub StopMonitoring()
        uiMonitor.Enabled = False
    End Sub

    ''' <summary>
    ''' While enabled, MonitorTick is raised every 500 ms, the interval set in the designer.
    ''' </summary>
    Friend Sub StartMonitoring()
        uiMonitor.Enabled = True
    End Sub

    ''' <summary>
    ''' Read on each scroll event, so toggling the menu item takes effect straight away.
    ''' </summary>
    Private Function SynchGraphScrolling() As Boolean
        Return uiSyncGraphScrolling.Checked
    End Function

    ''' <summary>
    ''' Called each time a graph builds its context menu. The three data items are added after the
    ''' standard items are localized.
    ''' </summary>
    Private Sub BuildGphMenu(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip)
        _impexportCtrl = sender

        ' translate ms menus into localized text
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(7566, "Import Data"), AddressOf ImportData, 1, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(7567, "Export Data"), AddressOf ExportData, 1, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(7568, "Export Swarm Data"), AddressOf ExportSwarmData, 1, False)
    End Sub

#End Region

#Region "Event Handlers"

    
    Private Sub ImportData(ByVal sender As Object, ByVal e As EventArgs)
        'Popup Import data File dialog
        Using fileDialog As New OpenFileDialog()
            With fileDialog
                ' The first string ends in a pipe, which separates the two filter pairs once they
                ' are joined. Without it the combined filter is malformed.
                .Filter = MLString.ml_string(261, "Text files (*.txt)|*.txt|") & _
                          MLString.ml_string(262, "All files|*.*")
                If .ShowDialog() = DialogResult.OK Then
                    Dim path As String
                    path = .FileName
                    ' The scale is reset only after the points are loaded, so the axes take in the
                    ' imported data.
                    ZGphUtils.ImportPoints(_impexportCtrl, path, String.Empty, String.Empty)
                    ZGphUtils.SetScaleToDefault(_impexportCtrl)
                End If
            End With
        End Using
    End Sub

    Private Sub ExportData(ByVal sender As Object, ByVal e As EventArgs)
        'Popup export data File dialog
        Using fileDialog As New SaveFileDialog()
            With fileDialog
                .Filter = MLString.ml_string(261, "Text files (*.txt)|*.txt|") & _
                          MLString.ml_string(262, "All files|*.*")
                If .ShowDialog() = DialogResult.OK Then
                    Dim path As String
                    path = .FileName
                    ' Only the curve named "curve" is written. The swarm export below writes
                    ' "swarmcurve" from the same graph.
                    ZGphUtils.ExportPoints(_impexportCtrl, path, String.Empty, String.Empty, "curve")
                End If
            End With
        End Using
    End Sub

    Private Sub ExportSwarmData(ByVal sender As Object, ByVal e As EventArgs)
        'Popup export data File dialog
        Using fileDialog As New SaveFileDialog()
            With fileDialog
                .Filter = MLString.ml_string(261, "Text files (*.txt)|*.txt|") & _
                          MLString.ml_string(262, "All files|*.*")
                If .ShowDialog() = DialogResult.OK Then
                    Dim path As String
                    path = .FileName
                    ZGphUtils.ExportPoints(_impexportCtrl, path, String.Empty, String.Empty, "swarmcurve")
                End If
            End With
        End Using
    End Sub


    ''' <summary>
    ''' The button's Tag holds the run state: Nothing means idle and the button reads Start, any
    ''' other value means a run is active and it reads Stop. The event is raised before the screen
    ''' is switched, so handlers still see the old button state.
    ''' </summary>
    Private Sub uibtnAutoTune_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnAutoTune.Click

        If uibtnAutoTune.Tag Is Nothing Then
            RaiseEvent RunAutoTune()
            SetScreenToStop()

        Else
            RaiseEvent StopAutoTune()
            SetScreenToStart()

        End If


    End Sub

    ''' <summary>
    ''' Relies on Initialize having set _controller first. The screen is reset to Start only when
    ''' editable, but ScreenShown is raised either way.
    ''' </summary>
    Private Sub AutoTuneView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _controller.IsScreenEditable Then
            Call SetScreenToStart()
        End If
        RaiseEvent ScreenShown()
    End Sub

    Private Sub tmrDelay_Tick(sender As Object, e As EventArgs) Handles tmrDelay.Tick
        RaiseEvent TimerDelayTick()
    End Sub

    Private Sub uiMnuOptions_Click(sender As Object, e As EventArgs) Handles uiMnuOptions.Click
        RaiseEvent ShowOptions()
    End Sub

    Private Sub uiMonitor_Tick(sender As Object, e As EventArgs) Handles uiMonitor.Tick
        RaiseEvent MonitorTick()
    End Sub

    Private Sub mnuStopTest_Click(sender As Object, e As EventArgs) Handles uimnuStopTest.Click
        RaiseEvent StopTest()
    End Sub

    Private Sub uiMnuLoopGain_Click(sender As Object, e As EventArgs) Handles uiMnuLoopGain.Click
        RaiseEvent StartLoopGain()
    End Sub

    Private Sub uiATGphLG2_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        BuildGphMenu(sender, menuStrip)
    End Sub

    Private Sub uiATGphLG1_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        BuildGphMenu(sender, menuStrip)
    End Sub

    Private Sub uiATGphTC1_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        BuildGphMenu(sender, menuStrip)
    End Sub

    Private Sub uiATGphTC2_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        BuildGphMenu(sender, menuStrip)
    End Sub

    Private Sub uiATResultsKg_DoubleClick(sender As Object, e As EventArgs) Handles uiATResultsKg.DoubleClick
        ' Clipboard.SetText throws on an empty string, so a box with no result copies nothing.
        If Not String.IsNullOrEmpty(uiATResultsKg.Text) Then
            Clipboard.SetText(uiATResultsKg.Text)
        End If
    End Sub

    Private Sub uiATResultsKp_DoubleClick(sender As Object, e As EventArgs) Handles uiATResultsKp.DoubleClick
        If Not String.IsNullOrEmpty(uiATResultsKp.Text) Then
            Clipboard.SetText(uiATResultsKp.Text)
        End If
    End Sub

    Private Sub uiATResultsKi_DoubleClick(sender As Object, e As EventArgs) Handles uiATResultsKi.DoubleClick
        If Not String.IsNullOrEmpty(uiATResultsKi.Text) Then
            Clipboard.SetText(uiATResultsKi.Text)
        End If
    End Sub

    Private Sub uiATResultsKd_DoubleClick(sender As Object, e As EventArgs) Handles uiATResultsKd.DoubleClick
        If Not String.IsNullOrEmpty(uiATResultsKd.Text) Then
            Clipboard.SetText(uiATResultsKd.Text)
        End If
    End Sub

    Private Sub uiMnuStepOnly_Click(sender As Object, e As EventArgs) Handles uiMnuStepOnly.Click
        RaiseEvent StepOnly()
    End Sub

    Private Function SyncScroll() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Scrolling either graph moves the other one only while the Sync Graph Scrolling menu item is
    ''' checked. That item starts out checked.
    ''' </summary>
    Private Sub GraphVTScrolled(e As ScrollEventArgs) Handles uiGphVT.GraphScrolled
        If SynchGraphScrolling() Then
            ZGphUtils.SyncHScrollBars(_syncflag, uiGphVT.uiGph, -1, uiGphVR.uiGph)
        End If
    End Sub

    Private Sub GraphVRScrolled(e As ScrollEventArgs) Handles uiGphVR.GraphScrolled
        If SynchGraphScrolling() Then
            ZGphUtils.SyncHScrollBars(_syncflag, uiGphVR.uiGph, -1, uiGphVT.uiGph)
        End If
    End Sub

    Private Sub uiMnuFile_DropDownOpening(sender As Object, e As EventArgs) Handles uiMnuFile.DropDownOpening
        RaiseEvent FileMenuOpen()
    End Sub

    Private Sub uiMnuRunToSteadyState_Click(sender As Object, e As EventArgs)
        RaiseEvent RunToSteadyState()
    End Sub

    Private Sub uiMnuPerformStep_Click(sender As Object, e As EventArgs)
        RaiseEvent SteadyStatePerformStep()
    End Sub

    ''' <summary>
    ''' Raises BuildGraphMenu rather than calling BuildGphMenu, so the listener decides what the VT
    ''' graph's menu holds.
    ''' </summary>
    Private Sub uiGphVT_ContextMenuBuilder(sender As ZedGraph.ZedGraphControl, menuStrip As ContextMenuStrip, mousePt As Point, objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles _gphVT.ContextMenuBuilder
        RaiseEvent BuildGraphMenu(sender, menuStrip)
    End Sub

    Private Sub AutoTuneView_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'If the user hits ctrl-shift-T while this page is open, we will display the manual tuning controls
        If (e.KeyCode = Keys.T) AndAlso (e.Modifiers = (Keys.Shift Or Keys.Control)) Then
            ' Nothing on this screen hides the Test menu again once it is shown.
            uiMnuTest.Visible = True
        End If

    End Sub

    Private Sub uiMnuSetGain_Click(sender As Object, e As EventArgs) Handles uiMnuSetGain.Click
        Dim strGain As String
        ' InputBox returns an empty string on Cancel, so cancelling leaves Kg unchanged. Any other
        ' text is written as typed.
        strGain = InputBox("Enter Gain: ")
        If Not String.IsNullOrEmpty(strGain) Then
            uiATResultsKg.Text = strGain
        End If

    End Sub

    Private Sub uiMnuRunSwarm_Click(sender As Object, e As EventArgs) Handles uiMnuRunSwarm.Click
        RaiseEvent TestRunSwarmAnalysis()
    End Sub

    Private Sub uiMnuTrimCurveStart_Click(sender As Object, e As EventArgs) Handles uiMnuTrimCurveStart.Click
        RaiseEvent TestTrimCurveStart()
    End Sub

#End Region

End Class
