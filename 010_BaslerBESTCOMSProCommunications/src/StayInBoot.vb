' A form that keeps sending a stay-in-boot command to a device on a background worker until the
' device accepts it or the user stops. Initialize must run before Send is clicked, because the
' click handler reads _connParms. Initialize also turns off retries and bridge connect. Send sets
' a 50 ms receive timeout and starts the worker. Progress events enable Stop once the connection
' is made, and the done event restores the buttons and closes the form on success. Stop, Exit and
' form closing each stop the worker if one was started.
Imports Basler.BESTCOMSPro.Utilities.Worker
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.Events

Friend Class StayInBoot

	'Requires Modbus UnitID, BaudRate, NodeAddress
	Private _connParms As IConnectionParms
	Private Sub StayInBoot_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If _asyncManager IsNot Nothing Then
			_asyncManager.StopWorker()
		End If
	End Sub
	Private _sendRunning As Boolean = False
	Private WithEvents _asyncManager As AsyncManager(Of SendThreadProgress, Boolean)

	Friend Enum SendThreadState
		Initializing
		Connecting
		Searching
	End Enum
	Friend Structure SendThreadProgress
		Dim CanCancel As Boolean
		Dim State As SearchThreadState
	End Structure
	Friend Structure SendThreadParams
		Dim ConnParms As IConnectionParms
	End Structure
	Friend Class SendThread
		Inherits WorkerBase(Of SendThreadParams, SendThreadProgress, Boolean)

		Public Sub New(sendParams As SendThreadParams)
			MyBase.New(sendParams)
		End Sub

		Protected Overrides Function DoWork(sendParams As SendThreadParams) As Boolean
			Dim stayInBootSuccess As Boolean = False
			Dim prog As New SendThreadProgress With {.CanCancel = False, .State = SearchThreadState.Connecting}
			Me.WorkerProgressSignal(prog)
			Using modbusConn As New ModbusConnection(sendParams.ConnParms)
				modbusConn.Connect()
				prog.CanCancel = True
				prog.State = SearchThreadState.Searching
				Me.WorkerProgressSignal(prog)
				' The loop has no attempt limit: it repeats until StayInBootCommand returns True
				' or a stop is requested, and an exception only traces the message and tries
				' again.
				Do
					Try
						modbusConn.Valid = True
						If modbusConn.StayInBootCommand() = True Then
							stayInBootSuccess = True
							Exit Do
						End If
					Catch ex As Exception
						Trace.TraceInformation(ex.Message & vbCrLf & ex.StackTrace)
					End Try

					If Me.InterruptionRequested Then
						Exit Do
					End If

					Me.WorkerProgressSignal(prog)
				Loop
				modbusConn.Dispose()
			End Using

			Return stayInBootSuccess
		End Function
	End Class

	Public Sub Initialize(ConnParms As IConnectionParms)
		_connParms = ConnParms
		_connParms.AllowRetries = False
		_connParms.IsBridgeConnect = False
		uiStopCmds.Enabled = False
	End Sub

	Private Sub uiSendCmds_Click(sender As System.Object, e As System.EventArgs) Handles uiSendCmds.Click
		_sendRunning = True
		uiExit.Enabled = False
		uiStopCmds.Enabled = True
		uiSendCmds.Enabled = False
		' The short timeout means each attempt that gets no reply gives up after 50 ms, so the
		' loop sends the command again quickly.
		_connParms.ReceiveTimeout = TimeSpan.FromMilliseconds(50)
		Dim sendParams As New SendThreadParams With {.ConnParms = _connParms}

		_asyncManager = New AsyncManager(Of SendThreadProgress, Boolean)("id2", New SendThread(sendParams))
		_asyncManager.StartWorker(True)

	End Sub

	Private Sub uiStopCmds_Click(sender As System.Object, e As System.EventArgs) Handles uiStopCmds.Click
		If _asyncManager IsNot Nothing Then
			_asyncManager.StopWorker()
		End If

		uiStopCmds.Enabled = False
		uiExit.Enabled = True
	End Sub

	Private Sub uiExit_Click(sender As System.Object, e As System.EventArgs) Handles uiExit.Click
		If _asyncManager IsNot Nothing Then
			_asyncManager.StopWorker()
		End If
		Me.Close()
	End Sub

	Private Sub _asyncManager_WorkerProgress(sender As Object, e As WorkerProgressEventArgs(Of SendThreadProgress)) Handles _asyncManager.WorkerProgress
		If e.ProgressData.CanCancel Then
			uiStopCmds.Enabled = True
		End If
	End Sub

	Private Sub _asyncManager_WorkerDone(sender As Object, e As WorkerDoneEventArgs(Of Boolean)) Handles _asyncManager.WorkerDone
		uiSendCmds.Enabled = True
		uiStopCmds.Enabled = False
		uiExit.Enabled = True
		' Result is True only when StayInBootCommand succeeded; after a stop or failure the form
		' stays open and Send can be clicked again.
		If e.Result = True Then
			Me.Close()
		End If
		_sendRunning = False
	End Sub
End Class
