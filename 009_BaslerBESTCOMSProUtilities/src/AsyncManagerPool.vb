Imports System.Collections.Generic
Imports Basler.BESTCOMSPro.Utilities.Events
Imports Basler.BESTCOMSPro.Utilities.Worker


Public Class AsyncManagerPool
    Implements IDisposable
    ''' <summary>
    ''' Raised from WorkerDone once no registered worker is busy, before results are cleared, so
    ''' handlers can still read GetResult and GetException.
    ''' </summary>
    Public Event AllWorkIsDone()

    ''' <summary>
    ''' Raised for each finished worker before its result is stored. Inside a handler, GetResult for
    ''' that id still returns the previous value or 0.
    ''' </summary>
    Public Event WorkIsDone As EventHandler(Of WorkerDoneEventArgs(Of Integer))

#Region "Private Member Declarations"
    ''' <summary>
    ''' Holds the last WorkerDoneEventArgs per worker identity. Each entry is overwritten on every
    ''' completion, and the whole dictionary is emptied right after AllWorkIsDone fires.
    ''' </summary>
    Dim _results As New Dictionary(Of String, WorkerDoneEventArgs(Of Integer))
    ''' <summary>
    ''' Sentinel passed to KillWork, StopWork and StopWorkAndWait to select every worker; StartWork
    ''' and GetManager do not treat it specially.
    ''' </summary>
    Const ALLIDS As String = "-1"
    ''' <summary>
    ''' Rules applied in WorkerDone that decide what to stop or start when worker IdWk1 finishes, or
    ''' when all workers have finished.
    ''' </summary>
    Private _dependencies As New List(Of AcyncMgrDependency)
    ''' <summary>
    ''' Registered workers in insertion order. Ids are not checked for uniqueness, so several
    ''' entries may share one id.
    ''' </summary>
    Private _amgrs As New List(Of AsyncMgr)
