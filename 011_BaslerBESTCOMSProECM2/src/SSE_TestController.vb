''' <summary>
''' Tracks a frequency-response test as a small state machine built on the running and aborted flags
''' of an SSE_LogicBlock. StartTest, StopTest and Reset only move the local state through
''' ChangeState and never signal the device. GetState polls the block and moves the state forward. A
''' test started from Idle goes to WaitForStart, then to TestInProgress once the block runs, then to
''' Completed or Aborted when it stops. Running covers block activity that was not requested through
''' StartTest. Callers must poll GetState, or IsIdle, to see these transitions, and Completed and
''' Aborted persist until a command clears them.
''' </summary>
Friend Class SSE_TestController

#Region "State Controlling"

       '!!!!!! Keep in sync with Sse_tester.cpp STATE_TABLE twe_states !!!!!!
       Private _state As IFrequencyResponseApp.TestState = IFrequencyResponseApp.TestState.Idle

	''' <summary>
	''' Bound to the online configuration, so the running and aborted flags reflect the connected
	''' device.
	''' </summary>
	Private _sse As SSE_LogicBlock

	Public Sub New(ByVal app As MainLibrary.IApplication)
		_sse = New SSE_LogicBlock(app, Utilities.ConfigType.Online)
	End Sub

	Property ActiveTest As IFrequencyResponseApp.TestType = IFrequencyResponseApp.TestType.None

	''' <summary>
	''' Updates _state as a side effect of reading it, so each call may advance one step. Completed
	''' and Aborted have no case here and are returned unchanged.
	''' </summary>
	Public Function GetState() As IFrequencyResponseApp.TestState

		Select Case _state
			Case IFrequencyResponseApp.TestState.Idle
                   If _sse.IsRunning() Then
                       _state = IFrequencyResponseApp.TestState.Running
                   End If
			Case IFrequencyResponseApp.TestState.Running
                   If Not _sse.IsRunning() Then
                       _state = IFrequencyResponseApp.TestState.Idle            'Transition from "RUNNING back to IDLE
                   End If

               Case IFrequencyResponseApp.TestState.WaitForStart
                   If _sse.IsRunning() Then
                       _state = IFrequencyResponseApp.TestState.TestInProgress
                   End If
			Case IFrequencyResponseApp.TestState.TestInProgress
                   If Not _sse.IsRunning() Then
                       ' The block's aborted flag is the only thing that separates an aborted run
                       ' from a completed one once it stops running.
                       If _sse.IsAborted() Then
                           _state = IFrequencyResponseApp.TestState.Aborted
                       Else
                           _state = IFrequencyResponseApp.TestState.Completed
                       End If
                   End If
		End Select
		Return _state
	End Function

	Public Function IsActive(ByVal type As IFrequencyResponseApp.TestType) As Boolean
		Return ActiveTest = type
	End Function

	''' <summary>
	''' Goes through GetState, so asking whether the test is idle can also move Running back to
	''' Idle.
	''' </summary>
	Public Function IsIdle() As Boolean
		Return GetState() = IFrequencyResponseApp.TestState.Idle
	End Function

	Public Sub Reset()
		ActiveTest = IFrequencyResponseApp.TestType.None
		ChangeState(StateCommand.Reset)
	End Sub

	''' <summary>
	''' ActiveTest is set even when the state is not Idle, although in that case ChangeState leaves
	''' the state unchanged.
	''' </summary>
	Public Sub StartTest(type As IFrequencyResponseApp.TestType)
		ActiveTest = type
		ChangeState(StateCommand.Start)
	End Sub

	Public Sub StopTest()
		ChangeState(StateCommand.Abort)
	End Sub

	Private Enum StateCommand
		Start
		Abort
		Reset
	End Enum

	Private Sub ChangeState(command As StateCommand)
           Select Case command
               Case StateCommand.Start
                   If _state = IFrequencyResponseApp.TestState.Idle Then
                       _state = IFrequencyResponseApp.TestState.WaitForStart
                   End If

               ' Abort outside a pending or active test clears to Idle. For example, calling
               ' StopTest a second time after Aborted, or once after Completed, returns the state
               ' to Idle.
               Case StateCommand.Abort
                   If _state = IFrequencyResponseApp.TestState.WaitForStart Or _
                           _state = IFrequencyResponseApp.TestState.TestInProgress Then
                       _state = IFrequencyResponseApp.TestState.Aborted
                   Else
                       _state = IFrequencyResponseApp.TestState.Idle
                   End If

               Case StateCommand.Reset
                   _state = IFrequencyResponseApp.TestState.Idle

           End Select
       End Sub
#End Region

End Class
