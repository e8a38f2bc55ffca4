' Shows the attention list for each block and runs background jobs that upload event data from the
' device for a block, then either save it to a file or open it in a view. The base class's
' ScreenUpdated event and security-level changes both trigger a reload of the list. Each job is a
' SaveEventWorker kept in a dictionary keyed by block name and counted in _saveJobsInProcess. A
' one-second UI timer polls the workers for time-remaining estimates. Each worker waits off the UI
' thread for the data, then raises WorkerComplete on the UI context; the controller then destroys
' the job or opens the view, removes it, and decrements the count.
Imports System.Threading
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Public Class AttentionsViewController
    Inherits BaseDataController

#Region " Fields "

    Private _app As MainLibrary.IApplication
    Private _view As AttentionsView
    ''' <summary>
    ''' True when the security level is below 2. It blocks ClearAttention and is passed to the view
    ''' on every reload.
    ''' </summary>
    Private _isReadOnly As Boolean = False
    Private _attentions As Basler.BESTCOMSPro.ccTool.App.Attentions
    ''' <summary>
    ''' Holds at most one job per block name. Destroy sets it to Nothing, and
    ''' SaveEventWorkerComplete checks for that.
    ''' </summary>
    Private _dictSaveJobs As Dictionary(Of String, SaveEventWorker) = New Dictionary(Of String, SaveEventWorker)
    ''' <summary>
    ''' Counts jobs started but not yet completed, changed only through Interlocked.
    ''' WaitForJobsToFinish and the timer poll it.
    ''' </summary>
    Private _saveJobsInProcess As Integer
    'Added to control multiple simultaneous refresh calls
    Private _refreshFlag As Integer

    ''' <summary>
    ''' Declared WithEvents so _timer_Tick can use Handles. StartTimer creates it the first time it
    ''' is needed, and only Destroy stops it.
    ''' </summary>
    Private WithEvents _timer As System.Windows.Forms.Timer

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Class constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

#End Region

#Region " Properties "

    Friend ReadOnly Property TestMode As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Methods "

    Public Sub StartTest(blockList As IEnumerable(Of String))

    End Sub

    Public ReadOnly Property Attentions As BESTCOMSPro.ccTool.App.Attentions
        Get
            Return _attentions
        End Get
    End Property

#Region " Initialize/Destroy "

    ''' <summary>
    ''' The view and the attentions come from the base class and the app before base initialization
    ''' runs. Auto-refresh is switched on only after it.
    ''' </summary>
    Protected Overrides Sub InitializeController(app As MainLibrary.IApplication,
       viewname As String,
       viewnamesuffix As String,
       viewText As String)
        _app = app
        _view = CType(MyBase.View, AttentionsView)
        _attentions = app.Attentions

        ' Levels 0 and 1 are read-only; level 2 and above may clear attentions.
        _isReadOnly = _app.SecurityLevel < 2

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

        ' 1 * 1000 gives a 1000 ms refresh interval.
        AutoRefreshTimeIntervalMS = 1 * 1000
        StartAutoRefresh()

    End Sub

    ''' <summary>
    ''' The timer is stopped before the jobs are cancelled. With the dictionary cleared, any
    ''' completion that arrives later only destroys its job.
    ''' </summary>
    Public Overrides Sub Destroy()
        StopAutoRefresh()

        If _timer IsNot Nothing Then
            _timer.Stop()
            _timer.Dispose()
            _timer = Nothing
        End If

        ' Both the LoadAttentions continuation and SaveEventWorkerComplete check these for
        ' Nothing, because they can run after Destroy.
        _attentions = Nothing
        _view = Nothing
        If _dictSaveJobs IsNot Nothing Then
            For Each worker As SaveEventWorker In _dictSaveJobs.Values
                ' Cancelling wakes the worker's waiting task so it can call CancelDataRetrieval.
                ' Its WorkerComplete is still raised later.
                worker.CancelSave(worker.BlockName)
            Next
            _dictSaveJobs.Clear()
            _dictSaveJobs = Nothing
        End If

        MyBase.Destroy()

    End Sub

