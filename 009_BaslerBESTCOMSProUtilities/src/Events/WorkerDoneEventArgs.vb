Namespace Events
    ''' <summary>
    ''' Reports the end of a worker run: its result, the exception that ended it (if any) and
    ''' whether it was stopped before it finished.
    ''' </summary>
    Public Class WorkerDoneEventArgs(Of T)
        Inherits EventArgs

        Public Sub New(ByVal identity As String, ByVal result As T, ByVal exception As Exception, ByVal interrupted As Boolean)
            Me.Identity = identity
            Me.Result = result
            Me.Exception = exception
            Me.Interrupted = interrupted
        End Sub

        ''' <summary>The name the worker's manager was given.</summary>
        Public ReadOnly Property Identity As String
        Public ReadOnly Property Result As T
        Public ReadOnly Property Exception As Exception
        Public ReadOnly Property Interrupted As Boolean
    End Class
End Namespace
