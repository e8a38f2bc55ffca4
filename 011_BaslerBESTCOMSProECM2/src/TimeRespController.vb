' Runs a time-response test screen. When the screen is shown, it copies the logic block's stored
' frequency, magnitude and step-duration settings into the view's inputs. On start, it gathers the
' chosen test type and values into a TestArguments object and hands it to a wait dialog, which
' calls the second StartTimeResponseTest overload to write those values into the block and launch
' the matching test. UpdateScreen reads the tester's state to enable or lock the screen, and when
' an active time-response test is aborted or completes, it resets the block and tells the user.
' For step tests, a timer armed after the start aborts the block if the tester is still waiting to
' start.
Option Explicit On

Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App


Public Class TimeRespController
    Inherits BaseTestInjectionController

#Region " VARIABLES & PROPERTIES "

    ' The GUI screen
    Private WithEvents _trView As TimeRespView

    ' Convenience property for SSE block
    Private _sseBlock As SSE_LogicBlock = Nothing

    ''' <summary>
    ''' The application cast to IFrequencyResponseApp; it supplies the test state, the active test
    ''' type and the SSE test controller used by the block.
    ''' </summary>
    Private _sseTester As IFrequencyResponseApp

    ''' <summary>
    ''' Used only for step tests, as a one-shot check that fires some time after the step should
    ''' have finished.
    ''' </summary>
    Private WithEvents _testTimer As New System.Windows.Forms.Timer


#End Region

