' Wraps the logic block keyed "SSE" as typed properties and test commands for the
' frequency-response, time-response and white-noise views. Test parameters are written through the
' base block's Update methods, and each start is gated by the SSE_TestController passed in. Each
' start sets the mode word, clears the abort output and raises the trigger output last. Progress
' and buffer fill are read straight from device header tables through App.Connection, and the
' timing helpers turn TINT-based counts into TimeSpan values. Internal writes raise
' _ignoreUpdateValueCustom so that the UpdateValue override does not treat them as user edits that
' call ResetForEditing.
Imports System.Math
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend Class SSE_LogicBlock
    Inherits BaseLogicBlock
    ''' <summary>
    ''' Key passed as the first argument of every GetValue, Update and GetBlockIO call in this
    ''' class, and to the base constructor.
    ''' </summary>
    Private Const SSE_KEY As String = "SSE"

    '
    ' State data
    '
    Private _ignoreUpdateValueCustom As Boolean
    ''' <summary>
    ''' Only the four-argument constructor sets this tracker, and the start methods, Abort,
    ''' ResetToStartTest and IsIdle all call it, so those members need that constructor.
    ''' </summary>
    Private _tracker As SSE_TestController
    ''' <summary>
    ''' UpdateAssignment compares this with the FreqRespView, TimeRespView and
    ''' WhiteNoiseResponseView type names, so an empty or other name skips its reset logic.
    ''' </summary>
    Private _viewName As String
    '
    ' TracerX logger
    '
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ECM2.SSE_LogicBlock")


    '
    ' Initialization
    '
    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
        MyBase.New(app, configuration, SSE_KEY, String.Empty)
    End Sub

    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType, ByVal tracker As SSE_TestController, ByVal viewName As String)
        MyBase.New(app, configuration, SSE_KEY, String.Empty)
        _tracker = tracker
        _viewName = viewName
    End Sub