#End Region

    ''' <summary>
    ''' Clean out the attention buffer.
    ''' </summary>
    ''' <param name="attnBlockName">The name of the block for the desired gauge.</param>
    Friend Sub ClearAttention(attnBlockName As String)
        ' A read-only user gets neither a clear nor a reload.
        If _isReadOnly Then Return

        _attentions.ClearAttention(attnBlockName)
        ' If a refresh is already in flight, this reload is dropped by the _refreshFlag check in
        ' LoadAttentions.
        LoadAttentions()
    End Sub

    Friend Function AreSaveJobsRunning() As Boolean
        Return _saveJobsInProcess > 0
    End Function

    ''' <summary>
    ''' ViewEvent mode skips the file prompt. On completion, the document is opened through
    ''' OpenAttentionView instead of being saved.
    ''' </summary>
    Friend Sub ViewAttention(blockName As String)
        SaveAttention(blockName, SaveEventWorker.EventMode.ViewEvent)
    End Sub

    ''' <summary>
    ''' Shows a modal wait dialog whose delegate polls the job count every 100 ms and closes the
    ''' dialog once the count reaches zero.
    ''' </summary>
    Friend Sub WaitForJobsToFinish()

        Using log.VerboseCall()

            Using wvw As WaitView = New WaitView()
                Dim message As String = ml_string(1284, "Cancelling all 'Save Event' tasks...")
                wvw.Initialize(message, message, "*EMPTY*", False, 100, 1, True,
                   Sub(ByVal closeFormDelegate As BESTCOMSPro.Utilities.WaitView.CloseFormDelegate,
                          ByVal waitview As BESTCOMSPro.Utilities.IStatusView,
                          ByVal args As Object)
                       Using log.VerboseCall()
                           While (_saveJobsInProcess > 0)
                               Threading.Thread.Sleep(100)
                           End While

                           closeFormDelegate.Invoke()
                       End Using
                   End Sub, Nothing)
                TryCast(wvw, Control).UseWaitCursor = True
                wvw.ShowDialog(View)

            End Using
        End Using
    End Sub

    ''' <summary>
    ''' SaveEvent mode prompts for a file name before the job starts.
    ''' </summary>
    Friend Sub SaveAttention(blockName As String)
        SaveAttention(blockName, SaveEventWorker.EventMode.SaveEvent)
    End Sub

    ''' <summary>
    ''' The view shows Canceling even when no job exists for the block; then there is nothing to
    ''' cancel.
    ''' </summary>
    Friend Sub CancelSave(blockName As String)
        Using log.VerboseCall()
            log.VerboseFormat("Cancel Save Attention for {0}", blockName)
            _view.UpdateBlockSaveState(blockName, AttentionsView.SaveStates.Canceling)
            Dim worker As SaveEventWorker = Nothing
            If _dictSaveJobs.TryGetValue(blockName, worker) Then
                worker.CancelSave(blockName)
            End If
        End Using
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Reloads the list without running two refreshes at once. RefreshAttentions runs on a
    ''' long-running task, and the view is loaded in a continuation on the caller's synchronization
    ''' context. The view is loaded even if the refresh threw; that exception is only logged.
    ''' </summary>
    Private Sub LoadAttentions()

        ' Example: the first call swaps 0 for 1 and proceeds. A second call made while that
        ' refresh is still running sees 1 and returns without doing anything.
        If Interlocked.CompareExchange(_refreshFlag, 1, 0) = 0 Then
            Task.Factory.StartNew(Sub()
                                      ' This may be Nothing once Destroy has run.
                                      If _attentions IsNot Nothing Then
                                          _attentions.RefreshAttentions()
                                      End If
                                  End Sub, Nothing, TaskCreationOptions.LongRunning).ContinueWith(Sub(antecedent As Task)
                                                                                                      If antecedent.Exception IsNot Nothing Then
                                                                                                          log.Error(antecedent.Exception)
                                                                                                      End If

                                                                                                      Try
                                                                                                          If _view IsNot Nothing Then
                                                                                                              _view.LoadAttentions(_isReadOnly)    'Check that it wasn't closed
                                                                                                          End If

                                                                                                      Catch ex As Exception
                                                                                                          log.Error(ex)
                                                                                                      Finally
                                                                                                          ' The flag is reset in Finally so that a failing
                                                                                                          ' view load never blocks later refreshes.
                                                                                                          Interlocked.Exchange(_refreshFlag, 0)
                                                                                                      End Try

                                                                                                  End Sub, New CancellationToken, TaskContinuationOptions.None, TaskScheduler.FromCurrentSynchronizationContext())

        End If
    End Sub

    ''' <summary>
    ''' A second request for a block that already has a job is ignored, whatever its mode. If
    ''' GetDocument returns Nothing, no job starts. The handler, dictionary entry, count and timer
    ''' are all set up before DoWork runs.
    ''' </summary>
    Private Sub SaveAttention(blockName As String, saveMode As SaveEventWorker.EventMode)
        Dim worker As SaveEventWorker = Nothing
        If Not _dictSaveJobs.TryGetValue(blockName, worker) Then

            worker = New SaveEventWorker With {
                .BlockName = blockName,
                .EventsDoc = _app.Attentions.GetDocument(blockName),
                .Action = saveMode
            }

            If worker.EventsDoc IsNot Nothing Then
                If saveMode = SaveEventWorker.EventMode.SaveEvent Then
                    ' An empty or Nothing file name abandons the save; the document fetched above
                    ' is disposed and no job is recorded.
                    worker.FileName = FileExport.GetEventDocumentName(_view, worker.EventsDoc.EventType)
                    If String.IsNullOrEmpty(worker.FileName) Then
                        worker.EventsDoc.Dispose()
                        worker = Nothing
                        Exit Sub
                    End If
                End If
                AddHandler worker.WorkerComplete, AddressOf SaveEventWorkerComplete
                _dictSaveJobs.Add(blockName, worker)
                _view.UpdateBlockSaveState(blockName, AttentionsView.SaveStates.Saving)
                ' The count is incremented before DoWork, so it is already positive before the
                ' completion handler can decrement it.
                Interlocked.Increment(_saveJobsInProcess)
                StartTimer()
                worker.DoWork()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reuses one 1000 ms timer for every job and starts it only if it is not already running.
    ''' </summary>
    Private Sub StartTimer()
        If _timer Is Nothing Then
            _timer = New System.Windows.Forms.Timer With {
                    .Interval = 1000
                }
        End If
        If Not _timer.Enabled Then
            _timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the synchronization context captured in DoWork. Save jobs and cancelled jobs are
    ''' destroyed, which disposes their document. A completed view job instead passes its document
    ''' to OpenAttentionView. Removing the entry lets the same block start a new job.
    ''' </summary>
    Private Sub SaveEventWorkerComplete(sender As Object)

        Using log.VerboseCall()

            Dim saveJob As SaveEventWorker = TryCast(sender, SaveEventWorker)
            If saveJob IsNot Nothing Then
                log.VerboseFormat("{0} job is complete", saveJob.BlockName)
                If _view IsNot Nothing Then
                    _view.UpdateBlockSaveState(saveJob.BlockName, AttentionsView.SaveStates.Save)
                End If

                ' After Destroy the dictionary is Nothing, so the job is only destroyed, and
                ' the count below is still decremented.
                If _dictSaveJobs IsNot Nothing Then
                    If saveJob.Action = SaveEventWorker.EventMode.SaveEvent OrElse
                        saveJob.IsCancelled Then
                        saveJob.Destroy()
                    Else
                        ' For view jobs the document is handed on here and is not disposed.
                        _app.OpenAttentionView(saveJob.BlockName, saveJob.EventsDoc)
                    End If
                    RemoveHandler saveJob.WorkerComplete, AddressOf SaveEventWorkerComplete
                    _dictSaveJobs.Remove(saveJob.BlockName)
                Else
                    saveJob.Destroy()
                    RemoveHandler saveJob.WorkerComplete, AddressOf SaveEventWorkerComplete
                End If
                saveJob = Nothing

            End If

            ' Decremented outside the If, so even a sender that is not a worker lowers the count.
            Interlocked.Decrement(_saveJobsInProcess)
        End Using

    End Sub

    Private Sub AttentionsViewController_ScreenUpdated() Handles MyBase.ScreenUpdated
        LoadAttentions()
    End Sub

    Private Sub AttentionsViewController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        _isReadOnly = newSecurityLevel < 2
        LoadAttentions()
    End Sub

#End Region
    ''' <summary>
    ''' While jobs are counted, each worker that is not cancelled gets a "Saving..." or "Opening..."
    ''' message with its estimated time remaining. Ticks that come while no jobs are counted do
    ''' nothing.
    ''' </summary>
    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        Dim saving As String = ml_string(1282, "Saving"),
            opening As String = ml_string(1356, "Opening")

        If _saveJobsInProcess > 0 Then
            For Each worker As SaveEventWorker In _dictSaveJobs.Values
                If Not worker.IsCancelled Then
                    worker.GetRemainingTime()
                    Dim msg As String = String.Empty
                    If worker.Action = SaveEventWorker.EventMode.SaveEvent Then
                        msg = saving & "..." & String.Format(ml_string(1357, "Time remaining: {0}"), worker.GetRemainingTime().ToElapsedTimeString())
                    Else
                        msg = opening & "..." & String.Format(ml_string(1357, "Time remaining: {0}"), worker.GetRemainingTime().ToElapsedTimeString())
                    End If
                    _view.UpdateBlockSaveState(worker.BlockName, AttentionsView.SaveStates.Saving, msg)
                End If
            Next

        End If
    End Sub