#Region " CODE "

    ''' <summary>
    '''  The InitCustom method allows initialization steps to be run before 
    '''  the basic MVC initialization is called.  It is called by the base 
    '''  class's Init method.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitCustom()
        ' Both casts throw InvalidCastException if View or App are not the expected types, and
        ' they must run before InitEZLibrary, which reads _sseTester.
        _trView = DirectCast(View, TimeRespView)
        _sseTester = DirectCast(App, IFrequencyResponseApp)
        MyBase.InitCustom()
        AutoRefreshEnabled = True
    End Sub


    ''' <summary>
    ''' Initialization after the UI is displayed before the UI is responsive. 
    ''' In this function you should populate the view screen.  I usually initialize
    ''' the blocks here also. Do not have any code modify the screen.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitEZLibrary()
        ConfigurationType = ConfigType.ConfigActive
        ' The block is bound to the active configuration and to the tester's SSE controller, so it
        ' depends on _sseTester from InitCustom.
        DxBlock = New SSE_LogicBlock(App, ConfigurationType, _sseTester.SSE_TestController, View.Name)
        ' Keeps a typed reference so the rest of the controller can reach SSE-specific members
        ' without casting DxBlock each time.
        _sseBlock = DirectCast(DxBlock, SSE_LogicBlock)
        MyBase.InitEZLibrary()
    End Sub


    ''' <summary>
    ''' Initialization after the UI is displayed and responsive.  Any user interaction can cause
    ''' new events. Do not use EndInitialization to change the screen.  For example,
    ''' do not enable or disable controls.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        AddHandler _trView.ShowBlockHelp, AddressOf OnShowBlockHelp
        AddHandler _testTimer.Tick, AddressOf TimerFinished

        _trView.CompleteInitialization()
    End Sub

    Public Overrides Sub Destroy()
        ' Detaches the handlers added in OnEndInitialization so the view and timer no longer call
        ' back into this controller after it is destroyed.
        RemoveHandler _testTimer.Tick, AddressOf TimerFinished
        RemoveHandler _trView.ShowBlockHelp, AddressOf OnShowBlockHelp
        MyBase.Destroy()
    End Sub

    Private Sub _trView_Shown(sender As Object, e As EventArgs) Handles _trView.Shown

        ' Seeds the inputs from the block's current values; the sweep start frequency and the
        ' single-tone frequency both come from Frequency1Low.
        _trView.uiFSStartFreq.DXSetValue(_sseBlock.Frequency1Low.ToString, "")
        _trView.uiFSStopFreq.DXSetValue(_sseBlock.Frequency1High.ToString, "")
        _trView.uiSteps.DXSetValue(_sseBlock.Frequency1StepCount.ToString, "")

        _trView.uiTIFreq.DXSetValue(_sseBlock.Frequency1Low.ToString, "")
        _trView.uiTIMagnitude.DXSetValue(_sseBlock.Magnitude.ToString, "")
        _trView.uiTIStepDuration.DXSetValue(_sseBlock.StepDuration.ToString, "")


    End Sub

    Private Sub OnShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)
        ' Help is offered only when the block is found by name in the application's block list;
        ' otherwise the request is silently ignored.
        Dim block As IBlock = App.BlockList.GetBlock(_sseBlock.BlockName)
        If IsNothing(block) = False Then
            Dim blockHelp As BlockHelpView = New BlockHelpView()
            blockHelp.Show(View, App, block.BlockName)
        End If

    End Sub

    Private Sub StartTest() Handles _trView.StartTest
        StartTimeResponseTest()

        ' The interval is the step duration in milliseconds plus a 2000 ms margin; for example,
        ' StepDuration 1.5 gives 1500 + 2000 = 3500 ms. The timer starts only after the wait
        ' dialog has closed.
        If _trView.GetTestType() = TimeResponseType.TRStep Then ' calculate the timer wait time
            _testTimer.Interval = Convert.ToInt32(_sseBlock.StepDuration * 1000) + 2000
            _testTimer.Start()
        End If

    End Sub

    Private Sub TimerFinished(ByVal state As Object, ByVal args As EventArgs) Handles _testTimer.Tick

        ' Stopping on the first tick makes the timer one-shot, so the check runs once per step
        ' test.
        _testTimer.Stop()
        ' If the tester still reports WaitForStart after the step time and margin, yet the block
        ' is running, the controller is reset and the block aborted so the test does not hang.
        If (_sseTester.GetState() = IFrequencyResponseApp.TestState.WaitForStart) AndAlso _sseBlock.IsRunning(True) Then
            _sseTester.SSE_TestController.Reset()
            _sseBlock.Abort()
        End If
    End Sub


    Private Sub StopTest() Handles _trView.StopTest
        Log.Info("Stop Time Response test")
        _sseBlock.Abort()
    End Sub

    ''' <summary>
    ''' The UpdateScreen method is only used for updating, not enabling the screen.
    ''' SetScreenEnable is called to enable screen.  EZSettingsRules are used to manage
    ''' the enabled state of screen.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub UpdateScreen()
        MyBase.UpdateScreen()

        ' Read-only access locks both the inputs and the start/stop buttons, then returns early,
        ' skipping the popup-permission update below.
        If IsScreenEditable = False Then 'check for read only access
            'View is now read only
            _trView.SetScreenEnabled(False)
            _trView.SetStartStopEnabled(False)
            Return
        Else
            ' Idle unlocks the screen and shows it as stopped; Running, TestInProgress and
            ' WaitForStart lock it and show it as started.
            Select Case _sseTester.GetState()
                Case IFrequencyResponseApp.TestState.Idle
                    SetScreenEnabled(True)
                Case IFrequencyResponseApp.TestState.Running
                    SetScreenEnabled(False)
                Case IFrequencyResponseApp.TestState.TestInProgress
                    SetScreenEnabled(False)
                Case IFrequencyResponseApp.TestState.WaitForStart
                    SetScreenEnabled(False)
                Case IFrequencyResponseApp.TestState.Aborted
                    ' Abort and completion are reported only when a time-response test is the
                    ' active one; otherwise, the screen is simply unlocked.
                    If _sseTester.IsActive(IFrequencyResponseApp.TestType.TimeResponse) Then
                        _sseBlock.ResetToStartTest()
                        _trView.StopMonitoring()
                        CustomMessageBoxController.ShowMessage(View, ml_string(327, "Test aborted by user."), "", ml_string(289, "Time Response..."), MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                    Else
                        SetScreenEnabled(True)
                    End If
                Case IFrequencyResponseApp.TestState.Completed
                    If _sseTester.IsActive(IFrequencyResponseApp.TestType.TimeResponse) Then
                        _sseBlock.ResetToStartTest()
                        _trView.StopMonitoring()
                        CustomMessageBoxController.ShowMessage(View, ml_string(326, "Test completed."), "", ml_string(289, "Time Response..."), MessageBoxButtons.OK, MessageBoxIcon.Information, False, True) 'test completed 
                    Else
                        SetScreenEnabled(True)
                    End If
            End Select
        End If
        ' The signal-location popup is allowed only above security level 3; level 4 enables it,
        ' and level 3 does not.
        _trView.GetTestSignalLocationControl.PopupEnabled = If(App.SecurityLevel > 3, True, False)

    End Sub

    ''' <summary>
    ''' Enabling always pairs with the stopped look, and disabling with the started look, so the
    ''' input lock and the start/stop state stay in step.
    ''' </summary>
    Private Sub SetScreenEnabled(ByVal enable As Boolean)
        With _trView
            .SetScreenEnabled(enable)
            If enable Then
                .SetScreenToStopped()
            Else
                .SetScreenToStarted()
            End If
        End With
    End Sub

    Private Sub ShowOptions() Handles _trView.ShowOptions
        Dim controller As BaseEZSettingsController = New BaseEZSettingsController()
        Dim windowTitle As String = ml_string(86, "Options")
        ' The options dialog edits a freshly created block for the same configuration rather than
        ' _sseBlock; the view is disposed before the controller is destroyed.
        Using optionsView As FreqRespViewOptions = DirectCast(controller.CreateEZView(App, GetType(FreqRespViewOptions).Name, windowTitle, New SSE_LogicBlock(App, ConfigurationType)), FreqRespViewOptions)
            optionsView.ShowDialog()
        End Using
        controller.Destroy()
    End Sub

    Private Sub BeginBatchAssignmentUpdate()
        App.BeginBatchAssignmentUpdate()
    End Sub

    Private Sub EndBatchAssignmentUpdate()
        App.EndBatchAssignmentUpdate()
        ' Refreshing here makes the screen reflect the tester state reached once the batched
        ' assignments are applied.
        UpdateScreen()

    End Sub


    Private Sub StartTimeResponseTest()
        ' Values are read from the view now, before the dialog runs the work. A sine test uses the
        ' single frequency for both start and end, and a step test carries no frequency.
        Dim args As TestArguments = New TestArguments With {.TestType = _trView.GetTestType()}
        With args
            Select Case .TestType
                Case TimeResponseType.TRSine
                    .StartFrequency = _trView.uiTIFreq.Value
                    .EndFrequency = _trView.uiTIFreq.Value
                    .Magnitude = _trView.uiTIMagnitude.Value
                Case TimeResponseType.TRSineSwept
                    .StartFrequency = _trView.uiFSStartFreq.Value
                    .EndFrequency = _trView.uiFSStopFreq.Value
                    .Magnitude = _trView.uiTIMagnitude.Value
                    .Steps = _trView.uiSteps.Value
                Case TimeResponseType.TRStep
                    .Magnitude = _trView.uiTIMagnitude.Value
                    .Duration = _trView.uiTIStepDuration.Value
            End Select
        End With

        ' Monitoring is paused and the screen locked before the dialog opens; the Finally block
        ' always ends the batch update and restarts monitoring, even if the dialog throws.
        Try
            _trView.StopMonitoring()
            _trView.SetScreenEnabled(False)
            _trView.SetScreenToStarted()

            BeginBatchAssignmentUpdate()
            Using waitForm As New WaitView(View)
                ' The dialog calls the overload below with args, and that overload closes the
                ' dialog through the delegate it is given.
                waitForm.Initialize(ml_string(289, "Time Response..."), ml_string(290, "Starting Test..."), "*EMPTY*", False, 100, 1, True, AddressOf StartTimeResponseTest, args)
                waitForm.UseWaitCursor = True
                waitForm.ShowDialog(View)
            End Using
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, False)
        Finally
            EndBatchAssignmentUpdate()
            _trView.StartMonitoring()
        End Try
    End Sub

    Private Sub StartTimeResponseTest(closeFormDelegate As WaitView.CloseFormDelegate, waitView As IStatusView, ByVal args As Object)
        ' TryCast yields Nothing for any other type; the test is then skipped, but the dialog is
        ' still closed.
        Dim testArgs As TestArguments = TryCast(args, TestArguments)
        If IsNothing(testArgs) = False Then
            Try
                Log.Info("Start Time Response test")
                With _sseBlock
                    Select Case testArgs.TestType
                        Case TimeResponseType.TRSine
                            ' Each branch resets the block before writing new values, so settings
                            ' from a previous test do not carry into this start call.
                            .ResetToStartTest()
                            .Frequency1Low = testArgs.StartFrequency
                            .Frequency1High = testArgs.EndFrequency
                            .Magnitude = testArgs.Magnitude
                            .Start_TimeResponseSine()

                        Case TimeResponseType.TRSineSwept
                            .ResetToStartTest()
                            .Frequency1Low = testArgs.StartFrequency
                            .Frequency1High = testArgs.EndFrequency
                            .Magnitude = testArgs.Magnitude
                            .Frequency1StepCount = testArgs.Steps
                            .Start_TimeResponseSineSwept()

                        Case TimeResponseType.TRStep

                            .ResetToStartTest()
                            .Magnitude = testArgs.Magnitude
                            .StepDuration = testArgs.Duration
                            .Start_TimeResponseStep()
                    End Select

                End With

            Catch ex As Exception
                ' Errors are logged and not rethrown, so control still reaches the close call
                ' below.
                Log.ErrorFormat("{0} - {1} - {2}", ex.GetType().Name, ex.Message, ex.StackTrace)
            End Try
        End If

        ' Always invoked, on success, failure or wrong arguments; without it, the modal wait
        ' dialog would never close.
        closeFormDelegate.Invoke()
    End Sub

    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()

        ' These rules govern whether the screen is enabled: they disable it when not connected and
        ' when the view's blocks are missing or have invalid versions, and make it read-only when
        ' the device is not executing the application or blocks.
        _ezsettingsrules.AddRule_IfNotConnectedDisableScreen()
        _ezsettingsrules.AddRule_ViewBlocksExistInCurrentConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInCurrentConfiguration()
        _ezsettingsrules.AddRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly()
    End Sub

#Region " TestArguments Class "

    ''' <summary>
    ''' Holds the user's input for one test start; only the fields that match TestType are filled
    ''' in, and the rest keep their default of zero.
    ''' </summary>
    Private Class TestArguments

        Public TestType As TimeResponseType

        Public StartFrequency As Single

        Public EndFrequency As Single

        Public Magnitude As Single

        Public Duration As Single

        Public Steps As Integer

    End Class


#End Region   'TestArguments to be passed into the thread


#End Region   'CODE


End Class
