' Runs a white-noise frequency-response test screen against the SSE logic block and a
' frequency-response tester that other screens also use. InitCustom captures the view and the
' tester. InitEZLibrary reads the tester to build the SSE block, so InitCustom must run first.
' OnEndInitialization subscribes four view events, and Destroy removes the same four. Each
' UpdateScreen shows the block's timing values and then uses the tester's state to decide which
' controls are enabled. Starting a test resets and starts the block inside a wait dialog, and
' analyzing packs the block's input assignments and sample settings into a properties object for
' the data logger.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLoggers
Imports Basler.BESTCOMSPro.Utilities


Public Class WhiteNoiseResponseController

    Inherits BaseTestInjectionController

    ''' <summary>
    ''' This is the project-settings SSE block created in InitEZLibrary, and the refresh, rule and
    ''' handler code all read it.
    ''' </summary>
    Private _sseBlock As SSE_LogicBlock = Nothing
    ''' <summary>
    ''' This is the application viewed as a frequency-response tester; its state and IsActive choose
    ''' the screen mode in UpdateScreen.
    ''' </summary>
    Private _sseTester As IFrequencyResponseApp
    Private _view As WhiteNoiseResponseView


#Region "Initialization and Destructor"

    Protected Overrides Sub InitCustom()
        ' TryCast yields Nothing when the view is of another type.
        _view = TryCast(Me.View, WhiteNoiseResponseView)
        _sseTester = Me.App
        MyBase.InitCustom()
        AutoRefreshEnabled = True
    End Sub

    ' Initialize project-specific blocks.
    Protected Overrides Sub InitEZLibrary()
        ConfigurationType = Utilities.ConfigType.ProjectSettings
        ' _sseTester must already be set by InitCustom here. _sseBlock then holds the same object
        ' as DxBlock, typed so its white-noise members can be called.
        DxBlock = New SSE_LogicBlock(App, ConfigurationType, _sseTester.SSE_TestController, View.Name)
        _sseBlock = DxBlock
        MyBase.InitEZLibrary()
    End Sub

    Protected Overrides Sub OnEndInitialization()
        ' These handlers stay attached until Destroy removes the identical four.
        AddHandler _view.AnalyzeData, AddressOf OnAnalyzeData
        AddHandler _view.ShowBlockHelp, AddressOf OnShowBlockHelp
        AddHandler _view.StartTest, AddressOf OnStartTest
        AddHandler _view.StopTest, AddressOf OnStopTest

        MyBase.OnEndInitialization()
    End Sub

    Public Overrides Sub Destroy()
        RemoveHandler _view.AnalyzeData, AddressOf OnAnalyzeData
        RemoveHandler _view.ShowBlockHelp, AddressOf OnShowBlockHelp
        RemoveHandler _view.StartTest, AddressOf OnStartTest
        RemoveHandler _view.StopTest, AddressOf OnStopTest

        MyBase.Destroy()
    End Sub

#End Region


