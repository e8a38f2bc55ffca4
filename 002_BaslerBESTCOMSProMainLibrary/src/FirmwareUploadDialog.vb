' Runs a firmware upload on a background worker while a modal dialog shows its progress.
' ShowDialog stores the caller's upload arguments. The Shown handler turns them into
' FirmwareUploadParams and starts an AsyncManager that runs the nested FirmwareUploadWorker. The
' worker reads the whole file, sends an initiate command, streams numbered packets, starts
' programming and polls the device until it finishes, carrying one FirmwareStatus value through
' its progress signals and its final result. The dialog's progress and done handlers turn those
' phases into status text, progress bar ranges and the Status property, while a timer estimates
' remaining time and animates the bar.
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.Events
Imports Basler.BESTCOMSPro.Utilities.Worker
Imports Basler.TracerX

''' <summary>
''' Dialog shows Firmware Upload progress.
''' </summary>
''' <remarks></remarks>
Partial Friend Class FirmwareUploadDialog
    Inherits Form

#Region "Fields"
    ''' <summary>
    ''' Created only in the Shown handler, so it is Nothing until the dialog appears; the cancel
    ''' handler checks for that before using it.
    ''' </summary>
    Private WithEvents _baseManager As AsyncManager(Of FirmwareStatus, FirmwareStatus)
    Private _caption As String = MLString.ml_string(161, "Firmware Upload")
    ''' <summary>
    ''' Must be set before the form is shown, because the Shown handler reads App, PackageFile and
    ''' PacketSize from it; showing the form through the base ShowDialog would leave it Nothing.
    ''' </summary>
    Private _fmArgs As IFirmwareManagerEventArgs
    ''' <summary>
    ''' Last phase the progress handler acted on. Each phase case compares against it to run its
    ''' one-time setup only on the first report of that phase, and the cancel handler uses it to
    ''' detect that the device is programming flash.
    ''' </summary>
    Private _currentPhase As OperationPhase = 0
    Private _showingDetails As Boolean
    ''' <summary>
    ''' Drives the time estimates, not the upload itself: it ticks every 5 seconds while packets are
    ''' sent and every second while the device programs, and it is stopped on completion, on close
    ''' and on cancel.
    ''' </summary>
    Private WithEvents _rebootTimer As Timer = New Timer
    ''' <summary>
    ''' logging object
    ''' </summary>
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.FirmwareUploadDialog")
#End Region

#Region "Testing Support"
    ''' <summary>
    ''' Snapshot of phase and packet counts shared between the progress handler, which writes it,
    ''' and the timer tick, which reads it.
    ''' </summary>
    Private _opStatus As OperationStatus
    ''' <summary>
    ''' Times the current phase for the tick handler's estimates; Nothing whenever no phase is being
    ''' timed.
    ''' </summary>
    Private _sw As Stopwatch
#End Region

#Region "Methods"
    ''' <summary>
    ''' Show this dialog and perform the firmware upload process
    ''' </summary>
    ''' <param name="owner">Owner window</param>
    ''' <param name="fmArgs">Required information needed to perform the upload</param>
    ''' <returns>Result of the dialog opening.</returns>
    ''' <remarks></remarks>
    Public Overloads Function ShowDialog(ByVal owner As Form, ByVal fmArgs As IFirmwareManagerEventArgs) As DialogResult
        ' Stored before the base call because Shown fires inside MyBase.ShowDialog and needs these
        ' arguments.
        _fmArgs = fmArgs

        Return MyBase.ShowDialog(owner)
    End Function

#End Region

