' Contract for an application whose tests are classed by TestType and tracked by TestState:
' callers poll GetState for the current state, ask IsActive about a given TestType, and reach the
' SSE_TestController through its read-only property.
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.Algo
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Interface IFrequencyResponseApp

    Enum TestType
        None
        FrequencyResponse
        TimeResponse
        WhiteNoiseResponse
    End Enum

    Enum TestState
        Idle
        Running
        WaitForStart
        TestInProgress
        Completed
        Aborted
    End Enum


    Function GetState() As TestState
    Function IsActive(ByVal type As TestType) As Boolean

    ReadOnly Property SSE_TestController() As SSE_TestController

End Interface