#Region "Properties"

    Public Property Frequency1Low() As Double
        Get
            ' Every property getter here passes True as the third GetValue argument, the same flag
            ' IsRunning forwards as devQry, while IsAborted and IsSecondRangeEnabled leave it out.
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency1Low, True))
        End Get
        Set(value As Double)
            ' Double.ToString() formats under the current culture, and True is passed as the
            ' fourth argument, as in the other property setters.
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Frequency1Low, value.ToString(), True)
        End Set
    End Property


    Public Property Frequency1High() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency1High, True))
        End Get
        Set(value As Double)
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Frequency1High, value.ToString(), True)
        End Set
    End Property

    Public Property Frequency1StepCount() As Integer
        Get
            Return ValueToInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency1StepCount, True))
        End Get
        Set(value As Integer)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.Frequency1StepCount, value.ToString(), True)
        End Set
    End Property

    Public Property Frequency2Low() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency2Low, True))
        End Get
        Set(value As Double)
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Frequency2Low, value.ToString(), True)
        End Set
    End Property

    Public Property Frequency2High() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency2High, True))
        End Get
        Set(value As Double)
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Frequency2High, value.ToString(), True)
        End Set
    End Property

    Public Property Frequency2StepCount() As Integer
        Get
            Return ValueToInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.Frequency2StepCount, True))
        End Get
        Set(value As Integer)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.Frequency2StepCount, value.ToString(), True)
        End Set
    End Property

    Public Property Magnitude() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.Magnitude, True))
        End Get
        Set(value As Double)
            ' The setter fans the value out to four keys through SetMagnitude, while the getter
            ' reads only the Magnitude key.
            SetMagnitude(value)
        End Set
    End Property

    Public ReadOnly Property OutputFilterEnabled() As Boolean
        Get
            Return ValueToBool(GetValue(SSE_KEY, SSE_LogicBlockKeys.OutputFilterEnabled, True))
        End Get
    End Property

    ''' <summary>
    ''' Used as the time constant t in GetLowPassFilterCutoffFrequency.
    ''' </summary>
    Public ReadOnly Property OutputFilterTimeConstant() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.OutputFilterTimeConstant, True))
        End Get
    End Property

    Public Property StepDuration() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.StepDuration, True))
        End Get
        Set(value As Double)
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.StepDuration, value.ToString(), True)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the number of samples to retrieve.
    ''' </summary>
    Public Property WhiteNoiseSampleCount() As Integer
        Get
            Return ValueToInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSampleCount, True))
        End Get
        Set(value As Integer)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSampleCount, value.ToString(), True)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the number of TINTs between 2 consecutive white noise output updates.
    ''' </summary>
    Public Property WhiteNoiseSampleRate() As Integer
        Get
            ' GetWhiteNoiseSampleRateMsec and GetWhiteNoiseTestDuration use this as the per-sample
            ' multiplier of the TINT conversion.
            Return ValueToInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSampleRate, True))
        End Get
        Set(value As Integer)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSampleRate, value.ToString(), True)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the number of samples between output changes.
    ''' </summary>
    Public Property WhiteNoiseOutputSampleRate() As Integer
        Get
            ' GetHoldTimeMsec uses this with the same TINT-to-time conversion.
            Return ValueToInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseOutputSampleRate, True))
        End Get
        Set(value As Integer)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseOutputSampleRate, value.ToString(), True)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SIGMA value (magnitude) for the white noise test. 
    ''' </summary>
    Public Property WhiteNoiseSigma() As Double
        Get
            Return ValueToDecimal(GetValue(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSigma, True))
        End Get
        Set(value As Double)
            UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.WhiteNoiseSigma, value.ToString(), True)
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Looks the port up in the block's current ConfigurationType.
    ''' </summary>
    Public Function GetPort(ByVal port As SSE_LogicBlockKeys) As IBlockIO
        Return GetBlockIO(SSE_KEY, port, ConfigurationType)
    End Function


    ''' <summary>
    ''' Writes one amplitude to Magnitude, Magnitude2 and the two time-response amplitude keys, so
    ''' the four stay equal whenever Magnitude is set through the property.
    ''' </summary>
    Private Sub SetMagnitude(ByVal mag As Double)
        UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Magnitude, mag.ToString(), True)
        UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.Magnitude2, mag.ToString(), True)
        UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.TimeRespSineMultStepAmp1, mag.ToString(), True)
        UpdateDecimal(SSE_KEY, SSE_LogicBlockKeys.TimeRespSineSweptMagnitude, mag.ToString(), True)
    End Sub

    ''' <summary>
    ''' Does nothing unless the tracker reports idle; the tracker enters the FrequencyResponse state
    ''' before any device write is made.
    ''' </summary>
    Public Sub Start_FrequencyResponse()
        If IsIdle() Then
            _tracker.StartTest(IFrequencyResponseApp.TestType.FrequencyResponse)

            ' Reads the cached mode word, with no device query, and ANDs it with
            ' BS_SSEModeMask.BS_SSEMode, so only the bits that mask covers survive; a white-noise
            ' bit set by StartWhiteNoiseTest is cleared if it lies outside the mask.
            Dim testMode As Integer = CInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect))
            testMode = testMode And CInt(BS_SSEModeMask.BS_SSEMode)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect, testMode.ToString())

            ' Abort is cleared before the trigger goes on, so the trigger is never raised while
            ' AbortOutput is still set by an earlier Abort or reset.
            TurnAbortOff()
            SetTrigger(True)
        End If
    End Sub

    ''' <summary>
    ''' Runs as a time-response test with mode word 0, both frequency-1 bounds 0 and both step
    ''' counts 1, so the run has exactly one step.
    ''' </summary>
    Public Sub Start_TimeResponseStep()
        If IsIdle() Then
            _tracker.StartTest(IFrequencyResponseApp.TestType.TimeResponse)

            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect, "0")

            ' The bounds go through the property setters, which pass True as the fourth argument,
            ' while the step counts use UpdateInt with its default.
            Frequency1Low = 0
            Frequency1High = 0
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.Frequency1StepCount, "1")
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TimeRespStepCount, "1")

            TurnAbortOff()
            SetTrigger(True)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the step test, this start only zeroes the mode word and keeps the frequency, step and
    ''' magnitude settings already written.
    ''' </summary>
    Public Sub Start_TimeResponseSine()
        If IsIdle() Then
            _tracker.StartTest(IFrequencyResponseApp.TestType.TimeResponse)

            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect, "0")

            TurnAbortOff()
            SetTrigger(True)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same sequence as Start_TimeResponseSine.
    ''' </summary>
    Public Sub Start_TimeResponseSineSwept()
        If IsIdle() Then

            _tracker.StartTest(IFrequencyResponseApp.TestType.TimeResponse)

            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect, "0")

            TurnAbortOff()
            SetTrigger(True)
        End If
    End Sub

    Public Sub StartWhiteNoiseTest()
        If IsIdle() Then
            _tracker.StartTest(IFrequencyResponseApp.TestType.WhiteNoiseResponse)

            ' ORs the white-noise bit into the cached mode word and leaves the other bits as they
            ' are, where Start_FrequencyResponse masks bits away instead.
            Dim testMode As Integer = CInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect))
            testMode = testMode Or CInt(BS_SSEModeMask.WhiteNoiseResponse)
            UpdateInt(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect, testMode.ToString())

            TurnAbortOff()
            SetTrigger(True)
        End If
    End Sub

    ''' <summary>
    ''' Runs with no idle check, in the reverse of the start order: abort goes on first, the tracker
    ''' stops, then the trigger drops.
    ''' </summary>
    Public Sub Abort()
        TurnAbortOn()
        _tracker.StopTest()
        SetTrigger(False)
    End Sub

    ''' <summary>
    ''' The flag is held True around the write so that the UpdateValue override returns at once
    ''' instead of calling ResetForEditing for this internal change.
    ''' </summary>
    Private Sub TurnAbortOff()
        _ignoreUpdateValueCustom = True
        UpdateBoolean(SSE_KEY, SSE_LogicBlockKeys.AbortOutput, False.ToString(), True)
        _ignoreUpdateValueCustom = False
    End Sub

    Private Sub TurnAbortOn()
        _ignoreUpdateValueCustom = True
        UpdateBoolean(SSE_KEY, SSE_LogicBlockKeys.AbortOutput, True.ToString(), True)
        _ignoreUpdateValueCustom = False
    End Sub

    ''' <summary>
    ''' Both branches write TriggerOutput under the same guard flag as the abort writes; only the
    ''' boolean string differs.
    ''' </summary>
    Private Sub SetTrigger(ByVal triggerOn As Boolean)
        _ignoreUpdateValueCustom = True
        If triggerOn Then
            UpdateBoolean(SSE_KEY, SSE_LogicBlockKeys.TriggerOutput, True.ToString(), True)
        Else
            UpdateBoolean(SSE_KEY, SSE_LogicBlockKeys.TriggerOutput, False.ToString(), True)
        End If
        _ignoreUpdateValueCustom = False
    End Sub

    ''' <summary>
    ''' Reads AbortOutput without the device-query flag, while IsAbortedDevQry passes True.
    ''' </summary>
    Public Function IsAborted() As Boolean
        Return ValueToBool(GetValue(SSE_KEY, SSE_LogicBlockKeys.AbortOutput))
    End Function

    Private Function IsAbortedDevQry() As Boolean
        Return ValueToBool(GetValue(SSE_KEY, SSE_LogicBlockKeys.AbortOutput, True))
    End Function

    Public Function IsTriggerOnDevQry() As Boolean
        Return ValueToBool(GetValue(SSE_KEY, SSE_LogicBlockKeys.TriggerOutput, True))
    End Function

    ''' <summary>
    ''' Acts only when a device query reports TestDone. The tracker is reset, then the trigger and
    ''' abort outputs are each read from the device and written only if the trigger is not already
    ''' off or abort is not already on.
    ''' </summary>
    Public Sub ResetToStartTest()
        If Not IsRunning(True) Then
            _tracker.Reset()
            If IsTriggerOnDevQry() Then
                SetTrigger(False)
            End If
            If Not IsAbortedDevQry() Then
                TurnAbortOn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like ResetToStartTest but leaves the tracker state alone; UpdateValue and
    ''' UpdateAssignment call it on each setting change, which returns an idle block to the
    ''' untriggered, aborted state.
    ''' </summary>
    Public Sub ResetForEditing()
        If Not IsRunning(True) Then

            If IsTriggerOnDevQry() Then
                SetTrigger(False)
            End If
            If Not IsAbortedDevQry() Then
                TurnAbortOn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True while TestDone reads False; devQry is passed through as GetValue's third argument.
    ''' </summary>
    Public ReadOnly Property IsRunning(Optional ByVal devQry As Boolean = False) As Boolean
        Get
            Return Not ValueToBool(GetValue(SSE_KEY, SSE_LogicBlockKeys.TestDone, devQry))
        End Get
    End Property

    ''' <summary>
    ''' Hands back the current test point's frequency, magnitude and phase through the ByRef
    ''' arguments as raw strings, unconverted.
    ''' </summary>
    Public Sub GetOutputVals(ByRef freq As String, ByRef amp As String, ByRef phase As String, ByVal devQry As Boolean)
        freq = GetValue(SSE_KEY, SSE_LogicBlockKeys.OutputCurrentTestFrequency, devQry)
        amp = GetValue(SSE_KEY, SSE_LogicBlockKeys.OutputCurrentTestMagnitude, devQry)
        phase = GetValue(SSE_KEY, SSE_LogicBlockKeys.OutputCurrentTestPhase, devQry)
    End Sub

    ''' <summary>
    ''' Returns 0 when the header table is missing, when the read fails, or when it returns too
    ''' little data.
    ''' </summary>
    Public Function GetCompletedStepCount() As Integer
        Dim stepCount As Integer = 0
        Using devTbl As IDeviceTable = App.Connection.GetDeviceTable("SSE_HDR")
            If devTbl IsNot Nothing Then
                Dim devData As DeviceReadData = App.Connection.ReadDevice(devTbl.StartAddress, devTbl.ByteCount)
                ' Count > 15 leaves room for the 32-bit read at offset 12, the highest offset used
                ' here.
                If devData IsNot Nothing AndAlso (devData.Status = ConnectStatus.Success) AndAlso (devData.Count > 15) Then   ' check some random value
                    Dim nextBuffAdd As UInteger = devData.ReadUInt32(12)    ' header.SS_OUT_ptr
                    Dim currBufAdd As UInteger = devData.ReadUInt32(4)      ' header begin buf
                    ' Integer division by 20 bytes per step: pointers 100 apart give 5 completed
                    ' steps, and 119 apart still give 5.
                    stepCount = CInt(nextBuffAdd - currBufAdd) \ 20 ' address difference converted to steps
                End If
            End If
        End Using

        Return stepCount
    End Function

    ''' <summary>
    ''' Computes milliseconds as WhiteNoiseOutputSampleRate × TINT length in ms × 16 ÷ executions
    ''' per cycle. For example, rate 4, a 0.5 ms TINT and 8 executions per cycle give 4 ms.
    ''' </summary>
    Public Function GetHoldTimeMsec() As TimeSpan
        Dim block As Block = App.BlockList.GetBlock(GetBlockNumber(SSE_KEY))
        ' WhiteNoiseOutputSampleRate is expressed in TINTs, but this is not the ECM2's real execution rate
        ' The real ECM2 execution rate is equal to block executions per TINT.
        Dim millisecondDuration As Double = WhiteNoiseOutputSampleRate * App.ProductInfo.TintRate.TotalMilliseconds * 16 / block.get_ExecutionStrategy(ConfigType.Target).CurrentExecutionsPerCycle

        ' One millisecond is 10000 ticks, so 4 ms becomes 40000 ticks; CLng rounds a fractional
        ' tick count to the nearest whole number, with halves going to even.
        Return TimeSpan.FromTicks(CLng(millisecondDuration * 10000))
    End Function

    ''' <summary>
    ''' A time constant of 0.1 gives 1 / 0.628 ≈ 1.59. A time constant of 0 gives positive infinity
    ''' rather than an exception, because the division is done in Double.
    ''' </summary>
    Public Function GetLowPassFilterCutoffFrequency() As Double
        ' Omega0 = 1 / ( t * 2 * Pi )
        Return 1 / (2 * PI * OutputFilterTimeConstant)
    End Function

    ''' <summary>
    ''' Returns 0 when NS_HDR is missing, unreadable or too short, or when either buffer size is not
    ''' positive.
    ''' </summary>
    Public Function GetWhiteNoiseBufferFullPercent() As Integer
        Dim usedBufSize As Integer = 0
        Using devTbl As IDeviceTable = App.Connection.GetDeviceTable("NS_HDR")
            If devTbl IsNot Nothing Then
                Dim devData As DeviceReadData = App.Connection.ReadDevice(devTbl.StartAddress, devTbl.ByteCount)
                ' Count > 13 leaves room for the 32-bit read at offset 10, the highest offset used
                ' here.
                If devData IsNot Nothing AndAlso (devData.Status = ConnectStatus.Success) AndAlso (devData.Count > 13) Then     ' check some random value
                    Dim nextChanBuffAdd As UInteger = devData.ReadUInt32(10)   ' header.ns_data_ptr
                    Dim currChanBuffAdd As UInteger = devData.ReadUInt32(2)    ' header.ns_start_ptr
                    usedBufSize = CInt(nextChanBuffAdd - currChanBuffAdd)
                    Dim allocatedBufSize As Integer = CInt(devData.ReadUInt32(6) - currChanBuffAdd)
                    ' The sample count is capped at 65536, at 16 bytes per sample. Example: 1000
                    ' samples gives 16000 bytes, so 8000 bytes used reads as 50 %.
                    ' allocatedBufSize and chanBufSize decide whether a percentage is returned;
                    ' only chanBufSize is the divisor.
                    Dim chanBufSize As Integer = Min(WhiteNoiseSampleCount, UShort.MaxValue + 1) * 16
                    If allocatedBufSize > 0 AndAlso chanBufSize > 0 Then
                        ' The percentage is truncated, and nothing clamps it, so more used bytes
                        ' than chanBufSize yield a value over 100.
                        Return (100 * usedBufSize) \ chanBufSize
                    End If
                End If
            End If
        End Using

        Return 0
    End Function

    ''' <summary>
    ''' Uses the same conversion as GetHoldTimeMsec, but with WhiteNoiseSampleRate, giving the
    ''' interval between samples.
    ''' </summary>
    Public Function GetWhiteNoiseSampleRateMsec() As TimeSpan
        Dim block As Block = App.BlockList.GetBlock(GetBlockNumber(SSE_KEY))
        ' WhiteNoiseSampleRate is expressed in TINTs, but this is not the ECM2's real execution rate
        ' The real ECM2 execution rate is equal to block executions per TINT.
        Dim millisecondDuration As Double = WhiteNoiseSampleRate * App.ProductInfo.TintRate.TotalMilliseconds * 16 / block.get_ExecutionStrategy(ConfigType.Target).CurrentExecutionsPerCycle

        Return TimeSpan.FromTicks(CLng(millisecondDuration * 10000))
    End Function

    ''' <summary>
    ''' Multiplies the per-sample interval by WhiteNoiseSampleCount; a 4 ms interval with 1000
    ''' samples gives 4000 ms.
    ''' </summary>
    Public Function GetWhiteNoiseTestDuration() As TimeSpan
        Dim block As Block = App.BlockList.GetBlock(GetBlockNumber(SSE_KEY))

        ' WhiteNoiseSampleRate is expressed in TINTs, but this is not the ECM2's real execution rate
        ' The real ECM2 execution rate is equal to block executions per TINT.
        Dim tintDuration As Double = WhiteNoiseSampleRate * App.ProductInfo.TintRate.TotalMilliseconds * 16 / block.get_ExecutionStrategy(ConfigType.Target).CurrentExecutionsPerCycle
        Dim millisecondDuration As Double = tintDuration * WhiteNoiseSampleCount

        Return TimeSpan.FromTicks(CLng(millisecondDuration * 10000))
    End Function

    ''' <summary>
    ''' Reads the same NS_HDR pointers as GetWhiteNoiseBufferFullPercent and is True only once the
    ''' data pointer has moved past the start pointer; any read failure gives False.
    ''' </summary>
    Public Function IsBodePlotEnabled() As Boolean
        Dim ret As Boolean = False
        Using devTbl As IDeviceTable = App.Connection.GetDeviceTable("NS_HDR")
            If devTbl IsNot Nothing Then
                Dim devData As DeviceReadData = App.Connection.ReadDevice(devTbl.StartAddress, devTbl.ByteCount)
                If devData IsNot Nothing AndAlso (devData.Status = ConnectStatus.Success) AndAlso (devData.Count > 13) Then     ' check some random value
                    Dim nextChanBuffAdd As UInteger = devData.ReadUInt32(10)  ' header.ns_data_ptr
                    Dim currChanBuffAdd As UInteger = devData.ReadUInt32(2)  ' header.ns_start_ptr
                    ret = nextChanBuffAdd > currChanBuffAdd
                End If
            End If
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' Reads the cached mode word and tests bit 2 with the TestBit extension.
    ''' </summary>
    Public Function IsSecondRangeEnabled() As Boolean
        Dim modeSelect As Integer = CInt(GetValue(SSE_KEY, SSE_LogicBlockKeys.TestModeSelect))
        Return modeSelect.TestBit(2) ' second range flag
    End Function

