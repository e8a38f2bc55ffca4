Namespace Events
    ''' <summary>
    ''' Carries the progress a worker signalled.
    ''' </summary>
    Public Class WorkerProgressEventArgs(Of T)
        Inherits EventArgs

        Public Sub New(ByVal progressData As T)
            Me.ProgressData = progressData
        End Sub

        Public ReadOnly Property ProgressData As T
    End Class
End Namespace