#End Region

    ''' <summary>
    ''' Clears dependencies and results, then disposes every worker, killing busy ones, and leaves
    ''' an empty pool ready for new AddWorker calls.
    ''' </summary>
    Public Sub Initialize()
        ClearDependencies()
        ClearResults()
        ClearWorkers()
    End Sub

    ''' <summary>
    ''' Starts every worker with this id asynchronously. An unknown id does nothing.
    ''' </summary>
    Public Sub StartWork(ByVal id As String)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id Then
                mgr.StartWorker(True)
            End If
        Next
    End Sub

    Public Sub KillWork()
        KillWork(ALLIDS)
    End Sub

    ''' <summary>
    ''' Only busy workers are killed, because AsyncMgr.KillWorker checks IsWorkerBusy first.
    ''' </summary>
    Public Sub KillWork(ByVal id As String)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id OrElse id = ALLIDS Then
                mgr.KillWorker()
            End If
        Next
    End Sub

    Public Sub StopWork()
        StopWork(ALLIDS)
    End Sub

    Public Sub StopWork(ByVal id As String)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id Or id = ALLIDS Then
                mgr.StopWorker()
            End If
        Next
    End Sub

    Public Sub StopWorkAndWait()
        StopWorkAndWait(ALLIDS)
    End Sub

    ''' <summary>
    ''' Waits on the matching workers one after another in list order, so the call returns only
    ''' after each stopped worker has been waited on.
    ''' </summary>
    Public Sub StopWorkAndWait(ByVal id As String)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id Or id = ALLIDS Then
                mgr.StopWorkerAndWait()
            End If
        Next
    End Sub

    Public Sub AddWorker(ByVal id As String, ByVal worker As IWorker)
        ' Each worker gets its own AsyncManager with id as its identity, and WorkerDone keys
        ' results by that identity.
        Dim newMgr As New AsyncManager(Of Integer, Integer)(id, worker)
        Dim amgr As New AsyncMgr()
        amgr.Id = id
        amgr.Mgr = newMgr
        AddHandler newMgr.WorkerDone, AddressOf WorkerDone
        AddHandler newMgr.WorkerProgress, AddressOf WorkerProgress
        ' Adding a worker does not start it; StartWork or a dependency must do that.
        _amgrs.Add(amgr)
    End Sub

    Public Sub ClearWorker(ByVal id As String)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id Then
                ' Exit Sub right after Remove is needed, because continuing a For Each over a list
                ' modified during enumeration throws InvalidOperationException. Only the first
                ' entry with the id is removed.
                _amgrs.Remove(mgr)
                RemoveHandler mgr.Mgr.WorkerDone, AddressOf WorkerDone
                RemoveHandler mgr.Mgr.WorkerProgress, AddressOf WorkerProgress
                mgr.Dispose()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handlers are detached before disposing, so completions from workers killed during disposal
    ''' are not handled by this pool.
    ''' </summary>
    Public Sub ClearWorkers()
        For Each mgr As AsyncMgr In _amgrs
            RemoveHandler mgr.Mgr.WorkerDone, AddressOf WorkerDone
            RemoveHandler mgr.Mgr.WorkerProgress, AddressOf WorkerProgress
            mgr.Dispose()
        Next
        _amgrs.Clear()
    End Sub

    Public Function IsRunning() As Boolean
        For Each amgr As AsyncMgr In _amgrs
            If amgr.Mgr.IsWorkerBusy Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' IgnoreInterruptEvent is not set here, so it stays False. The dependency then acts only when
    ''' IdWk1 finishes without being interrupted.
    ''' </summary>
    Public Sub AddDependency(ByVal idWk1 As String, ByVal idWk2 As String, ByVal dependType As DependencyType)
        Dim dependency As New AcyncMgrDependency()
        dependency.IdWk1 = idWk1
        dependency.IdWk2 = idWk2
        dependency.DependType = dependType
        _dependencies.Add(dependency)
    End Sub

    ''' <summary>
    ''' Returns the first match or Nothing. WorkerDone dereferences the result, so every IdWk2 in a
    ''' dependency must name a registered worker.
    ''' </summary>
    Public Function GetManager(ByVal id As String) As AsyncManager(Of Integer, Integer)
        For Each mgr As AsyncMgr In _amgrs
            If mgr.Id = id Then
                Return mgr.Mgr
            End If
        Next
        Return Nothing
    End Function

    Public Sub ClearDependencies()
        _dependencies.Clear()
    End Sub

    Public Sub ClearResults()
        _results.Clear()
    End Sub

    ''' <summary>
    ''' Returns the live dictionary, not a copy, and it is emptied when all work finishes.
    ''' </summary>
    Public Function GetAllResults() As Dictionary(Of String, WorkerDoneEventArgs(Of Integer))
        Return _results
    End Function

    Public Function GetResult(ByVal id As String) As Integer
        If _results.ContainsKey(id) Then
            Return _results(id).Result
        End If
        Return 0
    End Function

    Public Function GetException(ByVal id As String) As Exception
        If _results.ContainsKey(id) Then
            Return _results(id).Exception
        End If
        ' A missing id yields a new empty Exception rather than Nothing, so callers cannot test
        ' for Nothing to detect an unknown or cleared id.
        Return New Exception()
    End Function

    Public Function WasInterrupted(ByVal id As String) As Boolean
        If _results.ContainsKey(id) Then
            Return _results(id).Interrupted
        End If
        Return False
    End Function

    ''' <summary>
    ''' The order matters: notify, record, stop dependents, start dependents, then check whether
    ''' anything is still busy. Starting a dependent worker here makes it busy, which defers
    ''' AllWorkIsDone until that worker also finishes.
    ''' </summary>
    Private Sub WorkerDone(sender As Object, e As WorkerDoneEventArgs(Of Integer))
        Try
            WorkerIsDone(e)

            _results(e.Identity) = e

            'stop dependent work
            For Each dependency As AcyncMgrDependency In _dependencies
                If dependency.IdWk1 = e.Identity AndAlso dependency.DependType = DependencyType.KillWorker2WhenComplete_Async Then
                    If dependency.IgnoreInterruptEvent OrElse Not e.Interrupted Then
                        Dim mgr As AsyncManager(Of Integer, Integer) = GetManager(dependency.IdWk2)
                        ' Stop is requested only of a busy dependent; an idle one is left alone.
                        If mgr.IsWorkerBusy Then
                            mgr.StopWorker()
                        End If
                    End If
                End If
            Next

            'start dependent work
            For Each dependency As AcyncMgrDependency In _dependencies
                If dependency.IdWk1 = e.Identity AndAlso dependency.DependType = DependencyType.StartWorker2WhenComplete_Async Then
                    If dependency.IgnoreInterruptEvent OrElse Not e.Interrupted Then
                        Dim mgr As AsyncManager(Of Integer, Integer) = GetManager(dependency.IdWk2)
                        If Not mgr.IsWorkerBusy Then
                            mgr.StartWorker(True)
                        End If
                    End If
                End If
            Next

            'see if all are done
            For Each amgr As AsyncMgr In _amgrs
                ' Any busy worker ends the handler here. Only the completion that leaves every
                ' worker idle reaches the all-done steps.
                If amgr.Mgr.IsWorkerBusy Then
                    Return
                End If
            Next

            AllWorkersAreDone()
            ' Results are cleared right after AllWorkIsDone, so they are readable only inside its
            ' handlers.
            ClearResults()

            'start all post-work
            For Each dependency As AcyncMgrDependency In _dependencies
                ' Post-work ignores IdWk1 and interruption: every such dependency starts IdWk2
                ' once all workers are idle.
                If dependency.DependType = DependencyType.StartWhenAllJobsComplete_Async Then
                    Dim mgr As AsyncManager(Of Integer, Integer) = GetManager(dependency.IdWk2)
                    If Not mgr.IsWorkerBusy Then
                        mgr.StartWorker(True)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Exceptions from event handlers or from a dependency naming no registered worker are
            ' logged instead of propagating into the worker's completion.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub WorkerIsDone(e As WorkerDoneEventArgs(Of Integer))
        RaiseEvent WorkIsDone(Me, e)
    End Sub

    Private Sub AllWorkersAreDone()
        RaiseEvent AllWorkIsDone()
    End Sub

    ''' <summary>
    ''' Progress events from every worker arrive here and are discarded.
    ''' </summary>
    Private Sub WorkerProgress(sender As Object, e As Events.WorkerProgressEventArgs(Of Integer))

    End Sub

    Public Sub New()
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Guards against a second Dispose. After the first one, _amgrs is Nothing, so pool methods
        ' that iterate it fail.
        If Not Me.disposedValue Then
            If disposing Then
                ' Running workers are killed only on the explicit Dispose path, while the list is
                ' cleared either way.
                KillWork()
            End If

            If _amgrs IsNot Nothing Then
                _amgrs.Clear()
            End If
            _amgrs = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    Private Class AcyncMgrDependency
        ''' <summary>
        ''' Defaults to False; when True, the dependency also acts after an interrupted run.
        ''' </summary>
        Property IgnoreInterruptEvent As Boolean
        Property IdWk1 As String
        Property IdWk2 As String
        Property DependType As DependencyType
    End Class


    Private Class AsyncMgr
        Implements IDisposable
        ''' <summary>
        ''' Becomes Nothing after disposal, and every wrapper method checks for that before use.
        ''' </summary>
        Private _mgr As AsyncManager(Of Integer, Integer)
        Private _id As String
        Public Sub New()
        End Sub

        Public Property Mgr() As AsyncManager(Of Integer, Integer)
            Set(value As AsyncManager(Of Integer, Integer))
                _mgr = value
            End Set
            Get
                Return _mgr
            End Get
        End Property

        Public Property Id() As String
            Set(value As String)
                _id = value
            End Set
            Get
                Return _id
            End Get
        End Property

        Public Sub StartWorker(startAsynch As Boolean)
            If _mgr IsNot Nothing Then
                _mgr.StartWorker(startAsynch)
            End If
        End Sub

        Public Sub StopWorker()
            ' The busy check means an idle manager is never asked to stop.
            If _mgr IsNot Nothing AndAlso _mgr.IsWorkerBusy Then
                _mgr.StopWorker()
            End If
        End Sub

        Public Sub StopWorkerAndWait()
            If _mgr IsNot Nothing AndAlso _mgr.IsWorkerBusy Then
                _mgr.StopWorkerAndWait()
            End If
        End Sub

        Public Sub KillWorker()
            If _mgr IsNot Nothing AndAlso _mgr.IsWorkerBusy Then
                _mgr.KillWorker()
            End If
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' To detect redundant calls

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' A busy worker is killed before the reference is dropped. Afterwards every
                    ' wrapper method does nothing, because _mgr is Nothing.
                    If _mgr IsNot Nothing AndAlso _mgr.IsWorkerBusy Then
                        _mgr.KillWorker()
                    End If
                    _mgr = Nothing
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
End Class