#End Region

    ''' <summary>
    ''' Always returns True without calling the base UpdateValue; exceptions from ResetForEditing
    ''' are logged, not rethrown.
    ''' </summary>
    Protected Overrides Function UpdateValue(key As String, subkey As Integer, ByRef val As String, Optional sender As Object = Nothing) As Boolean
        Try
            If _ignoreUpdateValueCustom Then
                Return True
            End If
            ResetForEditing()
        Catch ex As Exception
            log.Error(ex)
        End Try

        Return True
    End Function

    ' Added code for defect 7624
    Protected Overrides Function UpdateAssignment(port As IBlockIO, asgmt As Assignment, Optional sender As Object = Nothing) As Boolean
        ' only for the freq resp and time resp views reset all previously assigned signals when the test signal is changed
        If Not String.IsNullOrWhiteSpace(_viewName) Then
            ' Outside the three test views, or when the port sits on the same block as the
            ' test-signal selector, the method returns True without calling the base
            ' UpdateAssignment.
            Select Case _viewName
                Case GetType(FreqRespView).Name, GetType(TimeRespView).Name, GetType(WhiteNoiseResponseView).Name
                    Dim blockIO As IBlockIO = GetBlockIO(SSE_KEY, SSE_LogicBlockKeys.Setting_TestSignal_SELCTR, ConfigurationType)
                    ' A port on another block first resets the block for editing and zeroes every
                    ' signal the selector links to, and only then is the new assignment passed to
                    ' the base.
                    If port.ParentBlock.BlockNumber <> blockIO.ParentBlock.BlockNumber Then
                        ResetForEditing()
                        ResetAllFrequencyTestSigLoc() ' Bug 22862: Use slot 22 signal mux only 
                        MyBase.UpdateAssignment(port, asgmt)
                        Return True
                    End If
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' For the current configuration, zeroes each IO point linked from the test-signal selector
    ''' that lies on a different block; links with no IO point, or back into the same block, are
    ''' left alone.
    ''' </summary>
    Protected Sub ResetAllFrequencyTestSigLoc()
        Dim blockIO As IBlockIO = GetBlockIO(SSE_KEY, SSE_LogicBlockKeys.Setting_TestSignal_SELCTR, ConfigurationType)
        If blockIO IsNot Nothing AndAlso blockIO.get_Links(ConfigurationType).Count <> 0 Then
            ' The Try wraps the whole loop, so an exception on one link is logged and the
            ' remaining links are skipped.
            Try
                For Each lnk As ILink In blockIO.get_Links(ConfigurationType)
                    If lnk.EndPoint.IOPoint IsNot Nothing AndAlso lnk.EndPoint.IOPoint.ParentBlock.BlockNumber <> blockIO.ParentBlock.BlockNumber Then
                        lnk.EndPoint.IOPoint.AssignZeroValue(ConfigurationType)
                    End If
                Next
            Catch ex As Exception
                log.Error(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the tracker, so this needs the four-argument constructor.
    ''' </summary>
    Private Function IsIdle() As Boolean
        Return _tracker.IsIdle()
    End Function
End Class
