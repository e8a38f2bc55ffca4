' A user control for editing lead and lag time constants for four phases, whose button handlers
' delegate loading, saving and plotting to an IPhaseCompensationController. Values enter the
' screen through UpdateTimeConstantsOnScreen, either from the controller at Initialize or from a
' load action. They leave the screen through UpdateTimeConstantsInController, and only after
' TimeConstantsAreNumeric accepts all eight boxes. Initialize must run before any click, since
' every handler uses the stored controller.
Imports Basler.BESTCOMSPro.CustomControls
Friend Class PhaseCompensationControl

    ''' <summary>
    ''' Set only by Initialize; every event handler dereferences it without a null check.
    ''' </summary>
    Private _controller As IPhaseCompensationController

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Setting uiEnable.Checked here can raise uiEnable_CheckedChanged when the value changes,
    ''' which writes the flag back and calls OnShowPlots. The PSS load and save buttons are enabled
    ''' only when the controller reports HasPSS.
    ''' </summary>
    Public Sub Initialize(controller As IPhaseCompensationController)

        'Save controller
        _controller = controller


        'Make sure all the text boxes can accept text so we don't 
        'have to initialize each one with a value.
        uiPhs1Lead.IsValidObject = True
        uiPhs1Lag.IsValidObject = True

        uiPhs2Lead.IsValidObject = True
        uiPhs2Lag.IsValidObject = True

        uiphs3Lead.IsValidObject = True
        uiphs3Lag.IsValidObject = True

        uiPhs4Lead.IsValidObject = True
        uiPhs4Lag.IsValidObject = True

        UpdateTimeConstantsOnScreen(controller.TimeConstants)


        'update screen 
        uiEnable.Checked = controller.ShowPhaseCompensationCurves

        uiLoadFromPSS.Enabled = _controller.HasPSS
        uiSaveToPSS.Enabled = _controller.HasPSS
        uiPhaseCompPanel.Enabled = _controller.ShowPhaseCompensationCurves

    End Sub

   
    ''' <summary>
    ''' Builds a new TimeConstants from each box's DeviceData, whereas
    ''' UpdateTimeConstantsInController reads the Text of the same boxes.
    ''' </summary>
    Public Function GetTimeConstants() As TimeConstants
        Return New TimeConstants() With { _
            .Phase1 = New TimeConstant(Me.uiPhs1Lead.DeviceData, uiPhs1Lag.DeviceData), _
            .Phase2 = New TimeConstant(Me.uiPhs2Lead.DeviceData, uiPhs2Lag.DeviceData), _
            .Phase3 = New TimeConstant(Me.uiPhs3Lead.DeviceData, uiPhs3Lag.DeviceData), _
            .Phase4 = New TimeConstant(Me.uiPhs4Lead.DeviceData, uiPhs4Lag.DeviceData)}
    End Function

    ''' <summary>
    ''' Writes into the object returned by _controller.TimeConstants and never assigns it back, so
    ''' the controller sees the edits only through that returned object. CDbl throws on text that is
    ''' not a number, which is why every caller checks TimeConstantsAreNumeric first.
    ''' </summary>
    Private Sub UpdateTimeConstantsInController()
        Dim timeConstants As TimeConstants
        timeConstants = _controller.TimeConstants

        timeConstants.Phase1.Lead = CDbl(uiPhs1Lead.Text)
        timeConstants.Phase1.Lag = CDbl(uiPhs1Lag.Text)

        timeConstants.Phase2.Lead = CDbl(uiPhs2Lead.Text)
        timeConstants.Phase2.Lag = CDbl(uiPhs2Lag.Text)

        timeConstants.Phase3.Lead = CDbl(uiPhs3Lead.Text)
        timeConstants.Phase3.Lag = CDbl(uiPhs3Lag.Text)

        timeConstants.Phase4.Lead = CDbl(uiPhs4Lead.Text)
        timeConstants.Phase4.Lag = CDbl(uiPhs4Lag.Text)
    End Sub

    ''' <summary>
    ''' Stops at the first failing box and shows one message. For example, "abc" in the phase 2 lead
    ''' box returns False before the later boxes are checked. An empty box also fails, because
    ''' IsNumeric("") is False.
    ''' </summary>
    Private Function TimeConstantsAreNumeric() As Boolean
        For Each value As String In {uiPhs1Lead.Text, uiPhs1Lag.Text, uiPhs2Lead.Text, uiPhs2Lag.Text, _
                                     uiPhs3Lead.Text, uiPhs3Lag.Text, uiPhs4Lead.Text, uiPhs4Lag.Text}
            If Not IsNumeric(value) Then
                MessageBox.Show("Each lead and lag time constant must be a number.")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Double.ToString formats each value with the current culture.
    ''' </summary>
    Private Sub UpdateTimeConstantsOnScreen(constants As TimeConstants)
        uiPhs1Lead.DeviceData = constants.Phase1.Lead.ToString
        uiPhs1Lag.DeviceData = constants.Phase1.Lag.ToString

        uiPhs2Lead.DeviceData = constants.Phase2.Lead.ToString
        uiPhs2Lag.DeviceData = constants.Phase2.Lag.ToString

        uiPhs3Lead.DeviceData = constants.Phase3.Lead.ToString
        uiPhs3Lag.DeviceData = constants.Phase3.Lag.ToString

        uiPhs4Lead.DeviceData = constants.Phase4.Lead.ToString
        uiPhs4Lag.DeviceData = constants.Phase4.Lag.ToString


    End Sub

    ''' <summary>
    ''' The load handlers change only the screen, and the controller's values are overwritten at the
    ''' next plot or save.
    ''' </summary>
    Private Sub uiLoadDefaults_Click(sender As Object, e As System.EventArgs) Handles uiLoadDefaults.Click
        UpdateTimeConstantsOnScreen(_controller.LoadDefaults)
    End Sub

    ''' <summary>
    ''' Validate, then copy to the controller, then plot, so the plot uses the values currently on
    ''' screen.
    ''' </summary>
    Private Sub uiPlot_Click(sender As Object, e As System.EventArgs) Handles uiPlot.Click
        If Not TimeConstantsAreNumeric() Then Return
        UpdateTimeConstantsInController()
        _controller.OnShowPlots()
    End Sub

    Private Sub uiEnable_CheckedChanged(sender As Object, e As System.EventArgs) Handles uiEnable.CheckedChanged
        _controller.ShowPhaseCompensationCurves = uiEnable.Checked
        ' The panel follows the value read back from the controller, not the checkbox directly.
        uiPhaseCompPanel.Enabled = _controller.ShowPhaseCompensationCurves
        _controller.OnShowPlots()
    End Sub

    Private Sub uiOpenFile_Click(sender As Object, e As System.EventArgs) Handles uiOpenFile.Click
        UpdateTimeConstantsOnScreen(_controller.LoadTimeConstantsFromFile)

    End Sub

    Private Sub uiSaveFile_Click(sender As Object, e As System.EventArgs) Handles uiSaveFile.Click
        If Not TimeConstantsAreNumeric() Then Return
        UpdateTimeConstantsInController()
        _controller.SaveTimeConstantsToFile()
    End Sub

    Private Sub LoadFromPSS_Click(sender As Object, e As System.EventArgs) Handles uiLoadFromPSS.Click
        UpdateTimeConstantsOnScreen(_controller.LoadTimeConstantsFromPSS)
    End Sub


    Private Sub uiSaveToPSS_Click(sender As Object, e As System.EventArgs) Handles uiSaveToPSS.Click
        If Not TimeConstantsAreNumeric() Then Return
        UpdateTimeConstantsInController()
        _controller.SaveTimeConstantsToPSS()
    End Sub



End Class
