' A Windows Forms view that draws the simulation diagram and passes operator input to a
' SimulationViewController. Initialize keeps a typed copy of the controller, and every handler and
' refresh step checks that copy for Nothing before using it. UpdateView runs the base refresh,
' then colours the diagram buttons whose Tag names the connected engine or exciter block, then
' colours the auto and manual mode buttons. SetControlState enables inputs from the controller's
' editable, PC-control and running flags. Diagram buttons open settings views by type name, and
' raise/lower buttons send True on mouse down and False on mouse up.
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' View the displays the simulation diagram, control buttons, and speed, 
''' auto, and manual references
''' </summary>
''' <remarks></remarks>
Friend Partial Class SimulationViewII
    Implements ISimulationViewII

#Region "Private Constants"
    ''' <summary>
    ''' Prefix for a button's Tag that marks it as a diagram block. The block name is everything
    ''' after this prefix's 11 characters, so "blockName:=X" yields "X", and the prefix is expected
    ''' at the start of the Tag.
    ''' </summary>
    Private Const BLOCK_NAME_FIELD As String = "blockName:="
#End Region

#Region "Private Fields"
    ''' <summary>
    ''' Typed copy of the controller, or Nothing when Initialize received another controller type.
    ''' </summary>
    Private _simController As SimulationViewController = Nothing
#End Region

#Region " Initialize Functions "
    'Set the controller for the view
    Public Overrides Sub Initialize(controller As BaseController)
        ' TryCast gives Nothing for a wrong type instead of throwing, so the view still loads and
        ' only logs the problem.
        _simController = TryCast(controller, SimulationViewController)

        If _simController Is Nothing Then
            Basler.BESTCOMSPro.Utilities.EventUtils.AddEventToEventLog("Controller is not correct type.")
        End If

        ' The base initialization runs whether or not the cast succeeded.
        MyBase.Initialize(controller)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Gets or sets Simulation Controller to ON.  See Manuals Tab for Help Text.
    ''' </summary>
    ''' <value>Help Text Data</value>
    ''' <returns>Help Text Data</returns>
    Public Property PropSimConOn() As String Implements ISimulationViewII.PropSimConOn
    ''' <summary>
    ''' Gets or sets PC Control is ON.  See Manuals Tab for Help Text.
    ''' </summary>
    ''' <value>Help Text Data</value>
    ''' <returns>Help Text Data</returns>
    Public Property PropPCCtrlOn() As String Implements ISimulationViewII.PropPCCtrlOn
#End Region

    Protected Overrides Sub SetControlState()
        ' Simulation state flags are read through the interface, while editability and
        ' configuration come from the base controller.
        Dim simController As ISimulationController = _controller
        ' And evaluates both sides, so simCanControl is True only when the view is editable and
        ' simulation PC control is enabled.
        Dim simCanControl = _controller.IsEditable And simController.IsSimPcControlEnabled

        ' The mode selector depends only on editability, so PC control can still be switched while
        ' the other inputs are locked.
        uiSimCtrlMode.Enabled = _controller.IsEditable
        uiSimCtrlStartStop.Enabled = simCanControl
        ' Turbine mode, start and stop also need the simulation to be running; raise/lower and
        ' breaker inputs do not.
        uiTurbineCtrlMode.Enabled = simCanControl And simController.IsSimRunning
        uiStart.Enabled = simCanControl And simController.IsSimRunning
        uiStop.Enabled = simCanControl And simController.IsSimRunning

        uiRaiseTurbo.Enabled = simCanControl
        uiLowerTurbo.Enabled = simCanControl

        ui52B.Enabled = simCanControl
        ui52G.Enabled = simCanControl
        uiCloseFault.Enabled = simCanControl
        uiClosePF.Enabled = simCanControl
        uiCloseMotor.Enabled = simCanControl

        ' A disabled container disables all its child controls in Windows Forms, so outside the
        ' DECS2100 configuration these three groups stay off whatever the flags above set.
        Select Case _controller.Configuration
            Case Utilities.ConfigType.DECS2100
                uiSimCtrlGrp.Enabled = _controller.IsEditable
                uiGrpTurbineControl.Enabled = _controller.IsEditable
                uiExcitationControlGroup.Enabled = _controller.IsEditable
            Case Else
                uiSimCtrlGrp.Enabled = False
                uiGrpTurbineControl.Enabled = False
                uiExcitationControlGroup.Enabled = False
        End Select
    End Sub

    Public Overrides Sub UpdateView()
        ' The base refresh runs first, then both colouring steps are reapplied on every update.
        MyBase.UpdateView()
        HighlightDiagramButtons()
        UpdateAutoManualButtons()
    End Sub

#Region "Private Methods"
    ''' <summary>
    ''' Connection highlighting is skipped when the controller is Nothing, but the fixed buttons
    ''' below are highlighted in either case.
    ''' </summary>
    Private Sub HighlightDiagramButtons()
        If _simController IsNot Nothing Then
            Dim exciterBlock As String = _simController.GetConnectedExciterBlock()
            Dim engineBlock As String = _simController.GetConnectedEngineBlock()

            ' Each top-level control starts a recursive search for tagged block buttons at any
            ' depth.
            For Each ctrl As Control In Me.Controls
                HighlightGenSimConnections(ctrl, engineBlock, exciterBlock)
            Next
        End If

        ' These six blocks are always drawn as highlighted, whatever the connected blocks are.
        HighlightButton(uiStepUp, True)
        HighlightButton(uiStaticLoad, True)
        HighlightButton(uiDynamicLoad, True)
        HighlightButton(uiSystem, True)
        HighlightButton(uiFaults, True)
        HighlightButton(uiGenerator, True)
    End Sub

    ''' <summary>
    ''' Recursive walk: a button with a non-empty Tag containing the prefix is coloured, a button
    ''' with a Tag but no prefix is left alone, and every other control, including buttons without a
    ''' Tag, is searched again through its own children. For example, Tag "blockName:=Steam" with
    ''' engineBlock "Steam" is highlighted, and Tag "blockName:=Hydro" is reset to the plain colour.
    ''' </summary>
    Private Sub HighlightGenSimConnections(ByVal parentControl As Control, ByVal engineBlock As String, ByVal exciterBlock As String)
        For Each ctrl As Control In parentControl.Controls
            If TypeOf ctrl Is Button AndAlso ctrl.Tag IsNot Nothing Then
                Dim ctrlTag As String = ctrl.Tag.ToString()
                If Not String.IsNullOrEmpty(ctrlTag) AndAlso ctrlTag.Contains(BLOCK_NAME_FIELD) Then

                    Dim block As String = ctrlTag.Substring(BLOCK_NAME_FIELD.Length)

                    Dim highlight As Boolean = False
                    ' A block is highlighted if it matches either connected block. The comparison
                    ' is exact and case-sensitive.
                    If block = exciterBlock Then
                        highlight = True
                    ElseIf block = engineBlock Then
                        highlight = True
                    End If

                    HighlightButton(ctrl, highlight)
                End If
            Else
                HighlightGenSimConnections(ctrl, engineBlock, exciterBlock)
            End If
        Next
    End Sub

    ''' <summary>
    ''' True gives the system Info colour and False gives WhiteSmoke, so unconnected blocks are
    ''' actively reset on each refresh.
    ''' </summary>
    Private Sub HighlightButton(ByVal btn As Button, ByVal highlight As Boolean)
        If highlight Then
            btn.BackColor = SystemColors.Info
        Else
            btn.BackColor = Color.WhiteSmoke
        End If
    End Sub

    ''' <summary>
    ''' Each mode button is checked on its own flag, so both can show Lime at once if the controller
    ''' reports both modes.
    ''' </summary>
    Private Sub UpdateAutoManualButtons()
        If _simController IsNot Nothing Then
            If _simController.IsAutoMode Then
                uiAutoEnable.BackColor = Color.Lime
            Else
                ' The inactive state goes back to the standard control colour and visual-style
                ' background, which undoes the Lime set on an earlier refresh.
                uiAutoEnable.BackColor = Color.FromKnownColor(KnownColor.Control)
                uiAutoEnable.UseVisualStyleBackColor = True
            End If

            If _simController.IsManualMode Then
                uiManualEnable.BackColor = Color.Lime
            Else
                uiManualEnable.BackColor = Color.FromKnownColor(KnownColor.Control)
                uiManualEnable.UseVisualStyleBackColor = True
            End If
        End If
    End Sub
#End Region

#Region "Diagram Button Click Methods"
    ''' <summary>
    ''' Each diagram handler builds a localized title, using the literal text as fallback, and opens
    ''' the settings view registered under the view type's Name.
    ''' </summary>
    Private Sub uiAcExciter_Click(sender As Object, e As System.EventArgs) Handles uiAcExciter.Click
        Dim title As String = MLString.ml_string(7575, "AC Exciter")
        ShowView(GetType(AcExciterSettings).Name, title)
    End Sub

    Private Sub uiDcExciter_Click(sender As Object, e As System.EventArgs) Handles uiDcExciter.Click
        Dim title As String = MLString.ml_string(7576, "DC Exciter")
        ShowView(GetType(DcExciterSettings).Name, title)
    End Sub

    Private Sub uiDieselEngine_Click(sender As Object, e As System.EventArgs) Handles uiDieselEngine.Click
        Dim title As String = MLString.ml_string(8229, "Diesel Engine")
        ShowView(GetType(DieselEngineSettings).Name, title)
    End Sub

    Private Sub uiDynamicLoad_Click(sender As Object, e As System.EventArgs) Handles uiDynamicLoad.Click
        Dim title As String = MLString.ml_string(7846, "Dynamic Load")
        ShowView(GetType(DynamicLoadSettings).Name, title)
    End Sub

    Private Sub uiFaults_Click(sender As Object, e As System.EventArgs) Handles uiFaults.Click
        Dim title As String = MLString.ml_string(7578, "Simulated Faults")
        ShowView(GetType(SimulatedFaultsSettings).Name, title)
    End Sub

    Private Sub uiGasEngine_Click(sender As Object, e As System.EventArgs) Handles uiGasEngine.Click
        Dim title As String = MLString.ml_string(7579, "Gas Turbine")
        ShowView(GetType(GasTurbineSettings).Name, title)
    End Sub

    Private Sub uiGenerator_Click(sender As Object, e As System.EventArgs) Handles uiGenerator.Click
        Dim title As String = MLString.ml_string(7580, "Generator Params")
        ShowView(GetType(GeneratorParameters).Name, title)
    End Sub

    Private Sub uiHydro_Click(sender As Object, e As System.EventArgs) Handles uiHydro.Click
        Dim title As String = MLString.ml_string(7581, "Hydro Turbine")
        ShowView(GetType(HydroTurbineSettings).Name, title)
    End Sub

    Private Sub uiStaticExciter_Click(sender As Object, e As System.EventArgs) Handles uiStaticExciter.Click
        Dim title As String = MLString.ml_string(7582, "Static Exciter")
        ShowView(GetType(StaticExciterSettings).Name, title)
    End Sub

    Private Sub uiStaticLoad_Click(sender As Object, e As System.EventArgs) Handles uiStaticLoad.Click
        Dim title As String = MLString.ml_string(7583, "Static Load")
        ShowView(GetType(StaticLoadSettings).Name, title)
    End Sub

    Private Sub uiSteam_Click(sender As Object, e As System.EventArgs) Handles uiSteam.Click
        Dim title As String = MLString.ml_string(7584, "Steam Turbine")
        ShowView(GetType(SteamTurbineSettings).Name, title)
    End Sub

    Private Sub uiStepUp_Click(sender As Object, e As System.EventArgs) Handles uiStepUp.Click
        Dim title As String = MLString.ml_string(8230, "StepUp Transformer")
        ShowView(GetType(StepUpXformerView).Name, title)
    End Sub

    Private Sub uiSystem_Click(sender As Object, e As System.EventArgs) Handles uiSystem.Click
        Dim title As String = MLString.ml_string(7585, "System Settings")
        ShowView(GetType(SystemSettings).Name, title)
    End Sub

    ''' <summary>
    ''' Help display is left to the base view's ShowBlockHelp.
    ''' </summary>
    Private Sub uiShowHelp_Click(sender As System.Object, e As System.EventArgs) Handles uiShowHelp.Click
        ShowBlockHelp()
    End Sub

    ''' <summary>
    ''' Raise and lower buttons work as press-and-hold pairs: MouseDown sends True and the matching
    ''' MouseUp sends False.
    ''' </summary>
    Private Sub uiRaiseTurbo_MouseDown(sender As Object, e As MouseEventArgs) Handles uiRaiseTurbo.MouseDown
        If _simController IsNot Nothing Then
            _simController.RaiseSpeedReference(True)
        End If
    End Sub
    Private Sub uiRaiseTurbo_MouseUp(sender As Object, e As MouseEventArgs) Handles uiRaiseTurbo.MouseUp
        If _simController IsNot Nothing Then
            _simController.RaiseSpeedReference(False)
        End If
    End Sub
    ''' <summary>
    ''' The auto reference release is handled here, before its press handler, and works the same as
    ''' the other pairs.
    ''' </summary>
    Private Sub uiRaiseAuto_MouseUp(sender As Object, e As MouseEventArgs) Handles uiRaiseAuto.MouseUp
        If _simController IsNot Nothing Then
            _simController.RaiseAutoReference(False)
        End If
    End Sub

    Private Sub uiRaiseAuto_MouseDown(sender As Object, e As MouseEventArgs) Handles uiRaiseAuto.MouseDown
        If _simController IsNot Nothing Then
            _simController.RaiseAutoReference(True)
        End If
    End Sub
    ''' <summary>
    ''' Manual reference raise press. The matching release handler sends False.
    ''' </summary>
    Private Sub uiRaiseManual_MouseDown(sender As Object, e As MouseEventArgs) Handles uiRaiseManual.MouseDown
        If _simController IsNot Nothing Then
            _simController.RaiseManualReference(True)
        End If
    End Sub

    Private Sub uiRaiseManual_MouseUp(sender As Object, e As MouseEventArgs) Handles uiRaiseManual.MouseUp
        If _simController IsNot Nothing Then
            _simController.RaiseManualReference(False)
        End If
    End Sub

    ''' <summary>
    ''' Lower auto reference press. The matching release handler sends False.
    ''' </summary>
    Private Sub uiLowerAuto_MouseDown(sender As Object, e As MouseEventArgs) Handles uiLowerAuto.MouseDown
        If _simController IsNot Nothing Then
            _simController.LowerAutoReference(True)
        End If
    End Sub

    Private Sub uiLowerAuto_MouseUp(sender As Object, e As MouseEventArgs) Handles uiLowerAuto.MouseUp
        If _simController IsNot Nothing Then
            _simController.LowerAutoReference(False)
        End If
    End Sub

    Private Sub uiLowerManual_MouseDown(sender As Object, e As MouseEventArgs) Handles uiLowerManual.MouseDown
        If _simController IsNot Nothing Then
            _simController.LowerManualReference(True)
        End If
    End Sub


    ''' <summary>
    ''' A release with no controller does nothing, the same as a press with no controller.
    ''' </summary>
    Private Sub uiLowerManual_MouseUp(sender As Object, e As MouseEventArgs) Handles uiLowerManual.MouseUp
        If _simController IsNot Nothing Then
            _simController.LowerManualReference(False)
        End If
    End Sub
    ''' <summary>
    ''' Lower speed reference press. Its release handler below sends False, as with the raise
    ''' button.
    ''' </summary>
    Private Sub uiLowerTurbo_MouseDown(sender As Object, e As MouseEventArgs) Handles uiLowerTurbo.MouseDown
        If _simController IsNot Nothing Then
            _simController.LowerSpeedReference(True)
        End If
    End Sub

    Private Sub uiLowerTurbo_MouseUp(sender As Object, e As MouseEventArgs) Handles uiLowerTurbo.MouseUp
        If _simController IsNot Nothing Then
            _simController.LowerSpeedReference(False)
        End If
    End Sub

    ''' <summary>
    ''' Mode buttons only send the request; their colours change on the next UpdateView, when
    ''' IsAutoMode and IsManualMode are read again.
    ''' </summary>
    Private Sub uiManualEnable_Click(sender As Object, e As System.EventArgs) Handles uiManualEnable.Click
        If _simController IsNot Nothing Then
            _simController.EnableManualMode()
        End If
    End Sub
    Private Sub uiAutoEnable_Click(sender As Object, e As System.EventArgs) Handles uiAutoEnable.Click
        If _simController IsNot Nothing Then
            _simController.EnableAutoMode()
        End If
    End Sub
#End Region

End Class
