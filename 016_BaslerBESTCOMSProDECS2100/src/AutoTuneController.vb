' Drives an auto-tune test on a connected device through an AutoTuneLogicBlock and plots the
' streamed regulator and generator voltage samples on two graphs. It can then run a swarm analysis
' on a background worker to estimate time constants and compute PID gains. A start handler resets
' the test flags, picks an AutoTuneMode, clears the graphs and calls PStartTest. PStartTest claims
' ownership of the test in the shared App.PropertyBag, starts the block and starts two timers: one
' polls for steady state, and the other pulls sample buffers that ProcessATState uses to advance
' the mode before PlotData draws them. The swarm path trims the curves and starts the worker;
' WorkComplete reads the status the worker reported and schedules GetPIDGains through the view's
' delay timer.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Implements IDatabaseObserver so a change to the shared auto-tune timer setting is picked up
''' while the screen is open.
''' </summary>
Public Class AutoTuneController : Inherits BaseEZSettingsController : Implements IDatabaseObserver

    ''' <summary>
    ''' Every plotted, trimmed or imported curve on both graphs is stored and looked up under this
    ''' one name.
    ''' </summary>
    Const _DEFAULTCURVENAME As String = "curve"
    ''' <summary>
    ''' PropertyBag key whose Boolean value records whether this application instance owns the
    ''' running test; a missing key reads as not owner.
    ''' </summary>
    Const AUTOTUNE_PROPERTYBAGKEY As String = "autotuneowner"

    Private WithEvents _AutoTuneScreen As AutoTuneView
    Private _AutoTuneLogBlock As AutoTuneLogicBlock = Nothing
    Private WithEvents _AutoTuneMenu As Basler.BESTCOMSPro.ccTool.App.AutoTuneBlock
    ''' <summary>
    ''' Next sample index for each graph; PlotData advances both together, so they stay equal unless
    ''' one is reset alone.
    ''' </summary>
    Private _GphXPos(1) As Integer       'Vr, Vt 
    ''' <summary>
    ''' X-axis spacing per sample, taken from the block's value divided by 1000 (a value of 50 gives
    ''' 0.05). Dividing by it turns x units into point counts, and multiplying by it turns point
    ''' counts into x units.
    ''' </summary>
    Private SAMPLERATE As Single = 5.0F
    ''' <summary>
    ''' Iteration limit passed to the swarm worker.
    ''' </summary>
    Private _PSOMaxIteration As Integer = 300
    ''' <summary>
    ''' Last analysis status reported by the worker; WorkComplete branches on it.
    ''' </summary>
    Private _SwarmStatus As Integer
    Private _SwarmMsg As String
    ''' <summary>
    ''' Number of points in one x unit (1 / SAMPLERATE, so 0.05 gives 20). TrimResponseCurves sets
    ''' it; RunSwarmAnalysis skips that many points and passes the same value to the worker.
    ''' </summary>
    Private _swarmXOffset As Integer

    ''' <summary>
    ''' Set when the test is already running as the screen is first shown; IsScreenEditable stays
    ''' False until the user force-stops it.
    ''' </summary>
    Private _AutoTuneLogBlockActiveAtLoad As Boolean = False
    Private _UserOwnsTest As Boolean = False
    ''' <summary>
    ''' Width of the visible x window; ClearGraphs sets it to 100 on every start.
    ''' </summary>
    Private _XWindowSize As Single = 10
    ''' <summary>
    ''' Polls the block for steady state while a gain or step-gain phase runs; MonitorSteadyState
    ''' disables it once steady state is seen.
    ''' </summary>
    Private WithEvents _tmrMonitorSteadyState As Timer
    ''' <summary>
    ''' Raised by MonitorSteadyState and consumed by ProcessATState on the next data buffer.
    ''' </summary>
    Private _ssReachedFlag As Boolean
    ''' <summary>
    ''' In LoopGainAndStep mode, tells the first steady state (loop gain done) apart from the second
    ''' (ready for the step).
    ''' </summary>
    Private _ssLoopGainReachedFlag As Boolean
    ''' <summary>
    ''' Points received during the step phase; the phase ends on the first buffer that arrives after
    ''' this count exceeds _steppointcount.
    ''' </summary>
    Private _stepcurpointcount As Integer
    Private _steppointcount As Single
    ''' <summary>
    ''' VT curve index half an x unit before the second steady state; TrimResponseCurves searches
    ''' for the step start from here.
    ''' </summary>
    Private _ssReachedPointOffset As Integer
    ''' <summary>
    ''' Current phase of the test state machine; ProcessATState, PStopTest and WorkComplete all
    ''' branch on it.
    ''' </summary>
    Private _AutoTuneMode As Integer = AutoTuneMode.None

    Private WithEvents _rtfSwarm As New RealTimeFramework
    Private WithEvents _rtwSwarm As RealTimeWorker_SwarmAnalysis
    ''' <summary>
    ''' Lets UpdateScreen re-enable and reset the screen once, on the first update after editing
    ''' becomes possible again.
    ''' </summary>
    Private _wasDisabled As Boolean = False
    ''' <summary>
    ''' Graph whose context menu was built most recently; ImportData loads into it.
    ''' </summary>
    Private _impexportCtrl As ZedGraph.ZedGraphControl = Nothing

    ''' <summary>
    ''' Single pending callback for the view's delay timer; a second CallFunctionWithDelay before
    ''' the tick replaces the first.
    ''' </summary>
    Private _fnDelay As MethodInvoker
    Private _viewscrolled As Boolean = False
    ''' <summary>
    ''' Pulls sample buffers from the auto-tune block; its interval follows _autoTuneUpdateRate,
    ''' which can change at run time.
    ''' </summary>
    Private WithEvents _autoTuneUpdateTimer As New Timer()
    Private _autoTuneUpdateRate As TimeSpan = TimeSpan.FromMilliseconds(250)

    ''' <summary>
    ''' Attaches to the application's auto-tune block, turns on one-second auto refresh, loads the
    ''' update rate and subscribes to setting changes before base initialisation.
    ''' </summary>
    Protected Overrides Sub InitCustom()
        Me._AutoTuneScreen = CType(Me.View, AutoTuneView)
        _AutoTuneMenu = (CType(Me.App, IDECS2100)).AutoTuneBlock
        _AutoTuneMenu.Attach(Me)
        AutoRefreshEnabled = True
        AutoRefreshTimeIntervalMS = 1000
        GetAppSettings()
        AppDatabase.SubscribeToAppSettingsChanges(Me)
        MyBase.InitCustom()
    End Sub

    ''' <summary>
    ''' The logic block must exist before GetSampleRate is called and before base initialisation,
    ''' which works with DxBlock.
    ''' </summary>
    Protected Overrides Sub InitEZLibrary()
        ConfigurationType = ConfigType.ActiveConfiguration

        DxBlock = New AutoTuneLogicBlock(App, ConfigurationType)
        _AutoTuneLogBlock = CType(DxBlock, AutoTuneLogicBlock)

        Me.SAMPLERATE = GetSampleRate()
        MyBase.InitEZLibrary()
    End Sub

    ''' <summary>
    ''' If the block is already active when the screen appears, for instance from another session,
    ''' the screen is marked read-only through IsScreenEditable.
    ''' </summary>
    Private Sub ScreenLoad() Handles _AutoTuneScreen.ScreenShown
        InitScreen()
        If _AutoTuneLogBlock.IsActive() Then
            _AutoTuneLogBlockActiveAtLoad = True
        End If
    End Sub

    ''' <summary>
    ''' Sets up both graphs with the same gradient fill and pane styling, creates the steady-state
    ''' timer disabled at 250 ms, and enables y-scale menus plus zoom and pan.
    ''' </summary>
    Private Sub InitScreen()
        Dim bkg As New ZedGraph.Fill(System.Drawing.Color.White, System.Drawing.Color.Gainsboro, 45.0F)

        ZGphUtils.SetXMinMax(GetGraphVT(), 0, _XWindowSize)
        ZGphUtils.SetTitle(GetGraphVT(), MLString.ml_string(7541, "Generator Voltage"))
        ZGphUtils.FormatGraph(GetGraphVT(), bkg, AddressOf StyleGraphTC, True)

        ZGphUtils.SetXMinMax(GetGraphVR(), 0, _XWindowSize)
        ZGphUtils.SetTitle(GetGraphVR(), MLString.ml_string(7540, "Regulator Voltage"))
        ZGphUtils.FormatGraph(GetGraphVR(), bkg, AddressOf StyleGraphTC, True)

        ZGphUtils.Refresh(GetGraphVR())
        ZGphUtils.Refresh(GetGraphVT())

        _tmrMonitorSteadyState = New System.Windows.Forms.Timer
        _tmrMonitorSteadyState.Enabled = False
        _tmrMonitorSteadyState.Interval = 250

        _AutoTuneScreen.uiGphVT.MenuSetYScaleEnabled = True
        _AutoTuneScreen.uiGphVR.MenuSetYScaleEnabled = True
        ZGphUtils.EnableHVZoomAndPan(GetGraphVT(), True)
        ZGphUtils.EnableHVZoomAndPan(GetGraphVR(), True)
    End Sub

    ''' <summary>
    ''' Converts the block's reported rate to x units per sample by dividing by 1000.
    ''' </summary>
    Private Function GetSampleRate() As Single
        Return Me._AutoTuneLogBlock.GetSampleRate() / 1000.0F
    End Function

    ''' <summary>
    ''' Closing the screen gives the owner the same choice as closing the plugin.
    ''' </summary>
    Private Sub _AutoTuneScreen_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles _AutoTuneScreen.FormClosing
        RunSetOwnerLogic()
    End Sub

    ''' <summary>
    ''' Stops both timers and the swarm worker, then detaches from the auto-tune block before
    ''' clearing references, so no tick or worker event reaches a released controller.
    ''' </summary>
    Public Overrides Sub Destroy()
        AppDatabase.UnSubscribeToAppSettingsChanges(Me)
        If _autoTuneUpdateTimer IsNot Nothing Then
            _autoTuneUpdateTimer.Stop()
            _autoTuneUpdateTimer.Dispose()
        End If
        If _tmrMonitorSteadyState IsNot Nothing Then
            _tmrMonitorSteadyState.Enabled = False
        End If
        StopSwarm()
        If _AutoTuneMenu IsNot Nothing Then
            _AutoTuneMenu.Detach(Me)
        End If
        _AutoTuneMenu = Nothing
        _AutoTuneLogBlock = Nothing
        _rtfSwarm = Nothing
        _rtwSwarm = Nothing

        MyBase.Destroy()
    End Sub

    ''' <summary>
    ''' Asks only when the block is active and this instance owns the test. Yes force-stops the
    ''' test; No only releases ownership, so the test keeps running on the device.
    ''' </summary>
    Private Sub RunSetOwnerLogic()
        If (Not _AutoTuneLogBlock Is Nothing AndAlso _AutoTuneLogBlock.IsActive()) AndAlso IsUserOwnerOfTest() Then
            If MsgBox(MLString.ml_string(7542, "AutoTune is still running. Stop AutoTune?"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                PStopTest(True)
            Else
                ClearOwnerOfTest()
            End If
        End If
    End Sub

    ''' <summary>
    ''' owner starts False, so a missing PropertyBag key reads as not owner.
    ''' </summary>
    Private Function IsUserOwnerOfTest() As Boolean
        Dim owner As Boolean = False
        GetDomainProperty(AUTOTUNE_PROPERTYBAGKEY, owner)
        Return owner
    End Function

    Private Sub SetOwnerofTest()
        SetDomainProperty(AUTOTUNE_PROPERTYBAGKEY, True)
    End Sub

    Private Sub ClearOwnerOfTest()
        SetDomainProperty(AUTOTUNE_PROPERTYBAGKEY, False)
    End Sub

    ''' <summary>
    ''' While the screen is not editable, any test this instance owns is stopped and the screen
    ''' disabled. The Stop menu stays enabled while the block is active so the test can still be
    ''' ended.
    ''' </summary>
    Protected Overrides Sub UpdateScreen()
        MyBase.UpdateScreen()
        If Not IsScreenEditable() Then
            StopTest()
            _AutoTuneScreen.SetScreenEnabled(False)
            If _AutoTuneLogBlock.IsActive Then
                _AutoTuneScreen.uimnuStopTest.Enabled = True
            End If
            _wasDisabled = True
        Else
            If _wasDisabled Then
                _AutoTuneScreen.SetScreenEnabled(True)
                _AutoTuneScreen.SetScreenToStart()
                _wasDisabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The screen is read-only while the base rules say so, or while a test that was running when
    ''' the screen loaded has not been force-stopped.
    ''' </summary>
    Public Overrides ReadOnly Property IsScreenEditable As Boolean
        Get
            Return MyBase.IsScreenEditable And Not _AutoTuneLogBlockActiveAtLoad
        End Get
    End Property

    ''' <summary>
    ''' Divides the last VR sample by the last VT sample (0.8 over 1.0 gives 0.8), shows the result
    ''' as Kg and returns the displayed text. Returns an empty string when either curve is missing
    ''' or empty.
    ''' </summary>
    Private Function CalculateGainFromGraphs() As String
        Dim lcrvVT As ZedGraph.CurveItem = ZGphUtils.FindCurve(GetGraphVT(), _DEFAULTCURVENAME)
        If (lcrvVT Is Nothing OrElse (lcrvVT.Points.Count = 0)) Then Return ""

        Dim lcrvVR As ZedGraph.CurveItem = ZGphUtils.FindCurve(GetGraphVR(), _DEFAULTCURVENAME)
        If (lcrvVR Is Nothing OrElse (lcrvVR.Points.Count = 0)) Then Return ""

        Dim lgain As Single = CType(lcrvVR.Points(lcrvVR.Points.Count - 1).Y / lcrvVT.Points(lcrvVT.Points.Count - 1).Y, Single)
        Me._AutoTuneScreen.uiATResultsKg.Text = lgain
        Return Me._AutoTuneScreen.uiATResultsKg.Text
    End Function

    ''' <summary>
    ''' With the block active, confirmation is required because the force-stop also ends tests owned
    ''' by other users; only Yes stops it and clears the loaded-active lock.
    ''' </summary>
    Private Sub UserStopTest() Handles _AutoTuneScreen.StopTest
        If Me._AutoTuneLogBlock.IsActive() Then
            If MsgBox(MLString.ml_string(7544, "Warning: This will end any autotune test in progress by yourself or any other user. Stop test anyway?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Yes Then
                PStopTest(True)
                _AutoTuneLogBlockActiveAtLoad = False
                _AutoTuneScreen.SetScreenToStart()
            End If
        Else
            PStopTest(True)
            _AutoTuneScreen.SetScreenToStart()
        End If
    End Sub

    Private Sub StartTest() Handles _AutoTuneScreen.RunAutoTune
        StartAutoTune()
    End Sub

    ''' <summary>
    ''' The non-forced stop used by the view and by UpdateScreen; it ends the test only if this
    ''' instance owns it.
    ''' </summary>
    Private Sub StopTest() Handles _AutoTuneScreen.StopAutoTune
        PStopTest()
    End Sub

    ''' <summary>
    ''' The update timer always stops first. In Swarm mode only the background analysis is aborted
    ''' and the method returns. Otherwise the block is stopped when forced, or when active and owned
    ''' by this instance, and ownership is released.
    ''' </summary>
    Private Sub PStopTest(Optional ByVal forceStop As Boolean = False)
        _autoTuneUpdateTimer.Stop()
        If _AutoTuneMode = AutoTuneMode.Swarm Then
            StopSwarm()
            Return
        End If

        If (forceStop = True) Or (_AutoTuneLogBlock.IsActive() And IsUserOwnerOfTest()) Then
            ResetTestVars()
            _tmrMonitorSteadyState.Enabled = False
            _AutoTuneLogBlock.StopTest()
            _AutoTuneScreen.uiStatusProgressBar.Value = 0
            ClearOwnerOfTest()
            SetGraphsRealTimeMode(False)
            UpdateScreen()
        End If
    End Sub

    ''' <summary>
    ''' Aborts the worker before stopping the framework; either may already be Nothing after Destroy
    ''' or WorkComplete.
    ''' </summary>
    Private Sub StopSwarm()
        If _rtwSwarm IsNot Nothing Then _rtwSwarm.Abort()
        If _rtfSwarm IsNot Nothing Then _rtfSwarm.StopWork()
    End Sub

    ''' <summary>
    ''' Clears the mode and every steady-state and step counter so a new run starts from a known
    ''' state.
    ''' </summary>
    Private Sub ResetTestVars()
        _AutoTuneMode = AutoTuneMode.None
        _ssReachedFlag = False
        _ssLoopGainReachedFlag = False
        _stepcurpointcount = 0
        _steppointcount = 0
    End Sub

    ''' <summary>
    ''' Measures loop gain only; unlike the other starts, it leaves real-time graph mode unchanged.
    ''' </summary>
    Private Sub StartLoopGain() Handles _AutoTuneScreen.StartLoopGain
        ResetTestVars()
        _AutoTuneMode = AutoTuneMode.LoopGainOnly
        ShowBothGraphs()

        _AutoTuneScreen.uiIterationPanel.Visible = False
        UpdateStatusLabel(MLString.ml_string(8174, "Loop Gain Only"))
        _XWindowSize = _AutoTuneLogBlock.GetEstDurationOfGain()
        ClearGraphs()

        PStartTest()
    End Sub

    ''' <summary>
    ''' Full run: loop gain, then step gain, then a step followed by the swarm analysis.
    ''' </summary>
    Private Sub StartAutoTune()
        ResetTestVars()
        _AutoTuneMode = AutoTuneMode.LoopGainAndStep
        ShowBothGraphs()

        _AutoTuneScreen.uiIterationPanel.Visible = False
        UpdateStatusLabel(MLString.ml_string(8175, "Loop Gain"))
        SetGraphsRealTimeMode(True)

        ' Sized from the block's estimated duration plus 5; ClearGraphs then resets it to 100.
        _XWindowSize = _AutoTuneLogBlock.GetEstDurationOfGainAndStep() + 5
        ClearGraphs()
        ClearGainsAndTimeConstants()

        ' A Static selection hides the Te result. GetPIDGains reads Te only for a rotary
        ' exciter.
        Dim hideTe As Boolean = (CInt(_AutoTuneScreen.uiExciterType.GetSelectedData()) = ATExciterType.Static)
        _AutoTuneScreen.uiResultsTeLabel.Visible = Not hideTe
        _AutoTuneScreen.uiResultsTe.Visible = Not hideTe
        PStartTest()
    End Sub

    ''' <summary>
    ''' Skips the loop-gain phase and goes straight to the step-gain phase followed by a step
    ''' without swarm analysis; the step estimate in ProcessATState passes 5 to GetStepPointCount.
    ''' </summary>
    Private Sub StartStepOnly() Handles _AutoTuneScreen.StepOnly
        ResetTestVars()
        _AutoTuneMode = AutoTuneMode.StepGainAndStep
        ShowBothGraphs()
        _AutoTuneScreen.uiIterationPanel.Visible = False
        UpdateStatusLabel(MLString.ml_string(8176, "Step Only"))
        SetGraphsRealTimeMode(True)
        _XWindowSize = _AutoTuneLogBlock.GetEstDurationOfGainAndStep() + 5
        ClearGraphs()

        PStartTest()
    End Sub

    Private Sub ShowBothGraphs()
        _AutoTuneScreen.uiGphVR.Visible = True
        ' Gives each graph half the split container height.
        _AutoTuneScreen.uiSplitTC.SplitterDistance = _AutoTuneScreen.uiSplitTC.Height / 2
    End Sub

    ''' <summary>
    ''' Ownership is set before the block starts so that PStopTest and closing prompts recognise
    ''' this instance. The steady-state timer runs only if the block reports a successful start. The
    ''' Finally block always starts the menu and the update timer, even after a logged exception.
    ''' </summary>
    Private Sub PStartTest()
        Try
            Me.App.BeginBatchAssignmentUpdate()
            _AutoTuneScreen.SetScreenToStop()
            SetOwnerofTest()
            SAMPLERATE = GetSampleRate()
            _AutoTuneScreen.ShowStatus(True)
            ResetGraphPos()

            ' Both loop-gain modes start with the same block call; they differ later in
            ' ProcessATState.
            Select Case _AutoTuneMode
                Case AutoTuneMode.LoopGainOnly, AutoTuneMode.LoopGainAndStep
                    If _AutoTuneLogBlock.StartLoopGain() Then _tmrMonitorSteadyState.Enabled = True
                Case AutoTuneMode.StepGainAndStep
                    If _AutoTuneLogBlock.StartStepResponseStepOnly() Then _tmrMonitorSteadyState.Enabled = True
            End Select
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, False)
        Finally
            Me.App.EndBatchAssignmentUpdate()
            _AutoTuneMenu.Start()
            _autoTuneUpdateTimer.Interval = Convert.ToInt32(_autoTuneUpdateRate.TotalMilliseconds)
            _autoTuneUpdateTimer.Start()
        End Try
    End Sub

    ''' <summary>
    ''' On the first steady-state reading the timer is stopped and put back to 250 ms, undoing the
    ''' 500 ms used for step gain. Errors are ignored so the next tick simply tries again.
    ''' </summary>
    Private Sub MonitorSteadyState(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tmrMonitorSteadyState.Tick
        Try
            If _AutoTuneLogBlock Is Nothing Then
                Return
            End If
            If _AutoTuneLogBlock.IsSteadyState() Then
                _tmrMonitorSteadyState.Enabled = False
                _tmrMonitorSteadyState.Interval = 250
                _ssReachedFlag = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The analysis runs only when the step start was found; VT y-axis autoscale is then turned on
    ''' for the analysis curves.
    ''' </summary>
    Private Sub RunAnalysis()
        If TrimResponseCurves() Then
            RunSwarmAnalysis()
            ZGphUtils.SetAutoYMinMax(_AutoTuneScreen.uiGphVT.uiGph, True)
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped while a buffer is handled so ticks cannot overlap, and restarted
    ''' afterwards. A buffer is plotted only when ProcessATState returns True.
    ''' </summary>
    Private Sub OnDataAvailable()
        _autoTuneUpdateTimer.Stop()
        Dim buffer As List(Of AutoTunePoint) = _AutoTuneMenu.GetNextBuffer()

        If buffer IsNot Nothing AndAlso buffer.Count > 0 Then
            If ProcessATState(buffer) Then
                PlotData(buffer)
            End If
        End If
        _autoTuneUpdateTimer.Start()
    End Sub

    ''' <summary>
    ''' Advances the state machine once per buffer. True means plot the buffer; False means the view
    ''' is closing or hidden, no test is running, a phase has just ended, or an error occurred.
    ''' </summary>
    Private Function ProcessATState(ByVal atpts As List(Of AutoTunePoint)) As Boolean
        Try
            If Me.View IsNot Nothing AndAlso Me.View.IsDisposing Then Return False
            If Not Me.View.IsShown Then Return False

            Dim mode As Integer = _AutoTuneMode
            If (mode = AutoTuneMode.None) Then Return False
            Select Case mode
                Case AutoTuneMode.LoopGainOnly
                    ' When the loop-gain-only run reaches steady state, the gain is computed from
                    ' the plotted curves, the screen is reset and the current buffer is not
                    ' plotted.
                    If _ssReachedFlag Then
                        UpdateStatusLabel(MLString.ml_string(8178, "Gain Complete"))
                        StopAutoTuneMenu()
                        CalculateGainFromGraphs()
                        SetHScroll()
                        SetGraphsRealTimeMode(False)
                        ResetProgressBar()
                        ResetGraphPos()
                        _AutoTuneScreen.ShowStatus(False)
                        UpdateScreen()
                        _AutoTuneMode = AutoTuneMode.None
                        _AutoTuneScreen.SetScreenToStart()
                        Return False
                    End If
                Case AutoTuneMode.LoopGainAndStep
                    If _ssReachedFlag Then
                        ' First steady state: Kg from the graphs goes to the block, which switches
                        ' to step gain, and polling restarts at 500 ms to wait for the second
                        ' steady state.
                        If Not _ssLoopGainReachedFlag Then
                            _ssReachedFlag = False
                            _ssLoopGainReachedFlag = True
                            UpdateStatusLabel(MLString.ml_string(8179, "Steady State Found"))
                            Dim kg As String = CalculateGainFromGraphs()
                            _AutoTuneLogBlock.SetK1(kg)
                            _AutoTuneLogBlock.SetModeToStepGain()

                            _tmrMonitorSteadyState.Interval = 500
                            _tmrMonitorSteadyState.Enabled = True
                        Else

                            UpdateStatusLabel(MLString.ml_string(8179, "Steady State Found") + "...")
                            ' Half an x unit in points: with SAMPLERATE 0.05, 0.5 / 0.05 gives 10,
                            ' so the offset is the current VT point count minus 10.
                            Dim pointoffset As Integer = CType(0.5 / GetSampleRate(), Integer)
                            _ssReachedPointOffset = ZGphUtils.GetPointCount(GetGraphVT(), AutoTuneController._DEFAULTCURVENAME) - pointoffset
                            _steppointcount = _AutoTuneLogBlock.GetStepPointCount(-1) 'Estimate Number of end points
                            _stepcurpointcount = 0
                            ' PerformStepWithSwarm differs from PerformStep only in running the
                            ' analysis once the step completes.
                            _AutoTuneMode = AutoTuneMode.PerformStepWithSwarm
                            _AutoTuneLogBlock.SetModeToStep()

                        End If
                    End If
                Case AutoTuneMode.StepGainAndStep

                    If _ssReachedFlag Then
                        UpdateStatusLabel(MLString.ml_string(8179, "Steady State Found") + "...")
                        _stepcurpointcount = 0
                        _steppointcount = _AutoTuneLogBlock.GetStepPointCount(5)
                        _AutoTuneMode = AutoTuneMode.PerformStep
                        _AutoTuneLogBlock.SetModeToStep()
                    End If

                Case AutoTuneMode.PerformStep, AutoTuneMode.PerformStepWithSwarm
                    UpdateStatusLabel(MLString.ml_string(8180, "Performing Step"))
                    ' The count is compared before the current buffer is added. Once it exceeds
                    ' the estimate the run ends; the swarm path switches to Swarm and starts
                    ' RunAnalysis after one second, while the plain path resets the screen.
                    If (_stepcurpointcount > _steppointcount) Then
                        StopAutoTuneMenu()
                        SetHScroll()
                        SetGraphsRealTimeMode(False)
                        ResetProgressBar()
                        If _AutoTuneMode = AutoTuneMode.PerformStepWithSwarm Then
                            'do analysis
                            _AutoTuneMode = AutoTuneMode.Swarm
                            CallFunctionWithDelay(AddressOf RunAnalysis, 1000)
                        Else
                            _AutoTuneScreen.ShowStatus(False)
                            UpdateScreen()
                            _AutoTuneMode = AutoTuneMode.None
                            _AutoTuneScreen.SetScreenToStart()
                        End If
                        Return False
                    End If
                    _stepcurpointcount += atpts.Count

            End Select
            ' Any mode that has not finished a phase on this buffer lets the caller plot it.
            Return True
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The progress bar advances once per buffer, not per sample. Each sample becomes one point per
    ''' graph at the next x index, scaled by SAMPLERATE inside ZGphUtils.Parse.
    ''' </summary>
    Private Sub PlotData(ByVal atpts As List(Of AutoTunePoint))
        Try
            If atpts Is Nothing OrElse atpts.Count <= 0 Then Return
            IncrementProgressBar()
            Dim ptsVR As New List(Of ZGphPoint)
            Dim ptsVT As New List(Of ZGphPoint)

            For i As Integer = 0 To atpts.Count - 1
                Dim ptvr As ZGphPoint = ZGphUtils.Parse(atpts(i).RegulatorVoltage, _GphXPos(0), SAMPLERATE)
                Dim ptvt As ZGphPoint = ZGphUtils.Parse(atpts(i).GeneratorVoltage, _GphXPos(1), SAMPLERATE)
                _GphXPos(0) += 1
                _GphXPos(1) += 1
                ptsVT.Add(ptvt)
                ptsVR.Add(ptvr)
            Next
            GraphPoints(GetGraphVT(), ptsVT)
            GraphPoints(GetGraphVR(), ptsVR)
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub ResetGraphPos()
        _GphXPos(0) = 0
        _GphXPos(1) = 0
    End Sub

    Private Sub ResetProgressBar()
        _AutoTuneScreen.uiStatusProgressBar.Value = 0
    End Sub

    ''' <summary>
    ''' Clamps below Minimum and wraps to Minimum on reaching Maximum: with a range of 0 to 100, a
    ''' value of 99 becomes 0 on the next call.
    ''' </summary>
    Private Sub IncrementProgressBar()
        With _AutoTuneScreen.uiStatusProgressBar
            Dim val As Integer = .Value + 1
            If val < .Minimum Then
                .Value = .Minimum
            Else
                If val >= .Maximum Then
                    .Value = .Minimum
                Else
                    .Value = val
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Converts the VT point count to an x span: 201 points at 0.05 give (201 - 1) * 0.05 = 10, and
    ''' both graphs scroll over 0 to 10.
    ''' </summary>
    Private Sub SetHScroll()
        Dim npts As Integer = ZGphUtils.GetPointCount(GetGraphVT(), _DEFAULTCURVENAME)
        npts = CType((npts - 1) * SAMPLERATE, Integer)
        ZGphUtils.InitHScroll(GetGraphVT(), 0, npts)
        ZGphUtils.InitHScroll(GetGraphVR(), 0, npts)
    End Sub

    ''' <summary>
    ''' Scrolls to the newest x before appending, so the window follows the live data.
    ''' </summary>
    Private Sub GraphPoints(ByVal zGph As ZedGraph.ZedGraphControl, ByVal pts As List(Of ZGphPoint))
        If (pts.Count = 0) Then
            Return
        End If
        ZGphUtils.AutoScrollX(zGph, pts(pts.Count - 1).X)
        ZGphUtils.Line.AddPoints(zGph, pts, _DEFAULTCURVENAME, System.Drawing.Color.Black, ZedGraph.SymbolType.Default, 0)
        ZGphUtils.Refresh(zGph)
    End Sub

    ''' <summary>
    ''' Resets both graphs to fixed y ranges (VT 0 to 1.2, VR -0.2 to 1.0) and a 100-unit x window,
    ''' and sets the sample indices back to 0.
    ''' </summary>
    Private Sub ClearGraphs()
        ZGphUtils.Clear(GetGraphVR(), True, True)
        ZGphUtils.Clear(GetGraphVT(), True, True)
        _XWindowSize = 100
        _AutoTuneScreen.uiGphVR.DefaultWindowSize = _XWindowSize
        _AutoTuneScreen.uiGphVT.DefaultWindowSize = _XWindowSize

        ZGphUtils.SetYMinMax(GetGraphVT(), 0, 1.2)
        ZGphUtils.SetYMinMax(GetGraphVR(), -0.2, 1.0)

        ZGphUtils.SetXMinMax(GetGraphVT(), 0, _XWindowSize)
        ZGphUtils.SetXMinMax(GetGraphVR(), 0, _XWindowSize)
        ZGphUtils.InitHScroll(GetGraphVT(), 0, _XWindowSize)
        ZGphUtils.InitHScroll(GetGraphVR(), 0, _XWindowSize)
        _GphXPos(0) = 0
        _GphXPos(1) = 0
        ZGphUtils.Refresh(GetGraphVT())
        ZGphUtils.Refresh(GetGraphVR())
    End Sub

    ''' <summary>
    ''' Putting the block into inactive mode ends acquisition without releasing ownership; PStopTest
    ''' is the full stop.
    ''' </summary>
    Private Sub StopAutoTuneMenu()
        _AutoTuneLogBlock.SetModeToInactive()
    End Sub

    Private Function GetGraphVR() As ZedGraph.ZedGraphControl
        Return _AutoTuneScreen.uiGphVR.uiGph
    End Function

    Private Function GetGraphVT() As ZedGraph.ZedGraphControl
        Return _AutoTuneScreen.uiGphVT.uiGph
    End Function

    Private Sub SetGraphsRealTimeMode(ByVal enable As Boolean)
        _AutoTuneScreen.uiGphVT.RealTimeMode(enable, True, True)
        _AutoTuneScreen.uiGphVR.RealTimeMode(enable, True, True)
    End Sub

    ''' <summary>
    ''' Clears every result field before a full run so results from an earlier run are not shown
    ''' with the new curves.
    ''' </summary>
    Private Sub ClearGainsAndTimeConstants()
        _AutoTuneScreen.uiATResultsKg.Text = String.Empty
        _AutoTuneScreen.uiATResultsKp.Text = String.Empty
        _AutoTuneScreen.uiATResultsKi.Text = String.Empty
        _AutoTuneScreen.uiATResultsKd.Text = String.Empty
        _AutoTuneScreen.uiResultsTe.Text = String.Empty
        _AutoTuneScreen.uiResultsTdo.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Remembers which graph raised the menu because ImportData receives no graph of its own.
    ''' </summary>
    Private Sub BuildVTGraphMenu(ByVal gph As ZedGraph.ZedGraphControl, ByVal mnu As ContextMenuStrip) Handles _AutoTuneScreen.BuildGraphMenu
        _impexportCtrl = gph
        ZGphUtils.Menu.AddContextMenu(mnu, MLString.ml_string(7566, "Import Data"), AddressOf ImportData, BscproCommon.BscproImages.Icons.OpenFolder, False)
    End Sub

    ''' <summary>
    ''' Imports into whichever graph last built its menu and resets that graph's scale; cancelling
    ''' the dialog changes nothing.
    ''' </summary>
    Private Sub ImportData(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim filepath As String
        Using opendlg As New OpenFileDialog() With {.Filter = "Text files (*.txt)|*.txt|All files|*.*"}
            If (opendlg.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                filepath = opendlg.FileName
                ZGphUtils.ImportPoints(_impexportCtrl, filepath, String.Empty, String.Empty)
                ZGphUtils.SetScaleToDefault(_impexportCtrl)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Divides the last VR y by the last VT y only when both are positive (0.9 and 1.0 give 0.9);
    ''' otherwise returns 0. A curve that cannot be found makes the Points access throw, and the
    ''' exception is logged before 0 is returned.
    ''' </summary>
    Private Function CalculateGain() As Single
        Dim Vr As Single = -1
        Dim Vt As Single = -1
        Dim Kg As Single = 0
        Try
            Dim crv As ZedGraph.CurveItem
            crv = ZGphUtils.FindCurve(GetGraphVR(), _DEFAULTCURVENAME)
            If crv.Points.Count > 0 Then
                Vr = CType(crv.Points(crv.Points.Count - 1).Y, Single)
            End If

            crv = ZGphUtils.FindCurve(GetGraphVT(), _DEFAULTCURVENAME)
            If crv.Points.Count > 0 Then
                Vt = CType(crv.Points(crv.Points.Count - 1).Y, Single)
            End If

            If (Vr > 0 And Vt > 0) Then
                Kg = Vr / Vt
            End If
            Return Kg
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Marshals itself to the UI thread. Non-numeric Tdo or Kg text makes CSng throw, which is
    ''' logged and shown to the user. Te is read only for a rotary exciter and is 0 otherwise.
    ''' </summary>
    Private Sub GetPIDGains()
        If _AutoTuneScreen.InvokeRequired Then
            _AutoTuneScreen.Invoke(New MethodInvoker(AddressOf GetPIDGains))
            Return
        End If
        Try
            UpdateStatusLabel(MLString.ml_string(8181, "Calculating Gains"))

            Dim Kp As Single
            Dim Ki As Single
            Dim Kd As Single
            Dim Tdo As Single
            Dim Te As Single
            Dim Kg As Single

            With Me._AutoTuneScreen
                Tdo = CSng(.uiResultsTdo.Text)
                Kg = CSng(.uiATResultsKg.Text)
                Dim ExciterTD As ATExciterType = CType(_AutoTuneScreen.uiExciterType.GetSelectedData(), ATExciterType)
                If (ExciterTD = ATExciterType.Rotary) Then
                    Te = CSng(.uiResultsTe.Text)
                End If

                ' The selected design method is passed unchanged to the gain calculation.
                Dim designtype As Integer = _AutoTuneScreen.uiConfigDesignMethod.GetSelectedData()
                Dim risingTime As Single = 0.2
                ' Kp, Ki and Kd are read back after this call and shown.
                SwarmUtils.CalPIDGains(Kg, ExciterTD, designtype, Tdo, Te, Kp, Ki, Kd, risingTime)

                ' Update values
                .uiATResultsKp.Text = Kp.ToString()
                .uiATResultsKi.Text = Ki.ToString()
                .uiATResultsKd.Text = Kd.ToString()
                UpdateStatusLabel(MLString.ml_string(8145, "Complete"))

            End With
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
            MsgBox(MLString.ml_string(7519, "Unable to calculate PID Gains: ") + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Along with the standard connection, configuration and execution rules, adds one that enables
    ''' the AutoTune button only while the block is enabled.
    ''' </summary>
    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()
        _ezsettingsrules.AddRule_IfNotConnectedDisableScreen()
        _ezsettingsrules.AddRule_ViewBlocksExistInCurrentConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInCurrentConfiguration()
        _ezsettingsrules.AddRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly()
        _rules.ScreenRules.AddRule("AutoTuneEnabled",
                                            AddressOf CheckRule_BlockEnabled,
                                            AddressOf ProcessRule_BlockEnabled, False, False, Nothing)
    End Sub

    ''' <summary>
    ''' With no block, falls through to the Boolean default of False.
    ''' </summary>
    Private Function CheckRule_BlockEnabled(ByVal ruleid As String) As Boolean
        If _AutoTuneLogBlock IsNot Nothing Then
            Return _AutoTuneLogBlock.IsEnabled()
        End If
    End Function

    Private Sub ProcessRule_BlockEnabled(ByVal ruleid As String, ByVal state As Boolean)
        _AutoTuneScreen.uibtnAutoTune.Enabled = state
    End Sub

    ''' <summary>
    ''' Searches the VR curve for the step start beginning at _ssReachedPointOffset, using 10 % of
    ''' the VR value there as the threshold (0.9 gives 0.09). The start is moved back by one x unit
    ''' of points so some pre-step data stays. Both curves are then trimmed at the same index,
    ''' keeping them aligned.
    ''' </summary>
    Private Function TrimResponseCurves() As Boolean
        Dim pts As List(Of ZGphPoint) = ZGphUtils.ConvertPoints(ZGphUtils.FindCurve(GetGraphVR(), _DEFAULTCURVENAME).Points)

        Dim stepstart As Integer
        Dim thres As Single = _AutoTuneLogBlock.GetThreshold()
        thres = pts(_ssReachedPointOffset).Y * 0.1F

        stepstart = PtsAnalysisUtils.FindStepBeginning(pts, _ssReachedPointOffset, thres)
        If (stepstart <> -1) Then

            'set offset of point in x direction
            _swarmXOffset = CType((1.0F / SAMPLERATE), Integer)
            ' With SAMPLERATE 0.05 the offset is 20 points, so a step found at index 300 trims
            ' from index 280.
            stepstart -= _swarmXOffset

            TrimPointsStart(GetGraphVR(), stepstart)
            TrimPointsStart(GetGraphVT(), stepstart)
        Else
            MsgBox(MLString.ml_string(8182, "Error finding beginning of step"), MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drops the first start points and renumbers x from 0 using the spacing of the first two
    ''' remaining points. With spacing 0.05, x runs 0, 0.05, 0.1 and so on. The curve is rebuilt and
    ''' the x range and scroll are fixed to the new end value.
    ''' </summary>
    Private Sub TrimPointsStart(ByVal zgph As ZedGraph.ZedGraphControl, ByVal start As Integer)
        Dim pts As List(Of ZGphPoint) = ZGphUtils.GetPoints(zgph, AutoTuneController._DEFAULTCURVENAME, 0)
        If pts.Count = 0 Then Return

        pts.RemoveRange(0, start)

        Dim step_x As Single = pts(1).X - pts(0).X
        Dim x As Single = 0.0
        For Each p As ZGphPoint In pts
            p.X = x
            x += step_x
        Next
        ZGphUtils.RemoveCurve(zgph, AutoTuneController._DEFAULTCURVENAME)
        ZGphUtils.Line.AddPoints(zgph, pts, AutoTuneController._DEFAULTCURVENAME, 0)
        ZGphUtils.SetAutoXMinMax(zgph, False)
        ZGphUtils.SetXMinMax(zgph, 0, x)
        ZGphUtils.InitHScroll(zgph, 0, x)
        ZGphUtils.Refresh(zgph)
    End Sub

    Private Delegate Sub UpdateStatusLabelDelegate(ByVal msg As String)
    ''' <summary>
    ''' Marshals to the UI thread when called from a worker thread; any exception while setting the
    ''' text is ignored.
    ''' </summary>
    Private Sub UpdateStatusLabel(ByVal msg As String)
        Try
            If _AutoTuneScreen.InvokeRequired Then
                _AutoTuneScreen.Invoke(New UpdateStatusLabelDelegate(AddressOf UpdateStatusLabel), msg)
            Else
                _AutoTuneScreen.uiAutoTuneStatus.Text = msg
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the screen for the analysis: progress bar to minimum, iteration panel shown, VR
    ''' autoscale on.
    ''' </summary>
    Private Sub SwarmAnalysisInit()
        _AutoTuneScreen.uiStatusProgressBar.Value = _AutoTuneScreen.uiStatusProgressBar.Minimum
        _AutoTuneScreen.uiIterationPanel.Visible = True

        UpdateStatusLabel(MLString.ml_string(7554, "Analyzing Time Contants"))

        ZGphUtils.SetAutoXMinMax(GetGraphVR(), True)
        ZGphUtils.SetAutoYMinMax(GetGraphVR(), True)
        ZGphUtils.Refresh(GetGraphVR)
        ZGphUtils.Refresh(GetGraphVT)
    End Sub

    ''' <summary>
    ''' View hook for running the analysis on the curves already plotted.
    ''' </summary>
    Private Sub RunSwarmAnalysisTest() Handles _AutoTuneScreen.TestRunSwarmAnalysis
        RunSwarmAnalysis()
    End Sub

    ''' <summary>
    ''' Accepts seconds and converts them to a point offset: 3 at SAMPLERATE 0.05 gives 60. Empty or
    ''' non-numeric input keeps the previous offset, and the trim runs anyway.
    ''' </summary>
    Private Sub TrimCurveStart() Handles _AutoTuneScreen.TestTrimCurveStart
        Dim offset As String = InputBox(MLString.ml_string(8305, "Enter seconds when ss was reached"))
        If Not String.IsNullOrEmpty(offset) Then
            If IsNumeric(offset) Then
                _ssReachedPointOffset = CType(CInt(offset) / SAMPLERATE, Integer)
            End If
        End If

        TrimResponseCurves()
    End Sub

    ''' <summary>
    ''' The mapping indices must match the indices passed to the worker: 0 and 1 are the graphs, 4
    ''' and 5 the iteration display, 6 Te, 7 Tdo and 8 the progress bar. Te is mapped only for a
    ''' rotary exciter; otherwise its index is -1 and the field is cleared.
    ''' </summary>
    Private Sub RunSwarmAnalysis()
        ' A new framework is made for each run; WorkComplete sets it to Nothing when the run
        ' finishes.
        _rtfSwarm = New RealTimeFramework

        SwarmAnalysisInit()
        Dim rtxMapping As New RTDataExchange()
        ' The worker replaces the mapped curves rather than appending to them, and the x axis does
        ' not autoscroll.
        rtxMapping.GphResetIfValuesAreNothing = False
        rtxMapping.ProgressBarOptionAutoReset = True
        rtxMapping.GphCurveName = RealTimeWorker_SwarmAnalysis.SwarmCurveName()
        rtxMapping.GphOptionAppendPoints = False
        rtxMapping.GphAutoScroll = False
        rtxMapping.AddMapping(0, GetGraphVT, "")
        rtxMapping.AddMapping(1, GetGraphVR, "")

        Dim exctype As ATExciterType = CType(_AutoTuneScreen.uiExciterType.GetSelectedData(), ATExciterType)
        Dim idxTimeConstant As Integer = 6
        With _AutoTuneScreen
            rtxMapping.AddMapping(4, .uiSwarmIteration, "")
            rtxMapping.AddMapping(5, .uiSwarmEstIdx, "")
            If (exctype = ATExciterType.Rotary) Then
                rtxMapping.AddMapping(6, .uiResultsTe, "")
            Else
                .uiResultsTe.Text = String.Empty
                idxTimeConstant = -1
            End If
            rtxMapping.AddMapping(7, .uiResultsTdo, "")

            rtxMapping.AddMapping(8, .uiStatusProgressBar, "")
        End With

        ' The VT points fed to the analysis skip the first _swarmXOffset points, the same pre-step
        ' lead kept by TrimResponseCurves.
        Dim pts As List(Of ZGphPoint) = ZGphUtils.GetPoints(GetGraphVT(), _DEFAULTCURVENAME, _swarmXOffset)
        ' Kg defaults to 1 when no loop gain was measured; non-numeric text makes CSng throw.
        Dim Kg As Single = 1
        If (_AutoTuneScreen.uiATResultsKg.Text <> String.Empty) Then
            Kg = CSng(_AutoTuneScreen.uiATResultsKg.Text)
        End If
        Dim sstarget As Single
        Dim stepsizefactor As Single
        Dim initialValue As Single


        sstarget = _AutoTuneLogBlock.GetVTSSTarget()
        ' Ratio of the post-step target to the steady-state target: a target of 1.0 and a step
        ' magnitude of 0.05 give 1.05.
        stepsizefactor = (sstarget + _AutoTuneLogBlock.GetStepMagnitude()) / sstarget
        ' First VR value after the same offset, giving the analysis its starting regulator level.
        initialValue = ZGphUtils.GetPoints(GetGraphVR(), _DEFAULTCURVENAME, _swarmXOffset)(0).Y
        _rtwSwarm = New RealTimeWorker_SwarmAnalysis(rtxMapping, pts, 0, _
                                                     1, 4, _
                                                     5, idxTimeConstant, 7, _
                                                     8, SAMPLERATE, Kg, stepsizefactor, _PSOMaxIteration, _
                                                     _swarmXOffset, exctype, initialValue)

        _rtfSwarm.StartWork(_rtwSwarm, "SWARMWORKER")

    End Sub

    ''' <summary>
    ''' Reads _SwarmStatus as last set by rtwSwarm_SwarmAnalysisComplete. Success leads to the PID
    ''' calculation, Aborted asks first and only when a loop gain is shown, and InternalError reports an error.
    ''' Mode and screen are always reset afterwards.
    ''' </summary>
    Private Sub WorkComplete() Handles _rtfSwarm.WorkComplete
        ' Only Swarm mode reports a result; any other mode just resets the state below.
        Select Case _AutoTuneMode
            Case AutoTuneMode.Swarm
                UpdateStatusLabel(MLString.ml_string(8183, "AT Complete"))
                Select Case _SwarmStatus
                    Case AutoTuneSwarmAnalysis.AnalysisResults.Success
                        ' Delayed by one second through the view's delay timer, which runs
                        ' GetPIDGains on the UI thread.
                        CallFunctionWithDelay(AddressOf GetPIDGains, 1000)
                    Case AutoTuneSwarmAnalysis.AnalysisResults.Aborted
                        If Not View.IsDisposing Then
                            Dim abortdialogtitile As String = MLString.ml_string(7555, "Interrupted")
                            Dim msg As String = MLString.ml_string(7556, "Time Constant Analysis was interrupted. Calculate PID?")
                            If (Not String.IsNullOrEmpty(_AutoTuneScreen.uiATResultsKg.Text) AndAlso MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, abortdialogtitile) = MsgBoxResult.Yes) Then
                                CallFunctionWithDelay(AddressOf GetPIDGains, 1000)
                            End If
                        End If

                    Case AutoTuneSwarmAnalysis.AnalysisResults.InternalError
                        Dim internalErrorTitle As String = MLString.ml_string(7561, "Internal Error")
                        MsgBox(MLString.ml_string(7562, "Unable to calculate accurate time constants.  An internal error has occurred"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, )
                End Select
                ' Filled to Maximum so the bar shows the analysis as finished whatever the
                ' outcome.
                _AutoTuneScreen.uiStatusProgressBar.Value = _AutoTuneScreen.uiStatusProgressBar.Maximum
        End Select
        _rtfSwarm = Nothing

        _AutoTuneMode = AutoTuneMode.None
        _AutoTuneScreen.SetScreenToStart()

    End Sub

    ''' <summary>
    ''' Stores the worker's result for WorkComplete to read.
    ''' </summary>
    Private Sub rtwSwarm_SwarmAnalysisComplete(status As Integer, msg As String) Handles _rtwSwarm.SwarmAnalysisComplete
        _SwarmStatus = status
        _SwarmMsg = msg
    End Sub

    ''' <summary>
    ''' Schedules fn on the view's delay timer. Only one call can be pending at a time, because
    ''' _fnDelay is a single slot.
    ''' </summary>
    Private Sub CallFunctionWithDelay(ByVal fn As MethodInvoker, ByVal delay As Integer)
        _fnDelay = fn
        _AutoTuneScreen.tmrDelay.Interval = delay
        _AutoTuneScreen.tmrDelay.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes it fire once per CallFunctionWithDelay call.
    ''' </summary>
    Private Sub TimerDelayTick() Handles _AutoTuneScreen.TimerDelayTick
        _AutoTuneScreen.tmrDelay.Enabled = False
        _fnDelay()
    End Sub

    ''' <summary>
    ''' Phases in order: a start mode (1, 2 or 4), then PerformStep or PerformStepWithSwarm after
    ''' steady state, then Swarm while the analysis runs, and back to None.
    ''' </summary>
    Private Enum AutoTuneMode
        None = 0
        LoopGainOnly = 1
        LoopGainAndStep = 2
        StepGainAndStep = 4
        PerformStep = 5
        PerformStepWithSwarm = 6
        Swarm = 7
    End Enum

    ''' <summary>
    ''' Uses a temporary controller to create the options view, shows it modally over the same logic
    ''' block, and destroys the controller once the dialog closes.
    ''' </summary>
    Private Sub ShowOptions() Handles _AutoTuneScreen.ShowOptions
        Dim ezctrl As New BaseEZSettingsController()

        Dim frm As AutoTuneOptionsView = CType(ezctrl.CreateEZView(App, "AutoTuneOptionsView", MLString.ml_string(7915, "Auto Tune Options"), Nothing), AutoTuneOptionsView)
        frm.InitBlock(_AutoTuneLogBlock)
        frm.ShowDialog()
        ezctrl.Destroy()
    End Sub

    ''' <summary>
    ''' Resets the scroll position only on the first activation; later activations keep the user's
    ''' scroll.
    ''' </summary>
    Protected Overrides Sub ViewActivate()
        MyBase.ViewActivate()
        If Not _viewscrolled Then
            'This fix was implemented because when the scroll bars are first shown, they move
            Me.View.AutoScrollPosition = New Point(0, 0)
            _viewscrolled = True
        End If

    End Sub

    ''' <summary>
    ''' Applies the common pane style for both graphs: visible 10-point title, no legend or axis
    ''' titles, white chart area, unscaled fonts, and y labels in a fixed "g4" format.
    ''' </summary>
    Private Function StyleGraphTC(ByVal gphPane As ZedGraph.GraphPane) As ZedGraph.GraphPane
        Dim bkgX As System.Drawing.Color = gphPane.Fill.Color

        With gphPane

            .Title.IsVisible = True
            .Title.FontSpec.Size = 10
            .Legend.IsVisible = False

            'add a white background to the chart
            Dim bkg As New ZedGraph.Fill(System.Drawing.Color.White)
            .Chart.Fill = bkg

            'hide the x,y labels
            .XAxis.Title.IsVisible = False
            .YAxis.Title.IsVisible = False

            .YAxis.Scale.FontSpec.Size = 10
            .XAxis.Scale.FontSpec.Size = 10

            .IsFontsScaled = False

            .YAxis.Scale.MagAuto = False
            .YAxis.Scale.FormatAuto = False
            .YAxis.Scale.Format = "g4"

        End With
        Return gphPane
    End Function

    ''' <summary>
    ''' Adds the key on first use and overwrites it afterwards. The bag belongs to App, so every
    ''' controller sharing that App sees the same owner flag.
    ''' </summary>
    Protected Sub SetDomainProperty(ByVal Id As String, ByVal owner As Boolean)

        If App.PropertyBag.Keys.Contains(Id) Then
            App.PropertyBag.Item(Id) = owner
        Else
            App.PropertyBag.Add(Id, owner)
        End If
    End Sub

    ''' <summary>
    ''' Leaves owner unchanged when the key is absent, so the caller's initial value is the default.
    ''' </summary>
    Protected Sub GetDomainProperty(ByVal Id As String, ByRef owner As Boolean)
        If App.PropertyBag.Keys.Contains(Id) Then
            owner = CBool(App.PropertyBag.Item(Id))
        End If
    End Sub

    ''' <summary>
    ''' Plugin shutdown runs the same owner prompt as closing the screen.
    ''' </summary>
    Private Sub AutoTuneController_PluginClosing() Handles MyBase.PluginClosing
        'bug 12216 call top of class logic
        RunSetOwnerLogic()
    End Sub

    ''' <summary>
    ''' Reloads the update rate; the polling timer picks up the new value on its next tick.
    ''' </summary>
    Public Sub NotifyAppSettingsChange() Implements IDatabaseObserver.NotifyAppSettingsChange
        GetAppSettings()
    End Sub

    ''' <summary>
    ''' Reads the shared timer setting with 250 as the default. A stored value that does not parse,
    ''' such as "abc", is replaced by 250 and written back. The rate changes only when the value
    ''' differs.
    ''' </summary>
    Private Sub GetAppSettings()
        Dim updaterate As Integer
        Dim value As String = AppDatabase.ReadSettingShared(AppSettingsEnum.AutoTuneTimer, "250")
        If Not Integer.TryParse(value, updaterate) Then
            updaterate = 250
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AutoTuneTimer, updaterate.ToString)
        End If
        If (Me._autoTuneUpdateRate.TotalMilliseconds <> updaterate) Then
            Me._autoTuneUpdateRate = TimeSpan.FromMilliseconds(updaterate)
        End If
    End Sub

    ''' <summary>
    ''' Applies any rate change to the interval before pulling the next buffer, so a setting change
    ''' takes effect without restarting the test.
    ''' </summary>
    Private Sub _autoTuneUpdateTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _autoTuneUpdateTimer.Tick
        If (Me._autoTuneUpdateTimer.Interval <> Me._autoTuneUpdateRate.TotalMilliseconds) Then
            Me._autoTuneUpdateTimer.Interval = CInt(Me._autoTuneUpdateRate.TotalMilliseconds)
        End If

        ' since we have a new update available, call the method that needs to be updated.
        Me.OnDataAvailable()
    End Sub

End Class
