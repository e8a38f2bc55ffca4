Imports System.Collections.Generic

''' <summary>
''' Defines a common base implementation for clients of the IJob interface.
''' </summary>
Public MustInherit Class BaseJob
    Implements IJob, IDisposable


#Region "Types"

    ''' <summary>
    ''' Pairs an observer with the context object passed to Attach.
    ''' </summary>
    Protected Class ObserverContext
        Private _observer As IObserver
        Private _context As Object

        Public ReadOnly Property Observer As IObserver
            Get
                Return _observer
            End Get
        End Property

        Public ReadOnly Property Context As Object
            Get
                Return _context
            End Get
        End Property

        Public Sub New(observer As IObserver, context As Object)
            _observer = observer
            _context = context
        End Sub
    End Class

#End Region

#Region "Data"

    ''' <summary>
    ''' Synchronizes access to various members.  This object should not be used
    ''' if a member is being sycnchornized by its own dedicated object.
    ''' </summary>
    Private _syncRoot As New Object

    ''' <summary>
    ''' Synchronizes access to specifically to _state.
    ''' </summary>
    Private _syncState As New Object

    ''' <summary>
    ''' Indicates whether the job is enabled
    ''' </summary>
    Private _enabled As Boolean = False

    ''' <summary>
    ''' Indicates the job execution interval
    ''' </summary>
    Private _interval As TimeSpan = TimeSpan.FromSeconds(0)

    ''' <summary>
    ''' Stores the current job state
    ''' </summary>
    Private _state As JobState = JobState.InActive

    ''' <summary>
    ''' Stores the Identity for this job
    ''' </summary>
    Private _jobID As String = System.Guid.NewGuid.ToString

    ''' <summary>
    ''' Stores the last time this job was executed
    ''' </summary>
    Private _lastExecution As DateTimeOffset = DateTimeOffset.Now

    ''' <summary>
    ''' Defines the TaskComplete event
    ''' </summary>
    Public Event TaskComplete(jobID As String) Implements IJob.TaskComplete

    ''' <summary>
    ''' Stores a lists of observers
    ''' </summary>
    Private _observerList As New List(Of ObserverContext)

#End Region

#Region "Constructor - Destructor"

    Protected Sub New()

    End Sub

#End Region

#Region "Public Methods"

    Public MustOverride Sub Halt() Implements IJob.Halt

    ''' <summary>
    ''' A job can only pause when it is Active. In any other state it returns False and leaves the
    ''' state unchanged.
    ''' </summary>
    Public Overridable Function Pause() As Boolean Implements IJob.Pause

        ' _syncRoot makes the check and the change one step against concurrent Pause and Restart
        ' calls. The State lock alone only protects single reads and writes.
        SyncLock _syncRoot
            If (State <> JobState.Active) Then
                Return False
            Else
                State = JobState.Paused
            End If
        End SyncLock
        Return True
    End Function

    Public MustOverride Sub Run() Implements IJob.Run

    ''' <summary>
    ''' By default a single run is just a call to Run.
    ''' </summary>
    Public Overridable Sub RunOnce() Implements IJob.RunOnce
        Run()
    End Sub

    ''' <summary>
    ''' A job can only restart when it is Paused. Any other state returns False and leaves the state
    ''' unchanged.
    ''' </summary>
    Public Overridable Function Restart() As Boolean Implements IJob.Restart

        SyncLock _syncRoot
            If (State <> JobState.Paused) Then
                Return False
            Else
                State = JobState.Active
                Return True
            End If
        End SyncLock
    End Function

    Protected Sub UpdateExecutionTime()
        ' Until this is called, LastExecution holds the time the job object was created.
        _lastExecution = DateTimeOffset.Now
    End Sub

#End Region

#Region "Public Properties"

    Public Property Enabled() As Boolean Implements IJob.Enabled
        Get
            Return _enabled
        End Get
        Set(ByVal Value As Boolean)
            _enabled = Value
        End Set
    End Property

    Public Property Interval() As TimeSpan Implements IJob.Interval
        Get
            Return _interval
        End Get
        Set(ByVal Value As TimeSpan)
            _interval = Value
        End Set
    End Property

    Public Property State() As JobState Implements IJob.State
        Get
            SyncLock _syncState
                Return _state
            End SyncLock
        End Get
        Set(ByVal Value As JobState)
            SyncLock _syncState
                _state = Value
            End SyncLock

        End Set
    End Property

    Public ReadOnly Property JobID() As String Implements IJob.JobID
        Get
            Return _jobID
        End Get
    End Property


    Public ReadOnly Property LastExecution() As DateTimeOffset Implements IJob.LastExecution
        Get
            Return _lastExecution
        End Get
    End Property

#End Region

#Region "Event Related Method"

    Public Sub OnTaskComplete(jobID As String) Implements IJob.OnTaskComplete
        RaiseEvent TaskComplete(jobID)
    End Sub

#End Region

#Region "Public Methods - ISubject"

    ''' <summary>
    ''' Returns a copy made under the lock, so callers can iterate it while other threads attach or
    ''' detach observers.
    ''' </summary>
    Protected ReadOnly Property ObserverList As List(Of ObserverContext)
        Get
            SyncLock _syncRoot
                Dim result As New List(Of ObserverContext)
                result.AddRange(_observerList)
                Return result
            End SyncLock
        End Get
    End Property

    Public Overridable Sub Attach(observer As IObserver, context As Object) Implements ISubject.Attach

        SyncLock _syncRoot
            Dim isAttached As Boolean = False
            ' Duplicates are matched by Observer.ID, not by reference. A second Attach with an ID
            ' already in the list is ignored and its context is discarded.
            For Each observerItem As ObserverContext In _observerList
                If observerItem.Observer.ID = observer.ID Then
                    isAttached = True
                End If
            Next
            If isAttached = False Then
                Dim observerContext As New ObserverContext(observer, context)
                _observerList.Add(observerContext)
            End If
        End SyncLock

    End Sub

    Public Overridable Sub Detach(observer As IObserver, context As Object) Implements ISubject.Detach

        SyncLock _syncRoot
            ' Only the ID is compared. Returning right after Remove removes only the first match
            ' and stops enumerating the list that was just changed.
            For Each observerContext As ObserverContext In _observerList
                If observerContext.Observer.ID = observer.ID Then
                    _observerList.Remove(observerContext)
                    Return
                End If
            Next
        End SyncLock

    End Sub

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Halt and clearing observers run only on the first Dispose call with disposing True.
        If Not Me.disposedValue Then
            If disposing Then
                Halt()
                SyncLock _syncRoot
                    _observerList.Clear()
                End SyncLock
            End If
        End If
        ' Set on every path, so any later call does nothing.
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