#Region "EventHandlers"
    Private Sub FirmwareUploadDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Collapses the form to end 30 pixels below the Show Details button, the same layout
        ' uiShowDetails_Click uses when hiding details.
        Me.Height = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 30
        uiDetails.Visible = False

        ' Stays disabled until WorkerDone enables it, so while the worker runs the only way out is
        ' the Cancel button.
        uiCloseButton.Enabled = False

        Dim setupArgs As New FirmwareUploadParams
        setupArgs.App = _fmArgs.App
        setupArgs.FileName = _fmArgs.PackageFile.NameAndPath
        setupArgs.PacketSize = _fmArgs.PacketSize

        _baseManager = New AsyncManager(Of FirmwareStatus, FirmwareStatus)("FirmwareUploadThread", New FirmwareUploadWorker(setupArgs))
        ' The upload starts as soon as the dialog is visible; the user takes no action to begin
        ' it.
        _baseManager.StartWorker(True)
    End Sub

    ''' <summary>
    ''' Outcome for the caller to read after the dialog closes: Success, Failure, or NoTestsRun
    ''' after a cancel; it keeps its zero value if none of these paths ran.
    ''' </summary>
    Public Property Status() As IStatusView.StatusMessages = 0

    Private Sub AddDetailsMessage(ByVal message As String)
        ' Appends one line per message in the form "[14:05]  message", using the 24-hour clock;
        ' the log gets the message without the time stamp.
        uiDetails.Text &= String.Format("[{0}]  {1}", DateTime.Now.ToString("HH:mm"), message)
        uiDetails.Text &= Environment.NewLine
        log.Verbose(message)
    End Sub

    Private Sub _baseManager_WorkerDone(ByVal sender As Object, ByVal e As WorkerDoneEventArgs(Of FirmwareStatus)) Handles _baseManager.WorkerDone
        ' Stopped before the stopwatch is cleared below, so no later tick reads a stopwatch that
        ' is Nothing.
        _rebootTimer.Stop()
        uiProgress.Value = 0
        uiStatusMessage2.Visible = False

        If _sw IsNot Nothing Then
            _sw.Stop()
            _sw = Nothing
        End If

        ' Both the final message and the error text go to the details box, each only when
        ' non-empty.
        If Not String.IsNullOrEmpty(e.Result.Message) Then
            AddDetailsMessage(e.Result.Message)
        End If

        If Not String.IsNullOrEmpty(e.Result.ErrorText) Then
            AddDetailsMessage(e.Result.ErrorText)
        End If

        ' Any nonzero code takes the failure path, including the cancelled code the worker assigns
        ' to an abort that had no device error.
        If e.Result.ErrorCode <> 0 Then
            uiStatusMessage.Text = MLString.ml_string(316, "The Firmware Upload has failed.")
            uiStatusMessage.ForeColor = Color.Red
            Status = IStatusView.StatusMessages.Failure
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(81, "An error has occurred.  The firmware upload process has been cancelled."), e.Result.ErrorText, _caption, MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
        Else
            uiStatusMessage.Text = MLString.ml_string(314, "The Firmware Upload has completed.")
            Status = IStatusView.StatusMessages.Success
        End If

        ' Once the worker is done, Close is the only usable button.
        uiCloseButton.Enabled = True
        uiCancelButton.Enabled = False
    End Sub

    ''' <summary> Report progress for Async operation. </summary>
    ''' <param name="sender"> The <see cref="AsyncManager"/> instance which containing a state change information. </param>
    ''' <param name="e"> <see cref="WorkerProgressEventArgs"/> containing progress information.. </param>
    Private Sub _baseManager_WorkerProgress(ByVal sender As Object, ByVal e As WorkerProgressEventArgs(Of FirmwareStatus)) Handles _baseManager.WorkerProgress

        ' The worker clears Message right after most signals, so packet and phase reports usually
        ' add nothing to the details box.
        If Not String.IsNullOrEmpty(e.ProgressData.Message) Then
            AddDetailsMessage(e.ProgressData.Message)
        End If

        ' An error in a progress report marks Failure and shows a message box but does not stop
        ' the worker; WorkerDone still reports the final outcome.
        If e.ProgressData.ErrorCode <> 0 Then
            Status = IStatusView.StatusMessages.Failure
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(81, "An error has occurred.  The firmware upload process has been cancelled."), e.ProgressData.ErrorText, _caption, MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
        End If

        ' Each case resets the bar and status text only when its phase differs from _currentPhase,
        ' then records that phase; later reports of the same phase take the cheaper branch.
        Select Case e.ProgressData.CurrentPhase
            Case OperationPhase.Cancelling
                If _currentPhase <> e.ProgressData.CurrentPhase Then
                    uiStatusMessage.Text = MLString.ml_string(308, "Cancelled")
                    ' While cancelling, the bar runs on a 0 to 100 scale and steps 5 per report,
                    ' wrapping to 0 at 100, as an activity indicator rather than a measure.
                    uiProgress.Maximum = 100
                    uiProgress.Value = 0
                    _currentPhase = e.ProgressData.CurrentPhase
                ElseIf uiProgress.Value = 100 Then
                    uiProgress.Value = 0
                Else
                    uiProgress.Value += 5
                End If

            Case OperationPhase.SendingFlashData
                If _currentPhase <> e.ProgressData.CurrentPhase Then
                    uiStatusMessage.Text = MLString.ml_string(83, "Uploading file to device...")
                    ' Maximum becomes the packet count so Value can take packet numbers directly;
                    ' for example a 10000-byte file in 256-byte packets gives Ceiling(39.06) = 40
                    ' packets.
                    uiProgress.Maximum = e.ProgressData.TotalNumberPackets
                    uiProgress.Value = e.ProgressData.CurrentPacketNumber
                    _currentPhase = e.ProgressData.CurrentPhase
                    ' Starts the snapshot and stopwatch the tick handler uses to estimate
                    ' remaining upload time.
                    _opStatus = New OperationStatus() With {.Phase = e.ProgressData.CurrentPhase, .TotalPackets = e.ProgressData.TotalNumberPackets, .PacketsTransferred = e.ProgressData.CurrentPacketNumber}
                    _sw = Stopwatch.StartNew
                    _rebootTimer.Stop()
                    ' Restarted with a 5-second interval so the first estimate comes 5 seconds
                    ' after the upload phase begins.
                    _rebootTimer.Interval = CInt(TimeSpan.FromSeconds(5).TotalMilliseconds)
                    _rebootTimer.Start()
                Else
                    uiProgress.Value = e.ProgressData.CurrentPacketNumber
                    ' Keeps the timer's snapshot in step with the bar so each estimate uses the
                    ' latest packet count.
                    System.Threading.Interlocked.Exchange(_opStatus.PacketsTransferred, e.ProgressData.CurrentPacketNumber)
                End If

            Case OperationPhase.WritingFlash
                ' Only the first WritingFlash report does anything; after that the timer animates
                ' the bar.
                If _currentPhase <> e.ProgressData.CurrentPhase Then
                    uiStatusMessage.Text = MLString.ml_string(84, "Device is Programming...")
                    uiProgress.Maximum = 100
                    uiProgress.Value = 0
                    _currentPhase = e.ProgressData.CurrentPhase
                    ' Обновляем таймер чтобы выровнять секунды
                    If _sw IsNot Nothing Then
                        _sw.Restart()
                    Else
                        ' Started fresh when the upload phase was never reported, so the flashing
                        ' branch of the tick always has a stopwatch.
                        _sw = Stopwatch.StartNew
                    End If
                    ' Only the phase changes in the snapshot, which switches the tick handler to
                    ' its flashing branch.
                    _opStatus.Phase = e.ProgressData.CurrentPhase
                    _rebootTimer.Stop()
                    ' One-second ticks step the bar by 5, so one sweep from 0 to 100 takes about
                    ' 20 seconds.
                    _rebootTimer.Interval = CInt(TimeSpan.FromSeconds(1).TotalMilliseconds)
                    _rebootTimer.Start()
                End If

            Case OperationPhase.Complete
                ' The stopwatch and timer are stopped on every Complete report, not only the first,
                ' so later ticks never use it.
                If _sw IsNot Nothing Then
                    _rebootTimer.Stop()
                    _sw.Stop()
                    _sw = Nothing
                End If

                ' The first Complete report sets bold text and parks the bar at 0 on a 0 to 100
                ' scale.
                If _currentPhase <> e.ProgressData.CurrentPhase Then
                    uiStatusMessage.Text = MLString.ml_string(315, "Device Programming is Complete...")
                    uiStatusMessage.Font = New Font(uiStatusMessage.Font, FontStyle.Bold)
                    uiProgress.Maximum = 100
                    uiProgress.Value = 0
                    _currentPhase = e.ProgressData.CurrentPhase
                End If

        End Select

    End Sub

    Private Sub uiCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiCancelButton.Click


        'Block the cancel that is called by anything other than the button or the worker erroring out.

        Dim doCancel As Boolean = False

        ' During flashing the device cannot stop, so the user must confirm closing the screen; Yes
        ' makes the handler kill the worker instead of waiting for it.
        If _currentPhase = OperationPhase.WritingFlash Then
            Dim messageText As String = MLString.ml_string(210, "The device is writing the firmware file to the flash memory which cannot be cancelled.")
            Dim questionText As String = MLString.ml_string(211, "Cancelling at this time will only close this screen.  Do you wish to cancel and close this screen?")

            If CustomMessageBoxController.ShowMessage(Me, messageText, questionText, MLString.ml_string(212, "Cancel Operation?"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, True, True) <> DialogResult.Yes Then
                Exit Sub
            Else
                doCancel = True
            End If

        End If

        ' Stopped in every branch so no estimate overwrites the Cancelling and Cancelled text.
        _rebootTimer.Stop()
        ' When no worker is running, either finished or never created, Cancel simply closes the
        ' dialog with a Cancel result.
        If _baseManager IsNot Nothing AndAlso _baseManager.IsWorkerBusy Then
            uiStatusMessage.Text = MLString.ml_string(202, "Cancelling")

            If doCancel = True Then
                ' Ends the worker without waiting and closes at once, because during flashing the
                ' device cannot take a cancel command.
                _baseManager.KillWorker()
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Else
                ' Blocks until the worker ends. The worker checks InterruptionRequested between
                ' packets and during its completion wait, where it sends the device a cancel
                ' command.
                _baseManager.StopWorkerAndWait()
            End If

            ' NoTestsRun tells the caller the upload was cancelled rather than failed or
            ' completed.
            Status = IStatusView.StatusMessages.NoTestsRun
            uiStatusMessage.Text = MLString.ml_string(308, "Cancelled")
            uiStatusMessage.Font = New Font(uiStatusMessage.Font, FontStyle.Bold)

            uiCancelButton.Enabled = False
            uiCloseButton.Enabled = True

        Else
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub uiCloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiCloseButton.Click
        _rebootTimer.Stop()
        ' The result is OK whatever the outcome; callers read Status to learn whether the upload
        ' worked.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiShowDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiShowDetails.Click
        _showingDetails = Not _showingDetails

        If _showingDetails Then
            uiShowDetails.Text = MLString.ml_string(96, "Hide Details")
            uiDetails.Visible = True
            ' Details are placed 15 pixels below the button and the form grows to 30 pixels past
            ' the box; hiding them returns to the collapsed height used in the Shown handler.
            uiDetails.Top = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 15
            Me.Height = uiDetails.Location.Y + uiDetails.Size.Height + 30
        Else
            uiShowDetails.Text = MLString.ml_string(43, "Show Details")
            uiDetails.Visible = False
            Me.Height = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 30
        End If
    End Sub

    Private Sub _rebootTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _rebootTimer.Tick

        Dim transferredCount As Integer
        ' Acts only for the upload and flashing phases recorded in the snapshot; a tick in any
        ' other phase changes nothing.
        Select Case _opStatus.Phase
            Case OperationPhase.SendingFlashData
                System.Threading.Interlocked.Exchange(transferredCount, _opStatus.PacketsTransferred)
                ' Average time per packet since the upload phase began; for example 2000 ms over
                ' 40 packets is 50 ms per packet, and with 400 packets in total the remaining 360
                ' packets give 18000 ms, shown as 18 seconds.
                Dim elapsedMsPerPacket = _sw.ElapsedMilliseconds / transferredCount
                Dim estimatedRemainingMs = (_opStatus.TotalPackets - transferredCount) * elapsedMsPerPacket
                Dim remainingTimeSpan = TimeSpan.FromMilliseconds(estimatedRemainingMs)
                uiStatusMessage.Text = MLString.ml_string(83, "Uploading file to device...") + Environment.NewLine + String.Format(MLString.ml_string(891, "Time remaining: {0}"), remainingTimeSpan.ToElapsedTimeString)

            Case OperationPhase.WritingFlash
                'blocking the progress bar to prevent error on the limits
                If uiProgress.Value >= 100 Then
                    uiProgress.Value = 0
                Else
                    uiProgress.Value += 5
                End If

                'update the user every 5 seconds
                If CInt(_sw.Elapsed.TotalSeconds) Mod 5 = 0 Then
                    uiStatusMessage.Text = MLString.ml_string(84, "Device is Programming...") + Environment.NewLine + String.Format(MLString.ml_string(892, "Elapsed time: {0}"), _sw.Elapsed.ToElapsedTimeString)
                End If
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Written by the progress handler and read by the timer tick, which together hold the phase,
    ''' packet total and packets sent so far.
    ''' </summary>
    Private Structure OperationStatus
        Public Property Phase As OperationPhase
        Public Property TotalPackets As Integer
        Public Property PacketsTransferred As Integer
    End Structure

#Region "FirmwareUploadWorker Class"
    ''' <summary> Async Worker for Firmware upload. </summary>
    Private Class FirmwareUploadWorker
        Inherits WorkerBase(Of FirmwareUploadParams, FirmwareStatus, FirmwareStatus)

