' Drives a sync gauge by polling output port 7 of the MET_SYNC block on a background worker and
' passing each reading to the view. RefreshThread registers the port with the real-time task,
' reads its online float every 20 ms and reports it as progress until interrupted, then
' unregisters the port. The controller's AsyncManager relays that progress to the handler that
' binds it to the gauge. The worker is created only if the app is connected at initialization. It
' runs only in ProgramIdle or OperationalIdle and is stopped on plugin close, view close, destroy
' or any other device state.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.Events
Imports Basler.BESTCOMSPro.Utilities.Worker

Public Class SyncPanelController : Inherits BaseEZMeterController
	Private Class RefreshThread : Inherits WorkerBase(Of IApplication, Single, Single)

		Private Const BLOCK_NAME As String = "MET_SYNC"
		Private Const PORT_NUM As Integer = 7
		'20 ms sleep time before updating the Gauge
		Private Const SLEEP_INTERVAL As Integer = 20

		'Constructor and destructor
		Public Sub New(args As IApplication)
			MyBase.New(args)
		End Sub

		Protected Overrides Function DoWork(args As IApplication) As Single
			' Stays 0 and is returned at once if the block is missing, unassigned online, or lacks
			' the port, so no polling happens in those cases.
			Dim syncPhasing As Single = 0

			Dim pBlock As Basler.BESTCOMSPro.ccTool.App.IBlock = args.BlockList.GetBlock(BLOCK_NAME)
			If pBlock IsNot Nothing Then
				If pBlock.get_IsAssigned(ConfigType.Online) Then
					Dim pPort As ccTool.App.IBlockIO = pBlock.GetPort(PORT_NUM, PortType.Output)
					If pPort IsNot Nothing Then
						' While polling, the metering ports job refreshes the port's online value from the device.
						args.RealTimeTask.AddPort(BLOCK_NAME, PORT_NUM, PortType.Output)
						Do While Not InterruptionRequested
							syncPhasing = pPort.GetCurrentValue(ConfigType.Online).FloatValue
							WorkerProgressSignal(syncPhasing)

							System.Threading.Thread.Sleep(SLEEP_INTERVAL)
						Loop
						args.RealTimeTask.RemovePort(BLOCK_NAME, PORT_NUM, PortType.Output)
					End If
				End If
			End If

			' The worker's result is the last sample read before interruption.
			Return syncPhasing
		End Function
	End Class
	Private WithEvents _refreshWorker As AsyncManager(Of Single, Single)
	''' <summary>
	''' Last seen device state, kept so StateChanged can tell when the device enters an idle state
	''' rather than staying in one.
	''' </summary>
	Private _currentState As ccTool.DeviceState = ccTool.DeviceState.NotConnected

	Public Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
		MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
		If app.IsConnected Then
			_refreshWorker = New AsyncManager(Of Single, Single)("SyncPanel", New RefreshThread(app))
			_currentState = app.DeviceState.State
			StartWorker()
		End If
	End Sub

	Public Overrides Sub Destroy()
		MyBase.Destroy()
		StopWorker()
		If _refreshWorker IsNot Nothing Then
			_refreshWorker.Dispose()
			_refreshWorker = Nothing
		End If
	End Sub

	Private Sub StartWorker()
           ' The busy check stops a second polling loop from starting while one is still running.
           If _refreshWorker IsNot Nothing AndAlso Not _refreshWorker.IsWorkerBusy Then
               ' Genset Operational or Idle
               If App.DeviceState.State = ccTool.DeviceState.ProgramIdle OrElse
                       App.DeviceState.State = ccTool.DeviceState.OperationalIdle Then
                   _refreshWorker.StartWorker(True)
               End If
           End If
       End Sub

	Private Sub StopWorker()
		If _refreshWorker IsNot Nothing Then
			' Waits for DoWork to leave its loop, so the port is unregistered before the caller
			' continues.
			_refreshWorker.StopWorkerAndWait()
		End If
	End Sub

	Private Sub SyncPanelController_PluginClosing() Handles MyBase.PluginClosing
		StopWorker()
	End Sub

	Private Sub SyncPanelController_StateChanged(ByVal newState As ccTool.App.ControllerState) Handles MyBase.StateChanged
		Select Case newState.State
			Case ccTool.DeviceState.OperationalIdle, ccTool.DeviceState.ProgramIdle
				' Only a move into an idle state from a non-idle one restarts polling. A switch
				' between ProgramIdle and OperationalIdle leaves the running worker alone.
				If _currentState <> ccTool.DeviceState.ProgramIdle AndAlso
							_currentState <> ccTool.DeviceState.OperationalIdle Then
					StartWorker()
				End If
			Case Else
				StopWorker()
		End Select

		' Updated after the switch so the comparison above sees the previous state.
		_currentState = newState.State
	End Sub

	Private Sub SyncPanelController_ViewClosing() Handles MyBase.ViewClosing
		StopWorker()
	End Sub

	Private Sub _refreshWorker_WorkerDone(sender As Object, e As Events.WorkerDoneEventArgs(Of Single)) Handles _refreshWorker.WorkerDone
		If e.Exception IsNot Nothing Then
			EventUtils.AddExceptionToEventLog(e.Exception, True)
		Else
			Diagnostics.Trace.WriteLine(String.Format("{0} - Sync Guage value is {1}", DateTime.Now.ToString(DateTimeUtils.GetGeneralFormatWithMsec()), e.Result))
		End If
	End Sub

	Private Sub _refreshWorker_WorkerProgress(sender As Object, e As Events.WorkerProgressEventArgs(Of Single)) Handles _refreshWorker.WorkerProgress
		'Not really sure how the event data could be null, but was unable to reproduce an event to log the error but understand the exception
		If e IsNot Nothing Then
			' Progress can arrive while or after the view closes, so a disposing or disposed view
			' is skipped rather than bound.
			If Me.View IsNot Nothing AndAlso Not Me.View.IsDisposing AndAlso Not CType(Me.View, Control).IsDisposed Then
				CType(Me.View, SyncPanelView).BindGuageValue(e.ProgressData)
			End If
		End If
	End Sub
End Class
