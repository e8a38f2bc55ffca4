Imports Basler.TracerX
Imports System.Collections.Generic
Imports System.Threading

''' <summary>
''' One background thread polls two job lists every 500 ms; all list access goes through
''' _syncRoot.
''' </summary>
Public Class Scheduler
    Implements IDisposable

    ''' <summary>
    ''' Each call to Initialize replaces this instance and starts another thread.
    ''' </summary>
    Private Shared _scheduler As Scheduler
    Private _syncRoot As New Object
    Private _thread As Thread
    ''' <summary>
    ''' Nothing in this class sets this back to True, so a halted instance never runs jobs
    ''' again.
    ''' </summary>
    Private _enabled As Boolean = True
    Private _paused As Boolean = False
    Private _jobs As New List(Of IJob)
    Private _highPriorityJobs As New List(Of IJob)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Utilities.Scheduler")


#Region "Constructor / Initialization "

    'http://msdn.microsoft.com/en-us/library/ms954630.aspx
    ''' <summary>
    ''' Create a singleton instance
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Initialize the singleton and start the queue.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function Initialize() As Scheduler

        ' The instance must exist before InitializeScheduler starts the thread that reads its
        ' fields.
        _scheduler = New Scheduler()
        _scheduler.InitializeScheduler()
        Return _scheduler

    End Function

    ''' <summary>
    ''' 
    ''' instantiates the queue.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeScheduler()

        Using log.VerboseCall

            _thread = New Thread(AddressOf ProcessJobsThreaded)
            ' The caller's cultures are copied so that formatting and resource lookups inside
            ' jobs match the UI thread.
            _thread.CurrentCulture = Thread.CurrentThread.CurrentCulture
            _thread.CurrentUICulture = Thread.CurrentThread.CurrentUICulture
            ' A background thread does not keep the process alive at exit.
            _thread.IsBackground = True
            _thread.Name = "JobScheduler"
            _thread.Start()

        End Using

    End Sub

#End Region 'Constructor / Initialization 

#Region "Job Queue Properties "

    Private ReadOnly Property Jobs() As IList(Of IJob)
        Get
            SyncLock _syncRoot
                ' Construct a temporary copy of Jobs to prevent client code
                ' that iterates such from blocking the scheduler processing task 
                ' for an extended period of time.
                Dim tempJobs As New List(Of IJob)
                ' Jobs added or removed after this copy are only seen on the next pass.
                tempJobs.AddRange(_jobs)
                Return tempJobs
            End SyncLock
        End Get
    End Property

    Private ReadOnly Property HighPriorityJobs() As IList(Of IJob)
        Get
            SyncLock _syncRoot
                ' Construct a temporary copy of Jobs to prevent client code
                ' that iterates such from blocking the scheduler processing task 
                ' for an extended period of time.
                Dim tempJobs As New List(Of IJob)
                tempJobs.AddRange(_highPriorityJobs)
                Return tempJobs
            End SyncLock
        End Get
    End Property

    Private Property Enabled() As Boolean
        Get
            SyncLock _syncRoot
                Return _enabled
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _syncRoot
                _enabled = value
            End SyncLock
        End Set
    End Property

    Private Property Paused() As Boolean
        Get
            SyncLock _syncRoot
                Return _paused
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _syncRoot
                _paused = value
            End SyncLock
        End Set
    End Property

#End Region 'Job Queue Properties 