#Region "Update screen and controls with latest values from interface"

    ''' <summary>
    ''' The timing values are shown first, whatever the screen state. A non-editable screen is fully
    ''' disabled and returns early. Otherwise the tester state picks the layout. For example, in
    ''' TestInProgress with this screen's test active and the buffer 40 percent full, monitoring
    ''' starts, the Bode plot is forced off and the progress bar shows 40.
    ''' </summary>
    Protected Overrides Sub UpdateScreen()
        MyBase.UpdateScreen()

        With _view
            ' Display HoldTime and CutoffFrequency even if this screen is disabled
            _view.UpdateCutoffFrequency(_sseBlock.GetLowPassFilterCutoffFrequency.ToString("F3"))

            ' Hold time and sample rate are TimeSpans shown in milliseconds to three decimals, so
            ' 2.5 ms displays as "2.500". The test duration is shown in the culture's short time
            ' format.
            _view.UpdateHoldTime(_sseBlock.GetHoldTimeMsec.TotalMilliseconds.ToString("F3"))
            _view.UpdateSampleTimes(_sseBlock.GetWhiteNoiseSampleRateMsec.TotalMilliseconds.ToString("F3"), _sseBlock.GetWhiteNoiseTestDuration.ToShortTimeString)

            ' Returning here skips the state handling and the two field enables at the end.
            If Not IsScreenEditable Then
                .SetScreenEnabled(False)
                .SetStartStopEnabled(False)
                .EnableBodePlot(False)
                Exit Sub
            End If

            ' Unprefixed SetScreenEnabled is the controller's own method, which also switches the
            ' view between its started and stopped layouts. The dotted form calls the view
            ' directly.
            Select Case _sseTester.GetState
                Case IFrequencyResponseApp.TestState.Idle
                    ' Update screen and make settings editable
                    SetScreenEnabled(True)
                    SetBodeEnable()
                Case IFrequencyResponseApp.TestState.Running
                    SetScreenEnabled(False)
                    .StopMonitoring()
                    SetBodeEnable()
                Case IFrequencyResponseApp.TestState.TestInProgress
                    SetScreenEnabled(False)
                    ' IsActive separates a test launched from this screen from one launched by
                    ' another screen that shares the tester.
                    If _sseTester.IsActive(IFrequencyResponseApp.TestType.WhiteNoiseResponse) Then
                        .StartMonitoring()
                        SetBodeEnable(True)
                        Dim percentDone As Integer = _sseBlock.GetWhiteNoiseBufferFullPercent
                        .SetProgress(percentDone)
                    Else
                        ' Another screen has initiated a test. Wait for completion before enabling this screen.
                        .StopMonitoring()
                        SetBodeEnable()
                    End If
                Case IFrequencyResponseApp.TestState.WaitForStart
                    ' This shouldn't happen given the UI but...
                    SetScreenEnabled(False)
                    SetBodeEnable(True)
                Case IFrequencyResponseApp.TestState.Aborted
                    .StopMonitoring()
                    ' For this screen's own aborted test, the block is reset and the user is told.
                    ' The screen is re-enabled only on a later refresh where IsActive is False.
                    If _sseTester.IsActive(IFrequencyResponseApp.TestType.WhiteNoiseResponse) Then
                        _sseBlock.ResetToStartTest()
                        CustomMessageBoxController.ShowMessage(View, ml_string(327, "Test aborted by user."), _
                                                               "", ml_string(650, "White Noise Response..."), _
                                                               MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                    Else
                        ' Another screen has cancelled a test so re-enable the screen.
                        SetScreenEnabled(True)
                        SetBodeEnable()
                    End If
                Case IFrequencyResponseApp.TestState.Completed
                    ' Test has completed but there may be another SSE screen test running and sending back data.  
                    ' Should wait for IsActive to go False before finishing.
                    .StopMonitoring()
                    ' This is the same pattern as Aborted: reset and notify while this screen's
                    ' test is still active, and re-enable once it is not.
                    If _sseTester.IsActive(IFrequencyResponseApp.TestType.WhiteNoiseResponse) Then
                        _sseBlock.ResetToStartTest()
                        CustomMessageBoxController.ShowMessage(View, ml_string(326, "Test completed."), _
                                                               "", ml_string(650, "White Noise Response..."), _
                                                               MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                    Else
                        SetScreenEnabled(True)
                        SetBodeEnable()
                    End If
            End Select

            ' Manual test-signal assignment needs a security level of 4 or higher.
            .EnableTestSignalManualAssignment(App.SecurityLevel > 3)
            .EnableTransferFunction2Fields(.TwoTransferFunctionsActive)

        End With
    End Sub

#End Region

#Region "Rules"

    ''' <summary>
    ''' The rule passes only when the SSE block exists and its version is at least 3. A missing
    ''' block fails, and so does version 2. On failure it stores the disable message under the given
    ''' rule ID.
    ''' </summary>
    Private Function CheckRule_CheckBlockVersion(ByVal ruleID As String) As Boolean
        ' This screen requires a blocks that are at least version 3
        ' 1 = SSE
        Dim block As Basler.BESTCOMSPro.ccTool.App.IBlock = App.BlockList.GetBlock(_sseBlock.BlockName)
        Dim result As Boolean = (Not (block Is Nothing)) AndAlso Not (block.Version < 3)

        If Not result Then
            Dim msg As String = ml_string(649, "This screen is disabled because one or more blocks associated with the screen have inappropriate version numbers")
            Rules.SetRuleMessage(ruleID, msg)
        End If

        Return result
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The Bode button stays disabled during analysis, and Finally re-enables it even when the
    ''' download or packing throws.
    ''' </summary>
    Private Sub OnAnalyzeData(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            _view.EnableBodePlot(False)

            Dim wnrProps As New WhiteNoiseResponseProperties
            Dim sse As ccTool.App.Block = App.BlockList.GetBlock("SSE")

            ' Inputs are skipped when null, unassigned or of type None. Value assignments pass
            ' their value string, and port assignments pass their source block and port name
            ' instead.
            For Each io As ccTool.App.BlockInput In sse.get_InputList(True)
                If io Is Nothing Then Continue For

                Dim assignment As ccTool.App.Assignment = io.get_Assignment(ConfigType.ProjectSettings)
                If assignment Is Nothing Then Continue For

                Select Case assignment.Type
                    Case ccTool.App.AssignmentType.None
                        Continue For
                    Case ccTool.App.AssignmentType.Value
                        ' Boolean and digital inputs get hex display and all other inputs get
                        ' decimal; this is set before the value string is taken.
                        assignment.DisplayType = NumberBaseType.Decimal
                        If io.DataType = IODataType.IOBool OrElse io.DataType = IODataType.IODigital Then
                            assignment.DisplayType = NumberBaseType.Hex
                        End If
                        wnrProps.AddAssignment(io.Name, io.DataType, String.Empty, String.Empty, assignment.Value.StringValue)
                    Case ccTool.App.AssignmentType.Port
                        wnrProps.AddAssignment(io.Name, io.DataType, assignment.BlockName, assignment.PortName, String.Empty)
                End Select
            Next

            ' Sample rates are scaled with the product's TintRate and the block's executions per
            ' cycle from its project-settings execution strategy.
            Dim executionsPerCycle As Integer = sse.get_ExecutionStrategy(ConfigType.ProjectSettings).CurrentExecutionsPerCycle
            wnrProps.SetSampleRate(_sseBlock.WhiteNoiseSampleRate, App.ProductInfo.TintRate, executionsPerCycle)
            wnrProps.SetNoiseSampleRate(_sseBlock.WhiteNoiseOutputSampleRate, App.ProductInfo.TintRate, executionsPerCycle)
            wnrProps.SetTestProperties(_sseBlock.WhiteNoiseSigma, _sseBlock.WhiteNoiseSampleCount, _
                                       _view.TwoTransferFunctionsActive, _sseBlock.OutputFilterEnabled, _
                                       _sseBlock.OutputFilterTimeConstant)

            Dim lf As DocumentFactory.LogFile = Basler.BESTCOMSPro.DataLoggers.DocumentFactory.ShowWhiteNoiseResponse(App.Connection, wnrProps)
            ' Nothing here means the user cancelled or the device download failed, and the user is
            ' told so.
            If lf Is Nothing Then
                Dim cap As String = ml_string(655, "Either the operation was cancelled or an error downloading from the device was encountered.")
                CustomMessageBoxController.ShowMessage(View, cap, "", ml_string(642, "White Noise Response"), _
                                                       MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
            End If
        Finally
            _view.EnableBodePlot(True)
        End Try
    End Sub

    Private Sub OnShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)
        ' Help is shown only when the block is in the block list.
        Dim block As ccTool.App.IBlock = App.BlockList.GetBlock(_sseBlock.BlockName)
        If block Is Nothing Then Exit Sub
        Dim helpView As New BlockHelpView
        helpView.Show(View, App, block.BlockName)
    End Sub

    ''' <summary>
    ''' The view is put into its started layout with progress at 0. Batched assignment updates wrap
    ''' the wait dialog, and Finally ends the batch even if the dialog throws. Monitoring begins
    ''' only after the dialog has closed.
    ''' </summary>
    Private Sub OnStartTest(ByVal sender As Object, ByVal e As System.EventArgs)
        _view.SetProgress(0)
        _view.SetScreenEnabled(False)
        _view.SetScreenToStarted()

        Try
            ' Suspend online assignment updates since it's fastest to do them in batch.
            App.BeginBatchAssignmentUpdate()

            Using v As New WaitView(View)
                v.Initialize(ml_string(650, "White Noise Response..."), ml_string(290, "Starting Test..."), "*EMPTY*", _
                             False, 100, 1, True, _
                             Sub(closeFormDelegate As WaitView.CloseFormDelegate, statusView As IStatusView, args As Object)
                                 ' The wait dialog runs this delegate: it resets the block, starts
                                 ' the white-noise test and then closes the dialog, which lets
                                 ' ShowDialog return.
                                 _sseBlock.ResetToStartTest()
                                 _sseBlock.StartWhiteNoiseTest()
                                 closeFormDelegate.Invoke()
                             End Sub, Nothing)
                v.UseWaitCursor = True
                v.ShowDialog(View)
            End Using
        Finally
            App.EndBatchAssignmentUpdate()
        End Try

        _view.StartMonitoring()
    End Sub

    ''' <summary>
    ''' Only the abort request is sent here; UpdateScreen reacts to the Aborted state on a later
    ''' refresh.
    ''' </summary>
    Private Sub OnStopTest(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Send message to stop test.
        _sseBlock.Abort()
    End Sub

#End Region


#Region "Core Logic"

    ''' <summary>
    ''' Passing True turns the plot off whatever the block reports. Otherwise the plot follows the
    ''' block's IsBodePlotEnabled.
    ''' </summary>
    Private Sub SetBodeEnable(Optional forceDisable As Boolean = False)
        If forceDisable Then
            _view.EnableBodePlot(False)
            Exit Sub
        End If
        _view.EnableBodePlot(_sseBlock.IsBodePlotEnabled)
    End Sub

    ''' <summary>
    ''' This ties enablement to layout: an enabled screen gets the stopped layout and a disabled one
    ''' the started layout.
    ''' </summary>
    Private Sub SetScreenEnabled(ByVal enable As Boolean)
        With _view
            .SetScreenEnabled(enable)
            If enable Then
                .SetScreenToStopped()
            Else
                .SetScreenToStarted()
            End If
        End With
    End Sub

#End Region

End Class