#Region " SaveEventWorker Class "


    ''' <summary>
    ''' Used to cancel an outstanding thread blocking on GetDataForEvent under
    ''' an events document
    ''' </summary>
    Private Class SaveEventWorker

        ''' <summary>
        ''' Starts unsignalled. OnDataComplete or CancelSave sets it, and the background task in
        ''' DoWork waits on it once.
        ''' </summary>
        Private _resetEvent As New AutoResetEvent(False)
        ''' <summary>
        ''' Written by CancelSave before the event is signalled, then read by the task after it
        ''' wakes.
        ''' </summary>
        Private _isCancelled As Boolean = False
        Private _sw As Stopwatch
        ''' <summary>
        ''' Until the first progress callback, this default gives a remaining time of MaxValue less
        ''' the elapsed time.
        ''' </summary>
        Private _progress As New TimeRemaining

        ''' <summary>
        ''' Object used to synchronize access to multiple fields accessed by mutliple threads' entry into the SaveEventWorker
        ''' </summary>
        Private ReadOnly _syncObject As Object = New Object()

        ''' <summary>
        ''' Uses its own logger, separate from the controller's log.
        ''' </summary>
        Private ReadOnly log As Basler.TracerX.Logger =
            Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.AttentionsViewController.SaveEventWorker")

