Imports System.Threading
Imports Basler.BESTCOMSPro.Utilities.Events
Imports Basler.BESTCOMSPro.Utilities.Worker

''' <summary>
''' Runs one worker, synchronously or on its own thread, and raises its progress and its end as
''' events. Events of a run on the worker's thread are posted to the synchronization context
''' the manager was made on (the UI thread), so handlers may touch controls.
''' </summary>
Public Class AsyncManager(Of TProgress, TResult)
    Implements IDisposable

    Public Event WorkerProgress As EventHandler(Of WorkerProgressEventArgs(Of TProgress))
    Public Event WorkerDone As EventHandler(Of WorkerDoneEventArgs(Of TResult))

    Private ReadOnly _identity As String
    Private _worker As IWorker
    Private ReadOnly _context As SynchronizationContext = SynchronizationContext.Current

    Public Sub New(ByVal identity As String, ByVal worker As IWorker)
        _identity = identity
        _worker = worker
        Managed.Attach(AddressOf OnProgress, AddressOf OnDone)
    End Sub

    Private ReadOnly Property Managed As IManagedWorker(Of TProgress, TResult)
        Get
            Return DirectCast(_worker, IManagedWorker(Of TProgress, TResult))
        End Get
    End Property

    Public ReadOnly Property IsWorkerBusy As Boolean
        Get
            Return _worker IsNot Nothing AndAlso Managed.IsBusy
        End Get
    End Property

    ''' <summary>Runs the worker on its own thread, or to its end before returning.</summary>
    Public Sub StartWorker(ByVal asynchronous As Boolean)
        If asynchronous Then
            _worker.StartWorkerAsynchronous()
        Else
            _worker.StartWorkerSynchronous()
        End If
    End Sub

    ''' <summary>Asks the worker to stop; it ends when it next checks.</summary>
    Public Sub StopWorker()
        _worker.StopWorker()
    End Sub

    Public Sub StopWorkerAndWait()
        _worker.StopWorker()
        Managed.Join()
    End Sub

    ''' <summary>Ends the worker's thread at once.</summary>
    Public Sub KillWorker()
        Managed.Kill()
    End Sub

    Private Sub OnProgress(ByVal progressData As TProgress)
        Raise(Sub() RaiseEvent WorkerProgress(Me, New WorkerProgressEventArgs(Of TProgress)(progressData)))
    End Sub

    Private Sub OnDone(ByVal result As TResult, ByVal failure As Exception, ByVal interrupted As Boolean)
        Raise(Sub() RaiseEvent WorkerDone(Me, New WorkerDoneEventArgs(Of TResult)(_identity, result, failure, interrupted)))
    End Sub

    Private Sub Raise(ByVal raiseIt As Action)
        If _context Is Nothing OrElse SynchronizationContext.Current Is _context Then
            raiseIt()
        Else
            _context.Post(Sub(state) raiseIt(), Nothing)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _worker Is Nothing Then Return
        If IsWorkerBusy Then KillWorker()
        _worker.Dispose()
        _worker = Nothing
    End Sub
End Class
