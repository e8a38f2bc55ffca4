Imports System.Threading
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.Events
Imports Basler.BESTCOMSPro.Utilities.Worker

''' <summary>
''' Background work run through AsyncManager: progress and the end are reported as events.
''' </summary>
Public Class WorkerTests

    ''' <summary>Counts up to its argument, reporting each step; stops early when asked.</summary>
    Private Class CountWorker
        Inherits WorkerBase(Of Integer, Integer, Integer)

        Public Sub New(count As Integer)
            MyBase.New(count)
        End Sub

        ''' <summary>
        ''' A negative count throws before any progress is reported. A count of 0 skips the loop,
        ''' reports nothing and returns 0. Otherwise each step from 1 to count is reported in order,
        ''' and the full count comes back unless a stop is seen first.
        ''' </summary>
        Protected Overrides Function DoWork(count As Integer) As Integer
            If count < 0 Then Throw New ArgumentOutOfRangeException(NameOf(count))
            Dim i As Integer
            For i = 1 To count
                ' The step returned here has not been reported yet. For example, with a stop asked
                ' for while 3 is being reported, a stop seen on the next pass returns 4 with
                ' progress 1, 2, 3.
                If InterruptionRequested Then Return i
                WorkerProgressSignal(i)
                ' The pause keeps each step from being instant, so that a stop request can reach
                ' the loop long before all 1000 steps of the stop test are done.
                Thread.Sleep(1)
            Next
            Return count
        End Function
    End Class

    ''' <summary>Waits until its gate is open, then returns its argument.</summary>
    Private Class GateWorker
        Inherits WorkerBase(Of Integer, Integer, Integer)

        ''' <summary>
        ''' The gate starts closed and is public, so the test decides when DoWork may return. Until
        ''' it is set, the worker stays busy.
        ''' </summary>
        Public ReadOnly Gate As New ManualResetEventSlim()

        Public Sub New()
            MyBase.New(0)
        End Sub

        Protected Overrides Function DoWork(value As Integer) As Integer
            ' This blocks with no timeout, so every test that uses a GateWorker must set its gate
            ' before the pool is disposed.
            Gate.Wait()
            Return value
        End Function
    End Class

    ''' <summary>
    ''' Runs one CountWorker and returns the progress values in the order they arrived, with the
    ''' done arguments. The default stopAfter of -1 never matches, because reported values start at
    ''' 1.
    ''' </summary>
    Private Shared Function Run(count As Integer, Optional stopAfter As Integer = -1) As Tuple(Of List(Of Integer), WorkerDoneEventArgs(Of Integer))
        Dim progress As New List(Of Integer)
        Dim done As WorkerDoneEventArgs(Of Integer) = Nothing
        Dim finished As New ManualResetEventSlim()
        ' Without a UI synchronization context the events are raised on the worker's thread, in order.
        SynchronizationContext.SetSynchronizationContext(Nothing)
        Using manager As New AsyncManager(Of Integer, Integer)("counter", New CountWorker(count))
            AddHandler manager.WorkerProgress, Sub(s, e)
                                                   progress.Add(e.ProgressData)
                                                   ' StopWorker is called from inside the progress
                                                   ' handler, so the stop is asked for while that step
                                                   ' is being reported.
                                                   If e.ProgressData = stopAfter Then manager.StopWorker()
                                               End Sub
            AddHandler manager.WorkerDone, Sub(s, e)
                                               done = e
                                               finished.Set()
                                           End Sub
            manager.StartWorker(True)
            ' Wait returns False after 10 seconds without a done event, so a hung worker fails the
            ' test instead of blocking it.
            Assert.True(finished.Wait(10000))
            ' Checked after the done event, so the manager must no longer count the worker as busy
            ' once it has reported its end.
            Assert.False(manager.IsWorkerBusy)
        End Using
        Return Tuple.Create(progress, done)
    End Function

    <Fact>
    Public Sub WorkerRunsInTheBackgroundReportingProgressAndResult()
        Dim r = Run(5)
        Assert.Equal({1, 2, 3, 4, 5}, r.Item1)
        Assert.Equal("counter", r.Item2.Identity)
        Assert.Equal(5, r.Item2.Result)
        Assert.False(r.Item2.Interrupted)
        Assert.Null(r.Item2.Exception)
    End Sub

    <Fact>
    Public Sub StoppedWorkerEndsEarlyAndSaysSo()
        Dim r = Run(1000, stopAfter:=3)
        Assert.True(r.Item2.Interrupted)
        ' Only an upper bound is checked, because the exact step returned depends on when the loop
        ' sees the stop.
        Assert.True(r.Item2.Result < 1000)
    End Sub

    <Fact>
    Public Sub FailureOfTheWorkIsReportedNotThrown()
        ' With -1 the guard throws before any progress. The test expects the exception in the done
        ' arguments, and Run itself returns normally.
        Dim r = Run(-1)
        Assert.IsType(Of ArgumentOutOfRangeException)(r.Item2.Exception)
    End Sub

    <Fact>
    Public Sub PoolStartsTheDependentWorkerWhenTheFirstCompletes()
        Dim results As New Dictionary(Of String, Integer)
        Dim allDone As New ManualResetEventSlim()
        SynchronizationContext.SetSynchronizationContext(Nothing)
        Using pool As New AsyncManagerPool()
            pool.AddWorker("first", New CountWorker(2))
            pool.AddWorker("second", New CountWorker(3))
            pool.AddDependency("first", "second", DependencyType.StartWorker2WhenComplete_Async)
            AddHandler pool.WorkIsDone, Sub(s, e)
                                            ' The lock guards the dictionary in case completions
                                            ' of different workers are reported on different
                                            ' threads.
                                            SyncLock results
                                                results(e.Identity) = e.Result
                                            End SyncLock
                                        End Sub
            AddHandler pool.AllWorkIsDone, Sub() allDone.Set()
            ' Only "first" is started, so "second" running at all shows that the dependency
            ' started it.
            pool.StartWork("first")
            Assert.True(allDone.Wait(10000))
        End Using
        Assert.Equal(2, results("first"))
        Assert.Equal(3, results("second"))
    End Sub

    ''' <summary>A worker run again while another is still busy starts its dependent worker again.</summary>
    <Fact>
    Public Sub PoolStartsTheDependentWorkerEachTimeTheFirstCompletes()
        ' A semaphore counts each completion of the dependent worker, so the first and second runs
        ' can be awaited separately. A manual reset event would stay set after the first.
        Dim dependentDone As New SemaphoreSlim(0)
        Dim longWork As New GateWorker(), shortWork As New GateWorker()
        SynchronizationContext.SetSynchronizationContext(Nothing)
        Using pool As New AsyncManagerPool()
            pool.AddWorker("long", longWork)
            pool.AddWorker("short", shortWork)
            pool.AddWorker("dependent", New CountWorker(1))
            pool.AddDependency("short", "dependent", DependencyType.StartWorker2WhenComplete_Async)
            AddHandler pool.WorkIsDone, Sub(s, e)
                                            If e.Identity = "dependent" Then dependentDone.Release()
                                        End Sub
            ' The long worker's gate is still closed, so it stays busy for the rest of the test
            ' while short runs twice.
            pool.StartWork("long")
            ' The gate is opened before short starts, so each run of short returns at once.
            shortWork.Gate.Set()
            pool.StartWork("short")
            Assert.True(dependentDone.Wait(10000))
            pool.StartWork("short")
            ' The result is kept rather than asserted at once, so that the long worker's gate is
            ' opened even when this wait times out. Disposing the pool then does not leave that
            ' worker blocked.
            Dim again As Boolean = dependentDone.Wait(10000)
            longWork.Gate.Set()
            Assert.True(again)
        End Using
    End Sub

    ''' <summary>A wait view owned by a screen inside the main window opens centred over that screen.</summary>
    <Fact>
    Public Sub TheWaitViewOpensCentredOverTheScreenThatOwnsIt()
        ' The screen sits inside the main window's client area. Centring must use the screen's
        ' position, not the main window's.
        Using main As New Windows.Forms.Form With {.StartPosition = Windows.Forms.FormStartPosition.Manual, .Location = New Drawing.Point(100, 80), .Size = New Drawing.Size(900, 700)},
              screen As New Windows.Forms.UserControl With {.Location = New Drawing.Point(300, 200), .Size = New Drawing.Size(400, 300)},
              wait As New Windows.Forms.Form With {.Size = New Drawing.Size(200, 100)}
            main.Controls.Add(screen)
            main.Show()
            Windows.Forms.Application.DoEvents()
            FormUtils.CenterChildInOwner(wait, screen)
            ' The expected point is the centre offset inside the screen, converted to screen
            ' coordinates. With client sizes of 400x300 and 200x100, the offset would be (100,
            ' 100).
            Dim expected As Drawing.Point = screen.PointToScreen(New Drawing.Point((screen.ClientSize.Width - wait.ClientSize.Width) \ 2, (screen.ClientSize.Height - wait.ClientSize.Height) \ 2))
            ' One pixel either way allows for rounding in the centring.
            Assert.InRange(wait.Left, expected.X - 1, expected.X + 1)
            Assert.InRange(wait.Top, expected.Y - 1, expected.Y + 1)
        End Using
    End Sub

    ''' <summary>File > Open Configuration shows the wait view, its two messages readable, while its work loads the file.</summary>
    <Fact>
    Public Sub TheWaitViewShowsItsMessagesWholeWhileItsWorkRuns()
        Dim shown As New List(Of Drawing.Rectangle)
        Dim client As Drawing.Rectangle
        Using view As New WaitView()
            view.Initialize("Loading...", "Loading A.bpf...", "*EMPTY*", False, 100, 1, True,
                            Sub(close, status, state)
                                ' Invoke runs the measurement on the thread that owns the view's
                                ' handle, which is where its controls are read.
                                view.Invoke(Sub()
                                                client = view.ClientRectangle
                                                For Each name In {"uiWaitMessage1", "uiWaitMessage2"}
                                                    ' Single throws unless exactly one control with that
                                                    ' name exists anywhere under the view.
                                                    Dim message = view.Controls.Find(name, True).Single()
                                                    ' Going through screen coordinates puts each
                                                    ' message's client area in the view's client
                                                    ' coordinates, whatever containers it is nested in.
                                                    shown.Add(view.RectangleToClient(message.RectangleToScreen(message.ClientRectangle)))
                                                Next
                                            End Sub)
                                ' The view is closed only after both messages are measured, so
                                ' they are measured while it is shown.
                                close()
                            End Sub)
            view.ShowDialog(Nothing)
        End Using
        ' Two entries show the work callback ran and found both messages.
        Assert.Equal(2, shown.Count)
        ' Each message must lie wholly inside the view's client area, that is, nothing of it is
        ' cut off.
        Assert.All(shown, Sub(r) Assert.True(client.Contains(r), $"{r} outside {client}"))
    End Sub

End Class
