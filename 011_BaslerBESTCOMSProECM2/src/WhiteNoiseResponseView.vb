Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' White noise response test screen: test signal location, the noise test's timing (hold time,
''' filter cutoff, sample times), start/stop with progress, and analysis of the recorded data
''' (Bode plot). A passive view; user actions are raised as events for the controller.
''' </summary>
Public Class WhiteNoiseResponseView
    Inherits BaseSettingsView

    ''' <summary>
    ''' Unlike the frequency response screen, every event here is an EventHandler, and the view is
    ''' passed as the sender.
    ''' </summary>
    Friend Event AnalyzeData As EventHandler
    Friend Event ShowBlockHelp As EventHandler
    Friend Event StartTest As EventHandler
    Friend Event StopTest As EventHandler

    Private WithEvents uiTestSignalLocation As New TestInjectionControl
    Private WithEvents uiTwoTransferFunctions As New EZCheckBox With {.Name = "uiTwoTransferFunctions", .Caption = "Two Transfer Functions"}
    ''' <summary>
    ''' These three labels only display values; their text is set through the Update methods, so
    ''' nothing on this screen edits the test timing.
    ''' </summary>
    Private ReadOnly uiCutoffFrequency As New Label With {.AutoSize = True}
    Private ReadOnly uiHoldTime As New Label With {.AutoSize = True}
    Private ReadOnly uiSampleTimes As New Label With {.AutoSize = True}
    ''' <summary>
    ''' Maximum is left at the ProgressBar default of 100, so SetProgress takes a percentage.
    ''' </summary>
    Private ReadOnly uiProgress As New ProgressBar With {.Width = 200}
    Private WithEvents uiStart As New Button With {.Text = "Start"}
    Private WithEvents uiStop As New Button With {.Text = "Stop"}
    Private WithEvents uiBodePlot As New Button With {.Text = "Bode Plot", .AutoSize = True}
    Private WithEvents uiHelp As New Button With {.Text = "?"}
    Private ReadOnly uiSettings As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .AutoScroll = True}

    Public Sub New()
        MyBase.New()
        Me.Name = "WhiteNoiseResponseView"
        Me.Text = ml_string(642, "White Noise Response")
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        buttons.Controls.AddRange(New Control() {uiStart, uiStop, uiBodePlot, uiHelp})
        ' The panel flows top-down, so this order is the on-screen order. The timing labels sit
        ' above the buttons, and the progress bar is last.
        uiSettings.Controls.AddRange(New Control() {uiTestSignalLocation, uiTwoTransferFunctions, uiHoldTime, uiCutoffFrequency, uiSampleTimes, buttons, uiProgress})
        Me.Controls.Add(uiSettings)
        SetScreenToStopped()
    End Sub

    Friend ReadOnly Property TwoTransferFunctionsActive As Boolean
        Get
            Return uiTwoTransferFunctions.Checked
        End Get
    End Property

    Friend Sub EnableTestSignalManualAssignment(ByVal enable As Boolean)
        uiTestSignalLocation.PopupEnabled = enable
    End Sub

    Friend Sub EnableTransferFunction2Fields(ByVal enable As Boolean)
        ' Unlike the method of the same name on the frequency response screen, this switches the
        ' check box itself, not the Bode plot button.
        uiTwoTransferFunctions.Enabled = enable
    End Sub

    Friend Sub EnableBodePlot(ByVal enable As Boolean)
        uiBodePlot.Enabled = enable
    End Sub

    Friend Sub SetProgress(ByVal percentDone As Integer)
        ' The value is clamped into 0..Maximum to avoid the ProgressBar's out-of-range exception.
        ' For example, 150 shows as 100 and -5 shows as 0.
        uiProgress.Value = Math.Min(Math.Max(percentDone, 0), uiProgress.Maximum)
    End Sub

    Friend Sub SetScreenEnabled(ByVal enable As Boolean)
        ' Only these two controls are switched. The buttons, labels and progress bar keep their
        ' state, so Start and Stop stay under the control of the SetScreenTo methods. DoEvents
        ' lets the change paint right away.
        uiTestSignalLocation.Enabled = enable
        uiTwoTransferFunctions.Enabled = enable
        Application.DoEvents()
    End Sub

    Friend Sub SetScreenToStarted()
        Utils.EnablePicButton(uiStart, False)
        Utils.EnablePicButton(uiStop, True)
    End Sub

    Friend Sub SetScreenToStopped()
        Utils.EnablePicButton(uiStart, True)
        Utils.EnablePicButton(uiStop, False)
    End Sub

    ''' <summary>
    ''' This gives Start and Stop the same state, unlike the paired switch in SetScreenToStarted and
    ''' SetScreenToStopped.
    ''' </summary>
    Friend Sub SetStartStopEnabled(ByVal enable As Boolean)
        Utils.EnablePicButton(uiStart, enable)
        Utils.EnablePicButton(uiStop, enable)
    End Sub

    Friend Sub StartMonitoring()
        SetScreenToStarted()
    End Sub

    Friend Sub StopMonitoring()
        SetScreenToStopped()
    End Sub

    Friend Sub UpdateCutoffFrequency(ByVal frequency As String)
        uiCutoffFrequency.Text = frequency
    End Sub

    Friend Sub UpdateHoldTime(ByVal holdTime As String)
        uiHoldTime.Text = holdTime
    End Sub

    Friend Sub UpdateSampleTimes(ByVal sampleTime As String, ByVal testDuration As String)
        ' Both strings are shown as given, joined as "sample / duration".
        uiSampleTimes.Text = String.Format("{0} / {1}", sampleTime, testDuration)
    End Sub

    Private Sub uiStart_Click(sender As Object, e As EventArgs) Handles uiStart.Click
        ' The view raises StartTest only when the button reports on through
        ' Utils.IsPicButtonEnabled.
        If Utils.IsPicButtonEnabled(uiStart) Then RaiseEvent StartTest(Me, e)
    End Sub

    Private Sub uiStop_Click(sender As Object, e As EventArgs) Handles uiStop.Click
        If Utils.IsPicButtonEnabled(uiStop) Then RaiseEvent StopTest(Me, e)
    End Sub

    Private Sub uiBodePlot_Click(sender As Object, e As EventArgs) Handles uiBodePlot.Click
        ' The Bode plot button raises AnalyzeData without a check, relying on the Enabled state
        ' set by EnableBodePlot.
        RaiseEvent AnalyzeData(Me, e)
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

End Class