#Region "Event Args"

        ''' <summary>
        ''' Simply indicates that the Event will be Viewed or Saved.
        ''' </summary>
        Public Enum EventMode
            SaveEvent   'Indicates the event will be saved to disk, after the data is uploaded from the device.
            ViewEvent   'Indicates that the event will be opened in a new Event Waveform View, after the data is uploaded from the device.
        End Enum

        ''' <summary>
        ''' A class to hold progress on a saving event in order to estimate time remaining.
        ''' ElapsedMilliseconds is the number of milliseconds that have elapsed when the maximum length object was read.
        ''' TimeRemaining is the estimated amount of time that the save will take to complete.
        ''' </summary>
        Private Class TimeRemaining
            ''' <summary>
            ''' Stopwatch time at the most recent progress callback; GetRemainingTime counts forward
            ''' from it.
            ''' </summary>
            Public Property ElapsedMilliseconds As Double
            ''' <summary>
            ''' The estimate made at that callback.
            ''' </summary>
            Public Property TimeRemaining As TimeSpan = TimeSpan.MaxValue
        End Class

        ''' <summary>
        ''' Raised from the DoWork continuation on the captured synchronization context, never from
        ''' the background task.
        ''' </summary>
        Public Event WorkerComplete(sender As Object)

#End Region

#Region " Properties "

        ''' <summary>
        ''' Defaults to SaveEvent.
        ''' </summary>
        Public Property Action As EventMode = EventMode.SaveEvent
        Public Property BlockName As String
        Public Property EventsDoc As CcTool.App.IEventsDocument
        Public Property FileName As String

        Public ReadOnly Property IsCancelled As Boolean
            Get
                Return _isCancelled
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Called by the controller after completion of save and cancelled jobs, and not for
        ''' completed view jobs.
        ''' </summary>
        Public Sub Destroy()
            If EventsDoc IsNot Nothing Then
                EventsDoc.Dispose()
                EventsDoc = Nothing
            End If

            If _sw IsNot Nothing Then
                _sw.Stop()
                _sw = Nothing
            End If

            _resetEvent.Dispose()
        End Sub

        ''' <summary>
        ''' Starts the stopwatch, then on a long-running task subscribes to the document's events,
        ''' attaches and requests the block's data. The task then blocks until the data completes or
        ''' the job is cancelled. After waking it cancels retrieval, saves to FileName, or, in view
        ''' mode, does nothing more. FromCurrentSynchronizationContext requires a synchronization
        ''' context on the calling thread, which SaveAttention provides from the UI.
        ''' </summary>
        Public Sub DoWork()

            Using log.VerboseCall()
                log.Verbose(BlockName)
                _sw = Stopwatch.StartNew

                Task.Factory.StartNew(Sub()
                                          Try
                                              AddHandler EventsDoc.OnDataComplete, AddressOf OnDataComplete
                                              AddHandler EventsDoc.OnDataProgress, AddressOf OnDataProgress
                                              EventsDoc.Attach(Me)
                                              EventsDoc.GetDataForEvent(BlockName, False)

                                              ' The wait has no timeout; only OnDataComplete or
                                              ' CancelSave can release it.
                                              _resetEvent.WaitOne()

                                              If _isCancelled Then
                                                  EventsDoc.CancelDataRetrieval(BlockName)
                                              ElseIf Action = EventMode.SaveEvent Then
                                                  FileExport.SaveEventDocument(EventsDoc, FileName)
                                              End If
                                          Finally
                                              ' Detaching in Finally happens even when retrieval
                                              ' or the save throws.
                                              EventsDoc.Detach(Me)
                                          End Try
                                      End Sub, Nothing, TaskCreationOptions.LongRunning).ContinueWith(Sub(antecedent As Task)
                                                                                                          Using log.VerboseCall("SaveEventWorker.CleanupTask")
                                                                                                              Try
                                                                                                                  ' Cancellation is checked first, so a cancelled job
                                                                                                                  ' that also faulted logs only "Canceled".
                                                                                                                  If antecedent.IsCanceled OrElse _isCancelled Then
                                                                                                                      log.Verbose("Canceled")
                                                                                                                  ElseIf antecedent.IsFaulted Then
                                                                                                                      log.Error(antecedent.Exception)
                                                                                                                  ElseIf antecedent.IsCompleted Then
                                                                                                                      log.Verbose("Complete")
                                                                                                                  End If

                                                                                                                  log.Verbose("Cleanup")
                                                                                                              Catch ex As Exception
                                                                                                                  log.Error(ex)
                                                                                                              Finally
                                                                                                                  ' In the Finally block, so WorkerComplete is raised
                                                                                                                  ' and the controller's count drops even if logging
                                                                                                                  ' throws.
                                                                                                                  _sw.Stop()
                                                                                                                  RemoveHandler EventsDoc.OnDataComplete, AddressOf OnDataComplete
                                                                                                                  RemoveHandler EventsDoc.OnDataProgress, AddressOf OnDataProgress
                                                                                                                  RaiseEvent WorkerComplete(Me)
                                                                                                              End Try
                                                                                                          End Using
                                                                                                      End Sub, New CancellationToken, TaskContinuationOptions.None, TaskScheduler.FromCurrentSynchronizationContext()) 'Continue on non-background thread because of events

            End Using

        End Sub

        ''' <summary>
        ''' Sets the flag before signalling, so the task sees the cancellation as soon as it wakes.
        ''' </summary>
        Public Sub CancelSave(blockName As String)
            Using log.VerboseCall()
                _isCancelled = True
                _resetEvent.Set()
            End Using
        End Sub

        ''' <summary>
        ''' Takes the estimate from the last progress callback and subtracts the time elapsed since
        ''' then. Example: at 2000 ms the estimate was 6000 ms; at 5000 ms this gives 6000 − 3000 =
        ''' 3000 ms. Results below zero are clamped to zero. The lock keeps the pair consistent with
        ''' OnDataProgress.
        ''' </summary>
        Public Function GetRemainingTime() As TimeSpan
            SyncLock _syncObject
                Dim calculatedTime As TimeSpan = TimeSpan.MaxValue
                If _progress IsNot Nothing Then
                    calculatedTime = _progress.TimeRemaining - TimeSpan.FromMilliseconds(_sw.ElapsedMilliseconds - _progress.ElapsedMilliseconds)
                    If calculatedTime < TimeSpan.Zero Then
                        calculatedTime = TimeSpan.FromSeconds(0)
                    End If
                End If
                Return calculatedTime
            End SyncLock
        End Function

