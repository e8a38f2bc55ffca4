''' <summary>
''' Numeric keys into the SSE logic block. The values are fixed integers with gaps (1 to 3, 8, 20 to
''' 22 and 28 to 30 are absent), so each keeps its stated value rather than following declaration
''' order. The second group only adds alias names equal to first-group values, so two names share
''' one key, and ToString on such a value may return either name.
''' </summary>
Friend Enum SSE_LogicBlockKeys
    Trigger = 4
    Abort = 5
    Config = 6
    Tpre = 7
    F1_LF = 9
    F1_HF = 10
    F1_LM = 11
    F1_HM = 12
    NUM1 = 13
    F2_LF = 14
    F2_HF = 15
    F2_LM = 16
    F2_HM = 17
    NUM2 = 18
    RPT_COUNT = 19
    DONE = 23
    EXC_SIG = 24
    FREQUENCY = 25
    AMPLITUDE1 = 26
    PHASE1 = 27
    SIGMA = 31
    IN_SAMP = 32
    OUT_SAMP = 33
    NUM_SAMP = 34
    OFLT_EN = 35
    OFLT_T = 36
    ' The same keys under the names the SSE screens use.
    TriggerOutput = Trigger
    AbortOutput = Abort
    TestModeSelect = Config
    Frequency1Low = F1_LF
    Frequency1High = F1_HF
    Magnitude = F1_LM
    Magnitude2 = F1_HM
    Frequency1StepCount = NUM1
    Frequency2Low = F2_LF
    Frequency2High = F2_HF
    TimeRespSineMultStepAmp1 = F2_LM
    TimeRespSineSweptMagnitude = F2_HM
    Frequency2StepCount = NUM2
    TimeRespStepCount = RPT_COUNT
    StepDuration = Tpre
    TestDone = DONE
    Setting_TestSignal_SELCTR = EXC_SIG
    OutputCurrentTestFrequency = FREQUENCY
    OutputCurrentTestMagnitude = AMPLITUDE1
    OutputCurrentTestPhase = PHASE1
    WhiteNoiseSigma = SIGMA
    WhiteNoiseSampleRate = IN_SAMP
    WhiteNoiseOutputSampleRate = OUT_SAMP
    WhiteNoiseSampleCount = NUM_SAMP
    OutputFilterEnabled = OFLT_EN
    OutputFilterTimeConstant = OFLT_T
End Enum
