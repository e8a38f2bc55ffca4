' Drives a frequency response test screen: it collects two frequency ranges, step counts and a
' magnitude, starts the test on an SSE_LogicBlock, and shows progress and results. InitCustom
' casts the view and application, and InitEZLibrary builds the block on the tester's test
' controller and fits both step fields with a shared validator. When the user presses Start,
' StartTest hands the view's values to TestFrequency. TestFrequency wraps them in TestArguments
' and shows a wait dialog that runs StartFrequencyTest to load the block and start it.
' UpdateScreen polls the tester's state to enable or disable the screen, follow progress, and
' announce completion or abort. The batch-assignment pair around the start stops monitoring and
' ends with a fresh UpdateScreen.
Imports System.Diagnostics.CodeAnalysis
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class FreqRespController
  Inherits BaseTestInjectionController

#Region "    Class Attributes "
  Private WithEvents _frView As FreqRespView
  Private _sseBlock As SSE_LogicBlock = Nothing
  Private _sseTester As IFrequencyResponseApp

  ''' <summary>
  ''' Carries the seven user values from the view to StartFrequencyTest through the wait view's
  ''' object argument.
  ''' </summary>
  Private Class TestArguments
    Public Property Range1_LowFrequency As Single

    Public Property Range1_HighFrequency As Single

    Public Property Range1_StepCount As Integer

    Public Property Range2_LowFrequency As Single

    Public Property Range2_HighFrequency As Single

    Public Property Range2_StepCount As Integer

    Public Property Magnitude As Single
  End Class

  ''' <summary>
  ''' Upper limit on the combined step count of both ranges, enforced by StepCustomValidator.
  ''' </summary>
  Private Const MAXNUMPOINTS As Integer = 400
#End Region

#Region " Constructors "
  Public Sub New()
    MyBase.New()
  End Sub
#End Region

#Region " Overrides from Base Controller "
  ''' <summary>
  ''' The view and tester are assigned before the base initialization runs, and DirectCast throws if
  ''' either has a different type.
  ''' </summary>
  Protected Overrides Sub InitCustom()
    _frView = DirectCast(View, FreqRespView)
    _sseTester = DirectCast(App, IFrequencyResponseApp)

    MyBase.InitCustom()
    AutoRefreshEnabled = True
  End Sub

  Protected Overrides Sub InitEZLibrary()
    ConfigurationType = Utilities.ConfigType.Gen6
    ' The block is bound to the tester's SSE_TestController and this view's name, and _sseBlock
    ' keeps a typed reference to it.
    DxBlock = New SSE_LogicBlock(App, ConfigurationType, _sseTester.SSE_TestController, View.Name)
    _sseBlock = DirectCast(DxBlock, SSE_LogicBlock)

    MyBase.InitEZLibrary()

    ' Both step fields share one validator, so editing either one checks their sum.
    Dim step1 = _frView.GetStep1Control
    step1.CustomValidator = AddressOf StepCustomValidator

    Dim step2 = _frView.GetStep2Control
    step2.CustomValidator = AddressOf StepCustomValidator
  End Sub

  Protected Overrides Sub OnEndInitialization()
    MyBase.OnEndInitialization()
    ' This handler is added here and removed again in Destroy.
    AddHandler _frView.ShowBlockHelp, AddressOf OnShowBlockHelp
  End Sub

  ''' <summary>
  ''' Updates the screen and view controls
  ''' </summary>
  ''' <remarks></remarks>
  <SuppressMessage("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>
  <SuppressMessage("Microsoft.Performance", "CA1804:RemoveUnusedLocals", MessageId:="DeviceEnabled")>
  Protected Overrides Sub UpdateScreen()
    If View IsNot Nothing AndAlso View.IsDisposing = False AndAlso View.IsDisposed = False Then
      MyBase.UpdateScreen()
      Dim freqRespView = _frView

      ' A screen that cannot be edited is fully disabled, whatever state the test is in.
      If Not IsScreenEditable Then
        freqRespView.SetScreenEnabled(False)
        freqRespView.SetStartStopEnabled(False)
        Exit Sub
      End If

      Select Case _sseTester.GetState()
        Case IFrequencyResponseApp.TestState.Idle
          SetScreenEnabled(True)
          freqRespView.StopMonitoring()

        Case IFrequencyResponseApp.TestState.Running
          SetScreenEnabled(False)
          freqRespView.StopMonitoring()

        Case IFrequencyResponseApp.TestState.TestInProgress
          SetScreenEnabled(False)

          ' Progress is only followed when the active test is a frequency response; for any other
          ' test type, monitoring stays off.
          If _sseTester.IsActive(IFrequencyResponseApp.TestType.FrequencyResponse) Then
            freqRespView.StartMonitoring()
            UpdateOutputValues(False)
          Else
            freqRespView.StopMonitoring()
          End If

        Case IFrequencyResponseApp.TestState.WaitForStart
          SetScreenEnabled(False)

        Case IFrequencyResponseApp.TestState.Aborted
          freqRespView.StopMonitoring()

          ' For the frequency response test, the block is reset for a new run and the user is told
          ' the test was aborted; otherwise the screen is simply re-enabled.
          If _sseTester.IsActive(IFrequencyResponseApp.TestType.FrequencyResponse) Then
            _sseBlock.ResetToStartTest()
            CustomMessageBoxController.ShowMessage(View, MLString.ml_string(327, "Test aborted by user."), "", MLString.ml_string(264, "Frequency Response..."), MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            SetScreenEnabled(True)
          End If

        Case IFrequencyResponseApp.TestState.Completed
          freqRespView.StopMonitoring()

          If _sseTester.IsActive(IFrequencyResponseApp.TestType.FrequencyResponse) Then
            _sseBlock.ResetToStartTest()
            CustomMessageBoxController.ShowMessage(View, MLString.ml_string(326, "Test completed."), "", MLString.ml_string(264, "Frequency Response..."), MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            SetScreenEnabled(True)
          End If
      End Select

      ' The signal location popup is available only at security level 4 and above.
      freqRespView.GetTestSignalLocationControl.PopupEnabled = (App.SecurityLevel > 3)
      ' The range 2 and second transfer function fields follow the view's flags on every update.
      freqRespView.EnableRange2Fields(freqRespView.TwoRangesActive)
      freqRespView.EnableTransferFunction2Fields(freqRespView.TwoTransferFunctionsActive)
    End If
  End Sub

  Public Overrides Sub Destroy()
    RemoveHandler _frView.ShowBlockHelp, AddressOf OnShowBlockHelp
    MyBase.Destroy()
  End Sub
#End Region

#Region " View Event handlers "
  Private Sub _frView_Shown(sender As Object, e As EventArgs) Handles _frView.Shown
    With _frView
      ' When the view is shown, its fields are filled with the block's current parameters,
      ' converted to text.
      .uiMagnitude.DXSetValue(Me._sseBlock.Magnitude.ToString)
      .uiRange1Low.DXSetValue(Me._sseBlock.Frequency1Low.ToString)
      .uiRange1High.DXSetValue(Me._sseBlock.Frequency1High.ToString)
      .uiRange1Steps.DXSetValue(Me._sseBlock.Frequency1StepCount.ToString)
      .uiRange2Low.DXSetValue(Me._sseBlock.Frequency2Low.ToString)
      .uiRange2High.DXSetValue(Me._sseBlock.Frequency2High.ToString)
      .uiRange2Steps.DXSetValue(Me._sseBlock.Frequency2StepCount.ToString)
    End With
  End Sub

  Private Sub OnShowBlockHelp(sender As Object, e As EventArgs)
    Dim block = App.BlockList.GetBlock(Me._sseBlock.BlockName)
    If block IsNot Nothing Then
      Dim screen As New BlockHelpView
      screen.Show(View, App, block.BlockName) 'Instanced View
    End If
  End Sub

  Private Sub StartTest() Handles _frView.StartTest
    With _frView
      .SetScreenEnabled(False)
      .SetScreenToStarted()

      TestFrequency(.uiRange1Low.Value, .uiRange1High.Value, .uiRange1Steps.Value, .uiRange2Low.Value, .uiRange2High.Value, .uiRange2Steps.Value, .uiMagnitude.Value)
    End With
  End Sub

  Private Sub StopTest() Handles _frView.StopTest
    Log.Info("Stop Frequency Response test")
    ' Abort only asks the block to stop; UpdateScreen later sees the Aborted state and shows the
    ' message.
    _sseBlock.Abort()
    _frView.StopMonitoring()
  End Sub

  Private Sub UpdateOutputValues(Optional ByVal deviceQry As Boolean = False)
    Dim testFreq As String = String.Empty
    Dim meas_testFreqHz As String = String.Empty
    Dim measurement As String = String.Empty
    Dim unitID As String = String.Empty
    _sseBlock.GetOutputVals(testFreq, measurement, unitID, deviceQry)

    ' The frequency is shown with four decimals, so "60" appears as "60.0000".
    _frView.uiTestFreq.Text = String.Format("{0:N4}", CDbl(testFreq))

    ' The total counts range 2 only when it is enabled: with 100 and 50 steps the total is 150, or
    ' 100 without range 2.
    Dim curStep As Integer = Me._sseBlock.GetCompletedStepCount()
    Dim total As Integer = Me._sseBlock.Frequency1StepCount

    If Me._sseBlock.IsSecondRangeEnabled Then
      total += Me._sseBlock.Frequency2StepCount
    End If

    _frView.UpdateTestStatus(curStep, total)
  End Sub

  Private Sub BeginBatchAssignmentUpdate()
    App.BeginBatchAssignmentUpdate()
    _frView.StopMonitoring()
  End Sub

  Private Sub EndBatchAssignmentUpdate()
    App.EndBatchAssignmentUpdate()
    ' After the batch ends, the screen is brought back in line with the tester's state.
    UpdateScreen()
  End Sub

  ''' <summary>
  ''' Enabling shows the stopped layout, and disabling shows the started layout.
  ''' </summary>
  Private Sub SetScreenEnabled(ByVal enable As Boolean)
    With _frView
      .SetScreenEnabled(enable)

      If enable Then
        .SetScreenToStopped()
      Else
        .SetScreenToStarted()
      End If
    End With
  End Sub

  Private Sub ShowBodePlot() Handles _frView.ShowBodePlot
    App.OpenAttentionView("SSE")
  End Sub

  Private Sub ShowOptions() Handles _frView.ShowOptions
    Dim ctrl As New BaseEZSettingsController
    Dim title = MLString.ml_string(86, "Options")
    ' The options dialog gets its own new SSE_LogicBlock, and the temporary controller is
    ' destroyed after the dialog is disposed.
    Using frmOptions = DirectCast(ctrl.CreateEZView(App, GetType(FreqRespViewOptions).Name, title, New SSE_LogicBlock(App, ConfigurationType)), FreqRespViewOptions)
      frmOptions.ShowDialog()
    End Using
    ctrl.Destroy()
  End Sub