#End Region

#Region " Events "

        Private Sub OnDataComplete(ByVal sender As Object, ByVal blockName As String)
            Using log.VerboseCall()
                log.VerboseFormat("blockName: {0}", blockName)
                ' Signals whatever blockName is passed; the event argument is only logged.
                _resetEvent.Set()
            End Using
        End Sub

        ''' <summary>
        ''' Assumes a constant byte rate. Example: 1000 of 3000 bytes read after 4000 ms gives 4 ms
        ''' per byte, so the remaining 2000 bytes take 8000 ms. Callbacks with zero bytes read are
        ''' skipped, which avoids dividing by zero.
        ''' </summary>
        Private Sub OnDataProgress(sender As Object, blockName As String, bytesRead As Integer, bytesToRead As Integer)
            SyncLock _syncObject
                If bytesRead > 0 Then

                    Dim msPerByte As Double = _sw.ElapsedMilliseconds / bytesRead
                    Dim myTs = TimeSpan.FromMilliseconds((bytesToRead - bytesRead) * msPerByte)
                    _progress = New TimeRemaining() With {
                        .ElapsedMilliseconds = _sw.ElapsedMilliseconds,
                        .TimeRemaining = myTs
                    }

                End If
            End SyncLock
        End Sub
#End Region

    End Class

#End Region

End Class