#Region "Constants"
        ''' <summary>
        ''' Milliseconds between IsReady polls while waiting for the device to leave its busy state.
        ''' </summary>
        Private Const WAIT_FOR_READY_SLEEP As Integer = 250
        ''' <summary>
        ''' Milliseconds between IsReady polls while waiting for flash programming to finish.
        ''' </summary>
        Private Const WAIT_FOR_COMPLETE_SLEEP As Integer = 5000
        ''' <summary>
        ''' Both wait loops give up after this many minutes and record a timeout error.
        ''' </summary>
        Private Const PROGRAMMING_TIMEOUT_MINUTES As Integer = 10
#End Region

#Region "Fields"
        Private ReadOnly _app As IApplication
        Private ReadOnly _packetSize As Integer
        ''' <summary>
        ''' Holds the whole firmware file; SendPacket slices it by packet number.
        ''' </summary>
        Private _data As Byte()
        ''' <summary>
        ''' One status value built up over the whole run: helper methods write error fields and
        ''' phases into it, it is passed to every progress signal, and DoWork returns it as the
        ''' final result.
        ''' </summary>
        Private _result As New FirmwareStatus()
        ''' <summary>
        ''' logging object
        ''' </summary>
        Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.FirmwareUploadDialog.FirmwareUploadWorker")

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Creates a firmware upload worker.
        ''' </summary>
        ''' <param name="inputParams">Upload parameters.</param>
        Public Sub New(ByVal inputParams As FirmwareUploadParams)
            MyBase.New(inputParams)
            _app = inputParams.App
            _packetSize = inputParams.PacketSize
            _result.CurrentPacketNumber = 0
            _result.CurrentPhase = 0
            _result.ErrorCode = 0
            _result.TotalNumberPackets = 0
        End Sub