#End Region

#Region " Custom View settings steps "
  Private Function StepCustomValidator(ByVal sender As Object, ByRef errmsg As String) As Boolean
    Dim mStep1 = _frView.GetStep1Control
    Dim mStep2 = _frView.GetStep2Control

    ' The sum is only checked when both values are numeric. For example, 250 + 200 = 450 is
    ' rejected, while 200 + 200 = 400 is allowed.
    If IsNumeric(mStep1.Value) And IsNumeric(mStep2.Value) Then
      If CType(mStep1.Value, Integer) + CType(mStep2.Value, Integer) > MAXNUMPOINTS Then
        errmsg = MLString.ml_string(263, "Error: Step1 + Step2 cannot exceed ") & MAXNUMPOINTS.ToString()
        Return False
      End If
    End If

    Return True
  End Function
#End Region

#Region "  View Action Helper Functions "
  Private Sub TestFrequency(ByVal R1Low As Single, ByVal R1High As Single, ByVal R1StepCount As Integer, ByVal R2Low As Single, ByVal R2High As Single, ByVal R2StepCount As Integer, ByVal mag As Single)
    Dim args As New TestArguments() With {.Range1_LowFrequency = R1Low, .Range1_HighFrequency = R1High, .Range1_StepCount = R1StepCount, .Range2_LowFrequency = R2Low, .Range2_HighFrequency = R2High, .Range2_StepCount = R2StepCount, .Magnitude = mag}

    Try
      ' Starting the batch inside the Try means the Finally always ends it and refreshes the
      ' screen.
      BeginBatchAssignmentUpdate()

      Using waitView As New WaitView(View)
        waitView.Initialize(MLString.ml_string(264, "Frequency Response..."), MLString.ml_string(265, "Starting Frequency Test..."), "*EMPTY*", False, 100, 1, True, AddressOf StartFrequencyTest, args)
        waitView.UseWaitCursor = True
        waitView.ShowDialog(View)
      End Using
    Catch ex As Exception
      Log.Error(ex)
    Finally
      EndBatchAssignmentUpdate()
    End Try
  End Sub

  ''' <summary>
  ''' Runs under the wait dialog. It always calls closeFormDelegate, even when args is not a
  ''' TestArguments or the start throws, so the dialog closes.
  ''' </summary>
  Private Sub StartFrequencyTest(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitview As IStatusView, ByVal args As Object)
    Dim tArgs = TryCast(args, TestArguments)

    If tArgs IsNot Nothing Then
      Try
        Log.Info("Start Frequency Response test")

        With Me._sseBlock
          ' The block is reset before the new parameters are set, and it is only started after all
          ' seven are in place.
          .ResetToStartTest()
          .Magnitude = tArgs.Magnitude
          .Frequency1Low = tArgs.Range1_LowFrequency
          .Frequency1High = tArgs.Range1_HighFrequency
          .Frequency1StepCount = tArgs.Range1_StepCount
          .Frequency2Low = tArgs.Range2_LowFrequency
          .Frequency2High = tArgs.Range2_HighFrequency
          .Frequency2StepCount = tArgs.Range2_StepCount
          .Start_FrequencyResponse()
        End With
      Catch ex As Exception
        Log.Error(ex)
      End Try
    End If

    closeFormDelegate.Invoke()
  End Sub
#End Region

#Region " Screen Rules "
  Protected Overrides Sub InitScreenRules()
    MyBase.InitScreenRules()
    ' The screen is disabled when the device is not connected, its blocks must exist with valid
    ' versions in the current configuration, and it becomes read-only when the device is not
    ' executing the application or its blocks.
    _ezsettingsrules.AddRule_IfNotConnectedDisableScreen()
    _ezsettingsrules.AddRule_ViewBlocksExistInCurrentConfiguration()
    _ezsettingsrules.AddRule_AreViewBlockVersionsValidInCurrentConfiguration()
    _ezsettingsrules.AddRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly()
  End Sub

#End Region

End Class
