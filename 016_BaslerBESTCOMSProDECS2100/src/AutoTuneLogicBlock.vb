' Reads and writes the AutoTune settings of a connected device through the inherited UpdateInt,
' UpdateDecimal, GetValue and GetValueBool helpers, all under one fixed key. The Start methods
' first check the Active flag and only then write a Mode code: 0 inactive, 1 gain, 2 step-gain, 3
' step. StopTest and SetModeToGain also write PP as "1", and GetVTSSTarget reads PP back. The
' remaining getters turn stored text into numbers for timing, sample-rate and point-count
' estimates.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary


Friend Class AutoTuneLogicBlock
    Inherits BaseLogicBlock

    ''' <summary>
    ''' Passed to the base constructor and used as the section for every read and write below.
    ''' </summary>
    Private Const AUTOTUNE_KEY As String = "AutoTune"

    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
        MyBase.New(app, configuration, AUTOTUNE_KEY, "")
    End Sub

    ''' <summary>
    ''' Sets the AutoTune to Step&amp;Gain if the AutoTune isn't already active.
    ''' </summary>
    ''' <returns>True if the AutoTune is now on.</returns>
    Public Function StartStepResponse() As Boolean
        ' A running test is left untouched; nothing is written and the caller gets False.
        If IsActive() Then Return False

        SetModeToStep()

        Return True
    End Function

    ''' <summary>
    ''' Sets the AutoTune to StepGain only if the AutoTune isn't already active.
    ''' </summary>
    ''' <returns>True if the AutoTune is now on.</returns>
    Public Function StartStepResponseStepOnly() As Boolean
        If IsActive() Then Return False

        SetModeToStepGain()

        Return True
    End Function

    ''' <summary>
    ''' Sets the AutoTune to LoopGain if the AutoTune isn't already active.
    ''' </summary>
    ''' <returns>True if the AutoTune is now on.</returns>
    Public Function StartLoopGain() As Boolean
        ' Any exception from the read or the writes resets Mode to 0, so a half-written start does
        ' not stay set, and the method returns False.
        Try
            If IsActive() Then Return False

            SetModeToGain()

            Return True
        Catch ex As Exception
            SetModeToInactive()
        End Try
        Return False
    End Function

    Public Sub StopTest()
        SetModeToInactive()
        ' PP is reset to "1" after Mode is cleared.
        UpdateDecimal(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.PP, "1")
    End Sub

    Public Sub SetK1(ByVal val As String)
        UpdateDecimal(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.K1, val)
    End Sub

    Public Sub SetStepDuration(ByVal val As String)
        ' CInt rounds numeric text to the nearest even integer, so "2.5" is stored as "2"; text
        ' that is not numeric throws.
        UpdateInt(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.StepDuration, CInt(val).ToString)
    End Sub

    Public Sub SetModeToInactive()
        UpdateInt(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Mode, "0")
    End Sub

    Public Function IsEnabled() As Boolean
        Return GetValueBool(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Enabled) = Boolean.TrueString
    End Function

    Public Function IsActive() As Boolean
        Return GetValueBool(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Active) = Boolean.TrueString
    End Function

    Public Sub SetModeToGain()
        ' PP is written before Mode is switched to 1.
        UpdateDecimal(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.PP, "1")
        UpdateInt(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Mode, "1")
    End Sub

    Public Sub SetModeToStepGain()
        UpdateInt(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Mode, "2")
    End Sub

    Public Sub SetModeToStep()
        UpdateInt(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Mode, "3")
    End Sub

    Public Function IsSteadyState() As Boolean
        Dim hexValue As Integer = 0
        Dim val As String = GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Status)

        ' Status may come back as hex or plain text; a parsed hex value must equal 1, otherwise
        ' the raw text must be exactly "1".
        If DXBlock.IsHex(val, hexValue) Then
            Return hexValue = 1
        Else
            Return val = "1"
        End If
    End Function

    Public Function GetSoftStartDuration() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.SoftStartTime))
    End Function

    Public Function GetSteadyStateTimeDelay() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.SteadyStateTimeDelay))
    End Function

    Public Function GetStepMagnitude() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.StepMagnitude))
    End Function

    Public Function GetStepDuration() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.StepDuration))
    End Function

    Public Function GetStepPointCount(Optional ByVal addsec As Single = 0) As Single
        ' Equals (step duration + addsec) * PtsPerSec; for example, a duration of 2 with PtsPerSec
        ' near 97.66 gives about 195.3 points.
        Return GetStepDuration() * PtsPerSec() + addsec * PtsPerSec()
    End Function

    Public Function PtsPerSec() As Single
        ' Rate "10" gives 1 / (10.24 / 1000), about 97.66; Rate "0" divides by zero in Single
        ' arithmetic and yields Infinity rather than throwing.
        Return 1 / ((CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Rate)) * 1.024F) / 1000)
    End Function

    Public Function GetEstDurationOfGainAndStep() As Integer
        Try
            ' Each term is rounded before summing, so 2.4, 3.6 and 5 give 2 + 4 + 5 = 11; any
            ' conversion failure is logged and 100 is returned.
            Return CInt(GetSoftStartDuration()) + CInt(GetSteadyStateTimeDelay()) + CInt(GetStepDuration())
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 100
    End Function

    Public Function GetEstDurationOfGain() As Integer
        Try
            ' A soft start of 2 and a delay of 3 give (2 + 3) * 2 = 10; failures fall back to 100.
            Return (CInt(GetSoftStartDuration()) + CInt(GetSteadyStateTimeDelay())) * 2
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 100
    End Function

    Public Function GetSampleRate() As Single
        ' The same scaled Rate that PtsPerSec divides into 1000.
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Rate)) * 1.024F
    End Function

    Public Function GetThreshold() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.Threshold))
    End Function

    Public Function GetVTSSTarget() As Single
        Return CSng(GetValue(AUTOTUNE_KEY, AUTOTUNE_LogicBlockKeys.PP))
    End Function
End Class
