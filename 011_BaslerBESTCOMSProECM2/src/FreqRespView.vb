Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Frequency response test screen: test signal location, magnitude and one or two frequency
''' ranges (low, high, step count), start/stop, progress and the frequency under test, Bode plot
''' and options. A passive view; user actions are raised as events for the controller.
''' </summary>
Public Class FreqRespView
    Inherits BaseSettingsView

    ''' <summary>
    ''' ShowBlockHelp is the only event here that passes a sender and EventArgs, and the help click
    ''' sends the view itself as the sender. The other events carry nothing, so a handler reads the
    ''' entered values back through this view's Friend members.
    ''' </summary>
    Friend Event ShowBlockHelp As EventHandler
    Friend Event ShowBodePlot()
    Friend Event ShowOptions()
    Friend Event StartTest()
    Friend Event StopTest()

    Private WithEvents uiTestSignalLocation As New TestInjectionControl
    ''' <summary>
    ''' The magnitude and range text boxes are Friend, so they can be reached directly. The two step
    ''' boxes are also handed out through GetStep1Control and GetStep2Control.
    ''' </summary>
    Friend WithEvents uiMagnitude As New EZTextBoxBasic With {.Name = "uiMagnitude", .Caption = "Magnitude"}
    Friend WithEvents uiRange1Low As New EZTextBoxBasic With {.Name = "uiRange1Low", .Caption = "Low 1 (Hz)"}
    Friend WithEvents uiRange1High As New EZTextBoxBasic With {.Name = "uiRange1High", .Caption = "High 1 (Hz)"}
    Friend WithEvents uiRange1Steps As New EZTextBoxBasic With {.Name = "uiRange1Steps", .Caption = "Steps 1"}
    Friend WithEvents uiRange2Low As New EZTextBoxBasic With {.Name = "uiRange2Low", .Caption = "Low 2 (Hz)"}
    Friend WithEvents uiRange2High As New EZTextBoxBasic With {.Name = "uiRange2High", .Caption = "High 2 (Hz)"}
    Friend WithEvents uiRange2Steps As New EZTextBoxBasic With {.Name = "uiRange2Steps", .Caption = "Steps 2"}
    ''' <summary>
    ''' The two check boxes are Private, so their state can only be read through TwoRangesActive and
    ''' TwoTransferFunctionsActive.
    ''' </summary>
    Private WithEvents uiTwoRanges As New EZCheckBox With {.Name = "uiTwoRanges", .Caption = "Two Ranges"}
    Private WithEvents uiTwoTransferFunctions As New EZCheckBox With {.Name = "uiTwoTransferFunctions", .Caption = "Two Transfer Functions"}
    Friend WithEvents uiTestFreq As New Label With {.Name = "uiTestFreq", .AutoSize = True}
    Private ReadOnly uiStatus As New Label With {.AutoSize = True}
    ''' <summary>
    ''' The width stays fixed at 200. Maximum is set again on every UpdateTestStatus call, so its
    ''' starting value does not matter.
    ''' </summary>
    Private ReadOnly uiProgress As New ProgressBar With {.Width = 200}
    Private WithEvents uiStart As New Button With {.Text = "Start"}
    Private WithEvents uiStop As New Button With {.Text = "Stop"}
    Private WithEvents uiBodePlot As New Button With {.Text = "Bode Plot", .AutoSize = True}
    Private WithEvents uiOptions As New Button With {.Text = "Options", .AutoSize = True}
    Private WithEvents uiHelp As New Button With {.Text = "?"}
    Private ReadOnly uiSettings As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .AutoScroll = True}

    Public Sub New()
        MyBase.New()
        Me.Name = "FreqRespView"
        Me.Text = ml_string(264, "Frequency Response...")
        ' The buttons get their own auto-sized flow panel so they sit side by side in one row,
        ' inside the top-down settings panel.
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        buttons.Controls.AddRange(New Control() {uiStart, uiStop, uiBodePlot, uiOptions, uiHelp})
        ' uiSettings flows top-down, so the order of this array is the order on screen, from the
        ' test signal location down to the status text.
        uiSettings.Controls.AddRange(New Control() {uiTestSignalLocation, uiMagnitude, uiTwoRanges, uiRange1Low, uiRange1High, uiRange1Steps,
                                                    uiRange2Low, uiRange2High, uiRange2Steps, uiTwoTransferFunctions, buttons, uiTestFreq, uiProgress, uiStatus})
        Me.Controls.Add(uiSettings)
        ' Before any test runs, Start is enabled and Stop is disabled.
        SetScreenToStopped()
    End Sub

    Friend Function GetTestSignalLocationControl() As EZSelectBlockNodeBase
        Return uiTestSignalLocation
    End Function

    Friend Function GetStep1Control() As EZTextBoxBasic
        Return uiRange1Steps
    End Function

    Friend Function GetStep2Control() As EZTextBoxBasic
        Return uiRange2Steps
    End Function

    Friend ReadOnly Property TwoRangesActive As Boolean
        Get
            Return uiTwoRanges.Checked
        End Get
    End Property

    Friend ReadOnly Property TwoTransferFunctionsActive As Boolean
        Get
            Return uiTwoTransferFunctions.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only the second range's three boxes are switched here. Nothing in this class disables the
    ''' first range.
    ''' </summary>
    Friend Sub EnableRange2Fields(ByVal enable As Boolean)
        uiRange2Low.Enabled = enable
        uiRange2High.Enabled = enable
        uiRange2Steps.Enabled = enable
    End Sub

    Friend Sub EnableTransferFunction2Fields(ByVal enable As Boolean)
        ' The Bode plot button stays enabled whenever the two-transfer-functions box is unchecked;
        ' the argument only matters when the box is checked. For example, checked with enable
        ' False disables the button, while unchecked with enable False leaves it enabled.
        uiBodePlot.Enabled = enable OrElse Not TwoTransferFunctionsActive
    End Sub

    Friend Sub SetScreenEnabled(ByVal enable As Boolean)
        ' Every control is a child of uiSettings, including the button row, progress bar and
        ' status. Disabling the panel therefore blocks Start and Stop too, whatever state they
        ' were given. DoEvents processes pending window messages so the change shows before the
        ' caller continues.
        uiSettings.Enabled = enable
        Application.DoEvents()
    End Sub

    Friend Sub SetScreenToStarted()
        ' Start and Stop are always switched as a pair here, so one is on and the other is off.
        Utils.EnablePicButton(uiStart, False)
        Utils.EnablePicButton(uiStop, True)
    End Sub

    Friend Sub SetScreenToStopped()
        Utils.EnablePicButton(uiStart, True)
        Utils.EnablePicButton(uiStop, False)
    End Sub

    ''' <summary>
    ''' Unlike the two methods above, this gives Start and Stop the same state, so both can be
    ''' blocked or both allowed at once.
    ''' </summary>
    Friend Sub SetStartStopEnabled(ByVal enable As Boolean)
        Utils.EnablePicButton(uiStart, enable)
        Utils.EnablePicButton(uiStop, enable)
    End Sub

    ''' <summary>
    ''' Monitoring only changes the button pair; StartMonitoring and StopMonitoring do the same as
    ''' SetScreenToStarted and SetScreenToStopped.
    ''' </summary>
    Friend Sub StartMonitoring()
        SetScreenToStarted()
    End Sub

    Friend Sub StopMonitoring()
        SetScreenToStopped()
    End Sub

    Friend Sub UpdateTestStatus(ByVal curStep As Integer, ByVal total As Integer)
        ' Maximum is kept at 1 or more, and it is set before Value so the clamp on the next line
        ' uses the new maximum. Value is clamped to 0..Maximum because a ProgressBar throws when
        ' Value falls outside Minimum..Maximum. For example, total 0 and curStep 3 give Maximum 1
        ' and Value 1.
        uiProgress.Maximum = Math.Max(total, 1)
        uiProgress.Value = Math.Min(Math.Max(curStep, 0), uiProgress.Maximum)
        ' The text shows the raw arguments, not the clamped ones, so the example above reads "3 /
        ' 0".
        uiStatus.Text = String.Format("{0} / {1}", curStep, total)
    End Sub

    Private Sub uiStart_Click(sender As Object, e As EventArgs) Handles uiStart.Click
        ' StartTest is raised only when Utils.IsPicButtonEnabled reports the button on, which
        ' matches the state set through Utils.EnablePicButton.
        If Utils.IsPicButtonEnabled(uiStart) Then RaiseEvent StartTest()
    End Sub

    Private Sub uiStop_Click(sender As Object, e As EventArgs) Handles uiStop.Click
        If Utils.IsPicButtonEnabled(uiStop) Then RaiseEvent StopTest()
    End Sub

    Private Sub uiBodePlot_Click(sender As Object, e As EventArgs) Handles uiBodePlot.Click
        ' The Bode plot and Options clicks have no such check; they depend only on the button's
        ' own Enabled state.
        RaiseEvent ShowBodePlot()
    End Sub

    Private Sub uiOptions_Click(sender As Object, e As EventArgs) Handles uiOptions.Click
        RaiseEvent ShowOptions()
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

End Class
