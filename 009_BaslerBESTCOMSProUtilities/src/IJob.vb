''' <summary>
''' Defines the basic Job structure for running units of work.
''' </summary>
''' <remarks></remarks>
Public Interface IJob
    Inherits ISubject

    Property Enabled() As Boolean

    ''' <summary>
    ''' The scheduler runs a job once LastExecution plus Interval is earlier than now.
    ''' </summary>
    Property Interval() As TimeSpan

    Property State() As JobState

    ReadOnly Property JobID() As String

    ReadOnly Property LastExecution() As DateTimeOffset

    Sub Run()

    Sub RunOnce()

    Sub Halt()

    Function Pause() As Boolean

    Function Restart() As Boolean

    Event TaskComplete(ByVal jobID As String)
    Sub OnTaskComplete(ByVal jobID As String)

End Interface