#End Region

#Region "Worker Functions"
        ''' <summary>
        ''' Worker Thread Body
        ''' </summary>
        ''' <param name="inputParams">Input parameters for the worker thread</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function DoWork(ByVal inputParams As FirmwareUploadParams) As FirmwareStatus
            Using log.VerboseCall()

                ' Packet progress goes to the dialog at most about once per second.
                Const PERCENT_COMPLETE_SLEEP As Integer = 1000
                ' Starts at 0, so the first packet sent is always reported.
                Dim percentCompleteTimeout As Integer

                Dim abort As Boolean = False
                Dim fileSize As Integer
                Dim bytesRead As Integer
                Dim statusResponse As StatusResponsePayload = Nothing

                Using inputStream As FileStream = File.OpenRead(inputParams.FileName)
                    ' The whole file is read into memory in one call, so its length must fit in an
                    ' Integer.
                    fileSize = CInt(inputStream.Length)
                    ReDim _data(0 To fileSize - 1)
                    bytesRead = inputStream.Read(_data, 0, fileSize)
                    inputStream.Close()
                End Using

                ' A short read ends the run before any command is sent to the device.
                If bytesRead < fileSize Then
                    abort = True
                    _result.ErrorText = String.Format(MLString.ml_string(78, "Failed to get all information for {0}"), inputParams.FileName)
                    log.ErrorFormat("Failed to get all information for {0}", inputParams.FileName)
                    Return _result
                End If

                ' Paces the packet progress reports and times the whole run for the log.
                Dim sw As Stopwatch = Stopwatch.StartNew

                Try
                    statusResponse = InitiateFirmwareUpload(fileSize)

                    ' A device error or a busy flag that is still set after
                    ' InitiateFirmwareUpload's own wait means the upload never starts.
                    If statusResponse.ErrorCode <> 0 Or statusResponse.BusyFlag Then
                        abort = True
                    End If

                    If Not abort Then
                        _result.CurrentPhase = statusResponse.Phase
                        ' Rounds up so a partial final packet is counted; for example 1000 bytes
                        ' in 256-byte packets gives 4 packets, the last holding 232 bytes.
                        Dim lastPacket As Integer = Convert.ToInt32(Math.Ceiling(fileSize / _packetSize))
                        _result.TotalNumberPackets = lastPacket
                        _result.Message = MLString.ml_string(79, "Sending File to device...")
                        ' The first report carries the phase and total packet count, which the
                        ' dialog uses to size its progress bar.
                        WorkerProgressSignal(_result)
                        _result.Message = String.Empty

                        ' For ModBus compatibility, packet number should be 1-based, not 0-based. Increment the sequence number
                        ' before sending the packet.
                        Dim packetNumber As Integer = 0

                        Do
                            'start with the cancellation check
                            If AreWeCancelling() Then
                                abort = True
                                Exit Do
                            End If

                            packetNumber += 1
                            statusResponse = SendPacket(packetNumber)

                            If statusResponse.ErrorCode <> 0 Or statusResponse.BusyFlag Then
                                abort = True
                                Exit Do
                            End If

                            'check to see if the next packet is to be a resend of a previous packet
                            If statusResponse.NextSequenceNumber > 0 Then
                                'we're going to skip to the next one after this
                                statusResponse = SendPacket(statusResponse.NextSequenceNumber)
                            End If

                            'get the packet number and report it out.
                            If sw.ElapsedMilliseconds > percentCompleteTimeout Then
                                _result.CurrentPacketNumber = packetNumber
                                WorkerProgressSignal(_result)
                                percentCompleteTimeout += PERCENT_COMPLETE_SLEEP
                            End If

                        Loop Until packetNumber >= lastPacket

                    End If

                    ' A last cancellation check so programming is not started after a cancel
                    ' request that arrived during the final packet.
                    If Not abort Then
                        abort = AreWeCancelling()
                    End If

                    If Not abort Then
                        ' Stop real time tasks (i.e. calibration).
                        _app.PauseRealTimeTasks()

                        ' Programming runs on the device; WaitForComplete then polls it until it
                        ' reports done, an error or a timeout.
                        statusResponse = InitiateFlashing()

                        If statusResponse.ErrorCode <> 0 Then
                            abort = True
                        Else
                            statusResponse = WaitForComplete()

                            If statusResponse.ErrorCode <> 0 OrElse statusResponse.BusyFlag Then
                                abort = True
                            Else
                                _result.Message = MLString.ml_string(80, "Firmware Upload is complete.")
                            End If
                        End If
                    End If

                    If abort Then
                        log.Verbose("Firmware Upload was Aborted")
                        ' A device error code is copied. An abort without any error code is marked
                        ' as cancelled so it is never reported as a completed upload.
                        If statusResponse IsNot Nothing AndAlso statusResponse.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                            _result.ErrorCode = CByte(statusResponse.ErrorCode)
                            _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), statusResponse.ErrorText)
                        ElseIf _result.ErrorCode = 0 Then
                            _result.ErrorCode = CByte(FirmwareUploadErrorCode.OperationCancelled)
                        End If
                    End If
                Catch ex As Exception
                    log.Error(ex)
                    ' Any exception during the device exchange ends the run with error code 255.
                    _result.ErrorCode = 255
                    _result.ErrorText = "..."
                Finally
                    If sw IsNot Nothing Then
                        sw.Stop()
                        log.VerboseFormat("FirmwareUploadWorker Elapsed Time: {0}", sw.Elapsed.ToString)
                        sw = Nothing
                    End If
                End Try

                Return _result
            End Using
        End Function

        ''' <summary>
        ''' Check if the user is trying to cancel the operation.
        ''' </summary>
        ''' <returns>False if the operation should continue, True otherwise.</returns>
        Private Function AreWeCancelling() As Boolean
            Dim cancel As Boolean = False

            ' A device that answers the cancel with OperationCancelled is treated as having
            ' handled it; any other answer stops the caller's loop and records a real error code.
            If InterruptionRequested Then 'this checks for InterruptionRequested to see if the GUI is calling for a cancel
                Dim response As StatusResponsePayload = CancelOperation()

                If response.ErrorCode = FirmwareUploadErrorCode.OperationCancelled Then
                    'We're ok to continue
                    MyBase.ClearInterruptRequest()
                Else
                    'We failed
                    cancel = True
                    If response.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                        _result.ErrorCode = CByte(response.ErrorCode)
                        _result.ErrorText = response.ErrorText
                    End If
                End If

            End If

            Return cancel
        End Function

        ''' <summary>
        ''' Serves the FirmwareUploadCommandsAsync.CancelOperation
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CancelOperation() As StatusResponsePayload
            ' Each status message is signalled and then cleared so it reaches the details box only
            ' once.
            _result.Message = MLString.ml_string(86, "Sending Cancel command...")
            WorkerProgressSignal(_result)
            _result.Message = String.Empty
            Dim response As StatusResponsePayload = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.CancelOperation, New EmptyPayload), StatusResponsePayload)

            ' OperationCancelled is the expected answer, so it clears the error code instead of
            ' treating it as a failure.
            If response.ErrorCode = FirmwareUploadErrorCode.OperationCancelled Then
                _result.ErrorCode = 0
                _result.Message = response.ErrorText
                WorkerProgressSignal(_result)
                _result.Message = String.Empty
            ElseIf response.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                _result.ErrorCode = CByte(response.ErrorCode)
                _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)

            ElseIf response.BusyFlag Then
                _result.CurrentPhase = response.Phase
                _result.Message = MLString.ml_string(88, "Waiting for Device to Cancel...")
                WorkerProgressSignal(_result)
                _result.Message = String.Empty
                response = WaitForReady()

            End If

            _result.CurrentPhase = response.Phase

            ' The cancel is reported as done only when the final response has no error and the
            ' device is not busy.
            If response.ErrorCode = FirmwareUploadErrorCode.NoError AndAlso Not response.BusyFlag Then
                _result.Message = MLString.ml_string(89, "Device has cancelled the firmware upload.")
                WorkerProgressSignal(_result)
                _result.Message = String.Empty
            End If

            Return response
        End Function

        ''' <summary>
        ''' Serves the FirmwareUploadCommandsAsync.InitiateFirmwareUpload
        ''' </summary>
        ''' <param name="fileSize"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function InitiateFirmwareUpload(ByVal fileSize As Integer) As StatusResponsePayload
            _result.Message = MLString.ml_string(90, "Sending Initiate File Upload command...")
            WorkerProgressSignal(_result)
            _result.Message = String.Empty
            ' The initiate command carries the file size.
            Dim payload As New InitializePayload(fileSize)
            Dim response As StatusResponsePayload = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.Initiate, payload), StatusResponsePayload)

            If response.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                _result.ErrorCode = CByte(response.ErrorCode)
                _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)
            ElseIf response.BusyFlag Then
                _result.Message = String.Empty
                _result.CurrentPhase = response.Phase
                response = WaitForReady()
            End If

            _result.CurrentPhase = response.Phase

            Return response
        End Function

        ''' <summary>
        ''' Serves the FirmwareUploadCommandsAsync.InitiateFlashing
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function InitiateFlashing() As StatusResponsePayload
            _result.Message = MLString.ml_string(91, "Sending Initiate Programming command...")
            WorkerProgressSignal(_result)
            _result.Message = String.Empty
            Dim response As StatusResponsePayload = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.InitiateProgramming, New EmptyPayload), StatusResponsePayload)

            If response.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                _result.ErrorCode = CByte(response.ErrorCode)
                _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)
            End If

            ' The phase is recorded whether or not the command failed, so the next progress report
            ' shows where the device stopped.
            _result.CurrentPhase = response.Phase

            Return response
        End Function

        ''' <summary>
        ''' Serves the FirmwareUploadCommandsAsync.SendPacket
        ''' </summary>
        ''' <param name="packetNumber"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function SendPacket(ByVal packetNumber As Integer) As StatusResponsePayload
            ' Byte offset of a 1-based packet; for example packet 3 with 256-byte packets starts
            ' at 512.
            Dim index As Integer = (packetNumber - 1) * _packetSize
            Dim msgLen As Integer = _packetSize

            ' The final packet is shortened to the bytes left; for a 1000-byte file, packet 4
            ' starts at 768 and carries 232 bytes.
            If index + _packetSize > _data.Count Then
                msgLen = _data.Count - index
            End If

            Dim destList As New List(Of Byte)
            destList.AddRange(CollectionUtils.Slice(_data, index, msgLen))

            Dim dataPacket As New DataPacketPayload(packetNumber, destList)
            Dim response As StatusResponsePayload = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.SendPacket, dataPacket), StatusResponsePayload)
            _result.Message = String.Empty
            _result.CurrentPhase = response.Phase


            If response.ErrorCode <> FirmwareUploadErrorCode.NoError Then
                _result.ErrorCode = CByte(response.ErrorCode)
                _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)
            ElseIf response.BusyFlag Then
                ' Waits for the device to be ready; the caller then checks the response from that
                ' wait.
                response = WaitForReady()
                ' If we receive NextSequenceNumber, then the device must be requesting a resend.
            ElseIf response.NextSequenceNumber > 0 Then
                _result.Message = String.Format(MLString.ml_string(92, "Device request resend of packet {0}"), response.NextSequenceNumber)
                ' Resends the requested packet and, through recursion, any further packet the
                ' device asks for.
                response = SendPacket(response.NextSequenceNumber)
            End If

            Return response
        End Function

        ''' <summary>
        ''' Serves the FirmwareUploadCommandsAsync.WaitForPacketsReady
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function WaitForReady() As StatusResponsePayload
            Dim busy As Boolean = True
            Dim errorCode As Byte = 0
            Dim response As StatusResponsePayload = Nothing
            Dim payload As New EmptyPayload

            Dim sw As Stopwatch = Stopwatch.StartNew
            ' 10 minutes is 600000 milliseconds.
            Dim MAX_TIMEOUT As Integer = CInt(TimeSpan.FromMinutes(PROGRAMMING_TIMEOUT_MINUTES).TotalMilliseconds)
            Do
                System.Threading.Thread.Sleep(WAIT_FOR_READY_SLEEP)

                response = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.IsReady, payload), StatusResponsePayload)

                busy = response.BusyFlag
                errorCode = CByte(response.ErrorCode)

                ' On timeout the error is written into the response and errorCode is set to 254 so
                ' the loop ends.
                If sw.ElapsedMilliseconds > MAX_TIMEOUT Then
                    log.Warn("WaitForReady: Timeout after 10 minutes")
                    response.SetError(FirmwareUploadErrorCode.UserDefined, MLString.ml_string(890, "Timed out waiting for device."))
                    errorCode = 254
                End If

            Loop Until Not busy Or errorCode <> 0

            ' Any error, from the device or the timeout, is copied into the shared result.
            If errorCode <> 0 Then
                _result.ErrorCode = errorCode
                _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)
            End If

            Return response
        End Function

        ''' <summary>
        ''' Serve the FirmwareUploadCommandsAsync.WaitForComplete
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function WaitForComplete() As StatusResponsePayload
            Dim complete As Boolean = False

            Dim busy As Boolean = True
            Dim errorCode As Byte = 0
            Dim phase As OperationPhase
            Dim response As StatusResponsePayload = Nothing

            Dim payload As New EmptyPayload
            Dim sw As Stopwatch = Stopwatch.StartNew
            Dim MAX_TIMEOUT As Integer = CInt(TimeSpan.FromMinutes(PROGRAMMING_TIMEOUT_MINUTES).TotalMilliseconds)

            _result.Message = MLString.ml_string(93, "Waiting for Device to Complete...")
            WorkerProgressSignal(_result)
            _result.Message = String.Empty
            ' Real-time tasks are paused again before the long programming wait.
            _app.PauseRealTimeTasks()

            Try
                Do
                    System.Threading.Thread.Sleep(WAIT_FOR_COMPLETE_SLEEP)

                    response = TryCast(_app.Connection.FileOperationsCommand(FileOperationCommands.IsReady, payload), StatusResponsePayload)
                    busy = response.BusyFlag
                    errorCode = CByte(response.ErrorCode)
                    phase = response.Phase
                    log.VerboseFormat("Phase: {0}. Busy: {1}. Error: {2}.", phase, busy, errorCode)

                    Select Case errorCode

                        ' Codes 0 and 255 are both treated as no error during this wait.
                        Case 0, 255
                            'This is good.  Do nothing.
                            'If cancel, quit out, but we let the device clean up the operation
                            If errorCode = FirmwareUploadErrorCode.NoError AndAlso phase = OperationPhase.Complete AndAlso busy = False Then
                                'Note that timer thread can send Sync request to the device during this period
                                log.Verbose("Wait 30 seconds for firmware cleanup")
                                System.Threading.Thread.Sleep(Convert.ToInt32(TimeSpan.FromSeconds(30).TotalMilliseconds))
                            End If
                            'It is expected that the corresponding device needs some time to complete any initialization.
                            _result.CurrentPhase = response.Phase
                            ' Each poll reports the phase, so the dialog moves from WritingFlash
                            ' to Complete as the device does.
                            WorkerProgressSignal(_result)
                            If AreWeCancelling() Then
                                Exit Do
                            End If
                        Case Else
                            _result.ErrorCode = errorCode
                            _result.ErrorText = String.Format(MLString.ml_string(87, "***ERROR*** {0}"), response.ErrorText)
                    End Select

                    ' Any other code ends the loop; Continue Do jumps to the Loop Until test,
                    ' where complete is now True.
                    Select Case errorCode
                        Case 0, 255
                            'nothing

                        Case Else
                            complete = True
                            Continue Do
                    End Select

                    ' Finished when the device reports no error and not busy. A timeout is
                    ' recorded only on the returned response, where DoWork's error check reads it.
                    If errorCode = 0 AndAlso busy = False Then
                        complete = True
                    ElseIf sw.ElapsedMilliseconds > MAX_TIMEOUT Then
                        complete = True
                        log.Warn("WaitForComplete: Timeout after 10 minutes")
                        response.SetError(FirmwareUploadErrorCode.UserDefined, MLString.ml_string(889, "Timed out waiting for device programming to complete."))
                    End If

                Loop Until complete

            Finally
                log.VerboseFormat("WaitForComplete: ElapsedTime: {0}", sw.Elapsed.ToString)
                sw.Stop()
                sw = Nothing

            End Try
            Return response
        End Function
#End Region

    End Class
#End Region

#Region "FirmwareStatus Struct"
    ''' <summary>
    ''' Passed to the dialog with every progress report and returned as the worker's final result.
    ''' </summary>
    <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Private Structure FirmwareStatus

        ''' <summary>
        ''' Zero means success; nonzero means failure, for example 254 for a WaitForReady timeout or
        ''' 255 for an exception in DoWork.
        ''' </summary>
        Friend ErrorCode As Byte
        Friend ErrorText As String
        Friend CurrentPhase As OperationPhase
        Friend CurrentPacketNumber As Integer
        Friend TotalNumberPackets As Integer
        Friend Message As String

    End Structure
#End Region

#Region "FirmwareUploadParams Struct"
    ''' <summary>
    ''' Built by the dialog from its caller's arguments and handed to the worker's constructor and
    ''' DoWork.
    ''' </summary>
    Private Structure FirmwareUploadParams
        Friend App As IApplication
        Friend FileName As String
        Friend PacketSize As Integer
    End Structure
#End Region

End Class
