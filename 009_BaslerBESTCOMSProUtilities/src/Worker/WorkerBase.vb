Imports System.Threading

Namespace Worker
    ''' <summary>
    ''' What a manager needs of a worker besides IWorker: where the reports go, whether it runs,
    ''' waiting for it and stopping it hard.
    ''' </summary>
    Friend Interface IManagedWorker(Of TProgress, TResult)
        Sub Attach(ByVal progress As Action(Of TProgress), ByVal done As Action(Of TResult, Exception, Boolean))
        ReadOnly Property IsBusy As Boolean
        Sub Join()
        Sub Kill()
    End Interface

    ''' <summary>
    ''' Base of a unit of background work. DoWork runs with the argument given at construction,
    ''' either on the caller's thread or on a thread of its own; it reports progress through
    ''' WorkerProgressSignal and checks InterruptionRequested to stop early. The result, or the
    ''' exception that ended the run, goes to the manager that owns the worker.
    ''' </summary>
    Public MustInherit Class WorkerBase(Of TArg, TProgress, TResult)
        Implements IWorker, IManagedWorker(Of TProgress, TResult)

        Private ReadOnly _argument As TArg
        Private _interruptionRequested As Boolean
        Private _busy As Boolean
        Private _thread As Thread
        Private _progress As Action(Of TProgress)
        Private _done As Action(Of TResult, Exception, Boolean)

        Protected Sub New(ByVal argument As TArg)
            _argument = argument
        End Sub

        ''' <summary>The work itself; its return value is the run's result.</summary>
        Protected MustOverride Function DoWork(ByVal argument As TArg) As TResult

        Public Property WorkerName As String Implements IWorker.WorkerName

        ''' <summary>True once StopWorker (or a kill) asked the running work to end.</summary>
        Protected ReadOnly Property InterruptionRequested As Boolean
            Get
                Return Volatile.Read(_interruptionRequested)
            End Get
        End Property

        ''' <summary>Hands progress to the manager, which raises its WorkerProgress event.</summary>
        Protected Sub WorkerProgressSignal(ByVal progressData As TProgress)
            Dim progress = _progress
            If progress IsNot Nothing Then progress(progressData)
        End Sub

        Public Sub StartWorkerSynchronous() Implements IWorker.StartWorkerSynchronous
            BeginRun()
            Run()
        End Sub

        Public Sub StartWorkerAsynchronous() Implements IWorker.StartWorkerAsynchronous
            BeginRun()
            _thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = WorkerName}
            _thread.Start()
        End Sub

        ''' <summary>Clears a stop request, so the work can be run again (a retry).</summary>
        Protected Sub ClearInterruptRequest()
            Volatile.Write(_interruptionRequested, False)
        End Sub

        Public Sub StopWorker() Implements IWorker.StopWorker
            Volatile.Write(_interruptionRequested, True)
        End Sub

        Private Sub BeginRun()
            Volatile.Write(_interruptionRequested, False)
            Volatile.Write(_busy, True)
        End Sub

        Private Sub Run()
            Dim result As TResult = Nothing
            Dim failure As Exception = Nothing
            Dim killed As Boolean = False
            Try
                result = DoWork(_argument)
            Catch ex As ThreadAbortException
                killed = True
                Thread.ResetAbort()
            Catch ex As Exception
                failure = ex
            End Try
            Volatile.Write(_busy, False)
            Dim done = _done
            If done IsNot Nothing Then done(result, failure, killed OrElse InterruptionRequested)
        End Sub

        Private Sub Attach(ByVal progress As Action(Of TProgress), ByVal done As Action(Of TResult, Exception, Boolean)) Implements IManagedWorker(Of TProgress, TResult).Attach
            _progress = progress
            _done = done
        End Sub

        Private ReadOnly Property IsBusy As Boolean Implements IManagedWorker(Of TProgress, TResult).IsBusy
            Get
                Return Volatile.Read(_busy)
            End Get
        End Property

        ''' <summary>Waits for the run's thread to end: by its state, as Thread.Join under Mono can crash on a thread just starting or ending.</summary>
        Private Sub Join() Implements IManagedWorker(Of TProgress, TResult).Join
            Dim t = _thread
            If t IsNot Nothing AndAlso t IsNot Thread.CurrentThread Then SpinWait.SpinUntil(Function() Not t.IsAlive)
        End Sub

        ''' <summary>Ends a run on its own thread at once; the run reports itself interrupted.</summary>
        Private Sub Kill() Implements IManagedWorker(Of TProgress, TResult).Kill
            StopWorker()
            Dim t = _thread
            If t IsNot Nothing AndAlso t.IsAlive AndAlso t IsNot Thread.CurrentThread Then
                t.Abort()
                Join()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If disposing Then StopWorker()
        End Sub
    End Class
End Namespace
