' Runs a device's table-loading task from a background worker, shows each loading step's progress
' on this modal dialog, and closes the dialog with a result that depends on the task's final
' state. ShowDialog stores the device, Shown starts the worker, and DoWork gets the task from the
' device, attaches its events and starts it. Progress events go to UpdateProgress, which sets the
' step icons. The Complete event goes to LoadTaskComplete, which records State and sets
' DialogResult. FormClosing and Disposed then detach and release the task and the worker.
Imports Basler.BESTCOMSPro.Utilities

Friend Class LoadTableOfTablesDialog

    ''' <summary>
    ''' Set only by the ShowDialog overload; DoWork dereferences it, so callers must show the dialog
    ''' through that overload.
    ''' </summary>
    Private _device As Device.IDevice
    Private _state As Device.LoaderState
    ''' <summary>
    ''' Declared WithEvents, but its handlers are attached with AddHandler in DoWork, not with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents _loaderTask As Device.ILoadTablesTask
    ''' <summary>
    ''' Cancellation support must stay enabled, since BackgroundWorker.CancelAsync throws
    ''' InvalidOperationException when it is off.
    ''' </summary>
    Private WithEvents _worker As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.LoadTableOfTablesDialog")

    ''' <summary>
    ''' The device is stored before the base ShowDialog runs, because Shown fires during the modal
    ''' show and starts the worker that reads _device.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As IWin32Window, device As Device.IDevice) As System.Windows.Forms.DialogResult
        _device = device
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Read only in Shown, so it has to be set before the dialog is shown.
    ''' </summary>
    Public Property HideCancelButton As Boolean = False

    Public Property IgnoreMessages As Boolean = False

    ''' <summary>
    ''' Holds the default value until LoadTaskComplete runs; Complete and BootMode both end with OK,
    ''' so callers read this to tell them apart.
    ''' </summary>
    Public ReadOnly Property State As Device.LoaderState
        Get
            Return _state
        End Get
    End Property

    ''' <summary>
    ''' Each loading step has a start state and a completion state. For example, UploadTableOfTables
    ''' sets uiTables to image 0, and UploadTableOfTablesComplete greys its label and sets image 1.
    ''' </summary>
    Private Sub UpdateProgress(state As Device.LoaderState)
        log.VerboseFormat("state: {0}", state)
        ' BootMode hides the dialog at once and has no step of its own below; the task's
        ' Complete event decides the result.
        If (state = Device.LoaderState.BootMode) Then
            Me.Hide()
        End If
        Select Case state
            Case Device.LoaderState.Connecting
                uiConnecting.ImageIndex = 0
            Case Device.LoaderState.ConnectionComplete
                lblStaticConnecting.ForeColor = Color.DarkGray
                uiConnecting.ImageIndex = 1
            Case Device.LoaderState.UploadTableOfTables
                uiTables.ImageIndex = 0
            Case Device.LoaderState.UploadTableOfTablesComplete
                lblStaticAddresstable.ForeColor = Color.DarkGray
                uiTables.ImageIndex = 1
            Case Device.LoaderState.UploadBlockDefinitions
                uiBlocks.ImageIndex = 0
            Case Device.LoaderState.UploadBlockDefinitionsComplete
                lblStaticBlockdefinitions.ForeColor = Color.DarkGray
                uiBlocks.ImageIndex = 1
            Case Device.LoaderState.ReadRAMConfiguration
                uiRAM.ImageIndex = 0
            Case Device.LoaderState.ReadRAMConfigurationComplete
                lblStaticRamconfiguratin.ForeColor = Color.DarkGray
                uiRAM.ImageIndex = 1
            Case Device.LoaderState.ReadFlashConfiguration
                uiFlash.ImageIndex = 0
            Case Device.LoaderState.ReadFlashConfigurationComplete
                lblStaticFlashconfiguration.ForeColor = Color.DarkGray
                uiFlash.ImageIndex = 1
            Case Device.LoaderState.UploadAlarmDefinitions
                uiAlarms.ImageIndex = 0
            Case Device.LoaderState.UploadAlarmDefinitionsComplete
                lblStaticAlarms.ForeColor = Color.DarkGray
                uiAlarms.ImageIndex = 1
            Case Device.LoaderState.ValidatingController
                uiValidating.ImageIndex = 0
            Case Device.LoaderState.ValidatingControllerComplete
                lblStaticValidate.ForeColor = Color.DarkGray
                uiValidating.ImageIndex = 1
            ' States that are not step states, such as Complete, Err and BootMode, change no icon
            ' here.
            Case Else
                'Do Nothing
        End Select
    End Sub
    ''' <summary>
    ''' Assigning DialogResult to a modal form closes it, which in turn runs the FormClosing
    ''' cleanup.
    ''' </summary>
    Private Sub LoadTaskComplete(state As Device.LoaderState)
        Using log.VerboseCall()
            log.Verbose(state)
            _state = state
            Try
                Select Case state
                    Case Device.LoaderState.Complete
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case Device.LoaderState.Cancelled
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case Device.LoaderState.Err
                        ' The handlers are detached before Cancel, so no further Complete or
                        ' Progress event from this task reaches the dialog.
                        RemoveHandler _loaderTask.Complete, AddressOf _loaderTask_Complete
                        RemoveHandler _loaderTask.Progress, AddressOf _loaderTask_Progress
                        If _loaderTask IsNot Nothing Then
                            _loaderTask.Cancel()
                        End If
                        Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Case Device.LoaderState.BootMode
                        ' BootMode cancels the task but still reports OK; State keeps BootMode for
                        ' the caller.
                        _loaderTask.Cancel()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case Else
                        'Unexpected failure
                        Me.DialogResult = Windows.Forms.DialogResult.Abort
                End Select
            Catch ex As Exception
                ' The exception is only logged, so if it happens before DialogResult is assigned,
                ' the dialog stays open.
                log.Error(ex)
            End Try
        End Using
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' When a task exists, only Cancel is requested, and closing is left to its Complete event
        ' with the Cancelled state. With no task yet, communications are turned off and the dialog
        ' closes itself as Cancel.
        If _worker IsNot Nothing Then
            _worker.CancelAsync()
        End If
        If _loaderTask IsNot Nothing Then
            _loaderTask.Cancel()
        Else
            If _device IsNot Nothing AndAlso _device.Connection IsNot Nothing Then
                _device.Connection.ToggleCommunications(False)
                System.Threading.Thread.Sleep(50)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub LoadTableOfTablesDialog_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        If _loaderTask IsNot Nothing Then
            _loaderTask.Dispose()
            _loaderTask = Nothing
        End If
        If _worker IsNot Nothing Then
            _worker.Dispose()
            _worker = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Both fields are set to Nothing here, so the later Disposed handler finds nothing left to
    ''' release.
    ''' </summary>
    Private Sub LoadTableOfTablesDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _loaderTask IsNot Nothing Then
            RemoveHandler _loaderTask.Complete, AddressOf _loaderTask_Complete
            RemoveHandler _loaderTask.Progress, AddressOf _loaderTask_Progress
            _loaderTask.Dispose()
            _loaderTask = Nothing
        End If

        If _worker IsNot Nothing Then
            _worker.Dispose()
            _worker = Nothing
        End If
    End Sub

    Private Sub LoadTableOfTablesDialog_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Cancel_Button.Visible = Not HideCancelButton
        ' The IsBusy check keeps a repeated Shown from calling RunWorkerAsync while the worker
        ' runs, which would throw.
        If Not _worker.IsBusy Then
            _worker.RunWorkerAsync()
        End If
    End Sub

    Private Sub _worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _worker.DoWork
        ' The handlers are attached before Start, so no event the task raises after starting is
        ' missed.
        _loaderTask = _device.GetLoadTablesTask(Me)
        AddHandler _loaderTask.Complete, AddressOf _loaderTask_Complete
        AddHandler _loaderTask.Progress, AddressOf _loaderTask_Progress
        AddHandler _loaderTask.ShowMessage, AddressOf _loaderTask_ShowMessage
        _loaderTask.Start()
    End Sub

    Private Sub _loaderTask_Complete(sender As Device.ILoadTablesTask, state As Device.LoaderState)
        LoadTaskComplete(state)
    End Sub
    Private Sub _loaderTask_Progress(sender As Device.ILoadTablesTask, state As Device.LoaderState)
        UpdateProgress(state)
    End Sub
    Private Sub _loaderTask_ShowMessage(sender As Device.ILoadTablesTask, caption As String, message As String, icon As MessageBoxIcon)
        ' When IgnoreMessages is True, task messages are dropped without being shown.
        If Not IgnoreMessages Then CustomMessageBoxController.ShowMessage(Me, message, "", caption, MessageBoxButtons.OK, icon, False, True)
    End Sub
End Class