#Region "Public Methods "

    ''' <summary>
    ''' Halts the scheduler.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub HaltScheduler()

        Using log.VerboseCall

            ' After disposal this is a no-op.
            If disposedValue Then Exit Sub

            ' The loop exits at its next While check, after the current pass and up to 500 ms
            ' of sleep.
            Enabled = False

        End Using

    End Sub

    ''' <summary>
    ''' Pauses all jobs.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function PauseScheduler() As Boolean

        If disposedValue Then Return False

        ' The thread keeps looping while paused; it only skips job passes.
        Paused = True

        Return True

    End Function

    ''' <summary>
    ''' Resumes is scheduler is paused.
    ''' </summary>
    ''' <returns>Boolean.</returns>
    ''' <remarks></remarks>
    Public Function ResumeScheduler() As Boolean

        ' Only normal jobs count here, so a scheduler holding only high-priority jobs stays
        ' paused.
        If Jobs.Count > 0 Then
            Paused = False
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Cancel (remove) a specific job from the scheduler
    ''' </summary>
    ''' <param name="jobID">jobID.</param>
    ''' <returns>Boolean.</returns>
    ''' <remarks></remarks>
    Public Function CancelJob(ByVal jobID As String) As Boolean

        SyncLock _syncRoot
            For Each j As IJob In _jobs
                If j.JobID = jobID Then
                    j.State = JobState.Canceled
                    _jobs.Remove(j)
                    ' Returning right after Remove stops the For Each from moving over the
                    ' changed list, which would throw; only _jobs is searched.
                    Return True
                End If
            Next
        End SyncLock

        Return False

    End Function

    ''' <summary>
    ''' Cancel (remove) all jobs from the scheduler.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CancelAllJobs()

        Using log.VerboseCall
            If disposedValue Then Exit Sub
            ' The scheduler stays paused afterwards, and ResumeScheduler needs at least one
            ' newly submitted normal job.
            PauseScheduler()

            SyncLock _syncRoot
                For Each job As IJob In _jobs
                    ' Halt runs while _syncRoot is held, so other scheduler calls wait until
                    ' every job returns.
                    job.Halt()
                Next
                ' High-priority jobs are not halted or removed here.
                _jobs.Clear()
            End SyncLock

        End Using

    End Sub

    ''' <summary>
    ''' Sets a job to the paused state.
    ''' This effectively pauses a job
    ''' </summary>
    ''' <param name="jobID">jobID.</param>
    ''' <returns>Boolean.</returns>
    ''' <remarks></remarks>
    Public Function PauseJob(ByVal jobID As String) As Boolean

        SyncLock _syncRoot
            For Each job As IJob In _jobs
                If job.JobID = jobID Then
                    ' A Paused job is skipped by the thread until ResumeJob sets it Active.
                    job.State = JobState.Paused
                    Return True
                End If
            Next
        End SyncLock

        Return False

    End Function

    ''' <summary>
    ''' Sets all jobs to a the paused state.  
    ''' Effectively pauses all jobs in the scheduler
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PauseAllJobs()

        SyncLock _syncRoot
            For Each job As IJob In _jobs
                ' Every job becomes Paused whatever its state, so a later ResumeJob can make
                ' even a Finished job Active.
                job.State = JobState.Paused
            Next
        End SyncLock

    End Sub

    ''' <summary>
    ''' Sets a paused job back to the active state.
    ''' </summary>
    ''' <param name="jobid">jobid.</param>
    ''' <returns>Boolean.</returns>
    ''' <remarks></remarks>
    Public Function ResumeJob(ByVal jobid As String) As Boolean
        SyncLock _syncRoot
            For Each job As IJob In _jobs
                ' Returns False for an unknown ID or for a job that is not Paused.
                If job.JobID = jobid AndAlso job.State = JobState.Paused Then
                    job.State = JobState.Active
                    Return True
                End If
            Next job
            Return False
        End SyncLock

    End Function

    ''' <summary>
    ''' Adds a job to the queue.
    ''' </summary>
    ''' <param name="job">job.</param>
    ''' <remarks></remarks>
    Public Sub SubmitJob(ByVal job As IJob)
        SubmitJob(job, JobPriorityLevels.Normal)
    End Sub

    ''' <summary>
    ''' Overload added to assign specific priority to a job when submitted.
    ''' </summary>
    ''' <param name="job"></param>
    ''' <param name="priority"></param>
    ''' <remarks></remarks>
    Public Sub SubmitJob(ByVal job As IJob, ByVal priority As JobPriorityLevels)
        ' A null job is rejected here because the thread reads its members unchecked.
        If job Is Nothing Then Throw New ArgumentNullException("job")

        SyncLock _syncRoot
            ' Only High and Normal are handled; any other value is ignored without error.
            Select Case priority
                Case JobPriorityLevels.High
                    _highPriorityJobs.Add(job)
                Case JobPriorityLevels.Normal
                    ' Duplicates are not checked, so a job submitted twice is tested twice per
                    ' pass.
                    _jobs.Add(job)
            End Select
        End SyncLock

    End Sub

    Public Enum JobPriorityLevels
        Normal = 0
        High
        AboveNormal = High
    End Enum


#End Region 'Public Methods 

#Region "Private Methods "

    ''' <summary>
    ''' Processes the internal job list continuously until ended.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessJobsThreaded()

        Using log.VerboseCall

            While Enabled

                If Not Paused Then
                    Try
                        ' Iterating the copy lets the pass run without the lock, so
                        ' submissions during a pass do not throw.
                        CheckRunHighPriorityJobs()
                        For Each job As IJob In Jobs

                            ' High-priority jobs are checked once at the start of each pass and
                            ' again before every normal job.
                            CheckRunHighPriorityJobs()

                            ' With LastExecution at 10:00:00 and a 5 s Interval, the job runs
                            ' on the first pass after 10:00:05, up to about 0.5 s later.
                            If job.Enabled _
                                AndAlso job.State = JobState.Active _
                                AndAlso (job.LastExecution + job.Interval < DateTimeOffset.Now) Then

                                ' Run is called on the scheduler thread, so a Run that takes
                                ' long delays every other job.
                                job.Run()
                            End If

                        Next
                    Catch ex As Exception
                        log.Error(ex)
                    Finally
                    End Try
                End If

                ' This sleep sets the polling granularity and the delay before a halt or pause
                ' is noticed.
                Thread.Sleep(500)
            End While

        End Using

    End Sub

    Private Sub CheckRunHighPriorityJobs()
        ' Rechecked so that a halt or pause during a normal pass stops further high-priority
        ' runs.
        If Enabled And Not Paused Then
            Try
                For Each job As IJob In HighPriorityJobs

                    If job.Enabled _
                        AndAlso job.State = JobState.Active _
                        AndAlso (job.LastExecution + job.Interval < DateTimeOffset.Now) Then

                        job.Run()
                    End If

                Next
            Finally
            End Try
        End If
    End Sub


#End Region 'Private Methods 

#Region "IDisposable Support "

    ''' <summary>
    ''' Only HaltScheduler, PauseScheduler, CancelAllJobs and Dispose check this flag.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                'cancel the base thread
                PauseScheduler()
                Enabled = False

                'join thread
                If _thread IsNot Nothing Then
                    ' Join waits at most two seconds, and disposal goes on whether or not the
                    ' thread has ended.
                    _thread.Join(TimeSpan.FromSeconds(2))
                    _thread = Nothing
                End If

                'empty the job queue
                _jobs.Clear()
                _highPriorityJobs.Clear()

            End If
        End If
        ' Set on every call, including when disposing is False.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region 'IDisposable Support 
End Class
