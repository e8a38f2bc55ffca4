Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' The View Explorer's metering and analysis screens of the DECS-2100 plug-in connected to the
''' device stand-in, made as the main view makes them when their node is chosen.
''' </summary>
Public Class MeteringScreenTests
    Implements IDisposable

    ' Each test's stand-in and connection, ended with the test.
    Private ReadOnly _device As New ConnectedDevice()

    Public Sub Dispose() Implements IDisposable.Dispose
        _device.Dispose()
    End Sub

    Private Shared Function OpenScreen(ByVal app As Domain, ByVal controllerName As String, ByVal viewName As String) As BaseDataController
        Dim controller As BaseDataController = CType(app.CreateController(controllerName), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = controllerName, .ViewName = viewName, .TreeNodeName = viewName, .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .ViewType = TreeViewCollection.TreeViewLoadType.Metering})
        controller.View.Show()
        controller.UpdateScreenThreadSafe()
        Return controller
    End Function

    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return CType(view.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>The control's text changes within 10 seconds, while the screen refreshes.</summary>
    Private Shared Sub AssertChanges(ByVal control As Control)
        AssertChanges(Function() control.Text)
    End Sub

    ''' <summary>The value read changes within 10 seconds, while the screen refreshes.</summary>
    Private Shared Sub AssertChanges(ByVal read As Func(Of String))
        Dim first As String = read()
        Dim until As Date = Now.AddSeconds(10)
        While read() = first AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.NotEqual(first, read())
    End Sub

    <Fact>
    Public Sub WhiteNoiseResponseShowsTheHoldTimeOfTheDevicesSseBlock()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "WhiteNoiseResponseController", "WhiteNoiseResponseView")

        Dim holdTime As Double
        Dim label As Control = CType(screen.View.GetType().GetField("uiHoldTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(screen.View), Control)
        Assert.True(Double.TryParse(label.Text, holdTime), label.Text)
        Assert.True(holdTime > 0, label.Text)
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' Behind the level check (the program's security object at the change level), Start pressed as the screen's
    ''' Start button does runs the test on the device; once its noise buffer is full, Bode Plot shows the response
    ''' the device recorded, in view. The messages the screen shows on the way (test completed, a download error) are closed.
    ''' </summary>
    <Fact>
    Public Sub WhiteNoiseRunGivesTheBodePlotOfTheDevicesResponse()
        Dim app As Domain = _device.Open(change:=True)
        Dim screen As BaseDataController = OpenScreen(app, "WhiteNoiseResponseController", "WhiteNoiseResponseView")
        Dim press As Action(Of String) = Sub(button) screen.View.GetType().GetMethod(button & "_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(screen.View, {Nothing, EventArgs.Empty})
        Dim bode As Control = CType(screen.View.GetType().GetProperty("uiBodePlot", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(screen.View), Control)
        Dim plot As Form
        Using closeMessages As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler closeMessages.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not TypeOf f Is Basler.BESTCOMSPro.Utilities.WaitView).ToList().ForEach(Sub(f) f.Close())
            press("uiStart")
            Dim until As Date = Now.AddSeconds(40)
            While Not bode.Enabled AndAlso Now < until
                screen.UpdateScreenThreadSafe()  ' as the main window's auto refresh does
                Application.DoEvents()
                Threading.Thread.Sleep(200)
            End While
            Assert.True(bode.Enabled)
            press("uiBodePlot")
            plot = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot screen.View AndAlso f.Text = "White Noise Response")
        End Using
        Assert.NotNull(plot)
        Dim graph As ZedGraph.ZedGraphControl = FileWindow.AllControls(plot).OfType(Of ZedGraph.ZedGraphControl)().Single()
        Assert.True(graph.GraphPane.CurveList.Sum(Function(c) c.Points.Count) > 0)
        ' The graph lies in the plot's window.
        Assert.InRange(plot.PointToClient(graph.PointToScreen(New Drawing.Point(graph.Width, graph.Height))).Y, 1, plot.ClientSize.Height)
        plot.Close()
        screen.View.Close()
    End Sub

    ''' <summary>Each list of the screen has the entries of the device setting it is bound to.</summary>
    <Theory>
    <InlineData("uiExciterType", "Rotary|Static")>
    <InlineData("uiConfigPowerInputType", "PMG External|Shunt")>
    Public Sub AutoTuneOpensOnTheDevicesAutoTuneBlock(ByVal name As String, ByVal entries As String)
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "AutoTuneController", "AutoTuneView")

        Dim setting As EZComboBox = Find(Of EZComboBox)(screen.View, name)
        Dim list As ComboBox = setting.Controls.Find("uiList", True).OfType(Of ComboBox)().Single()
        Assert.Equal(entries.Split("|"c), list.Items.Cast(Of Object)().Select(Function(item) list.GetItemText(item)).ToArray())
        screen.View.Close()
    End Sub

    ''' <summary>Behind the level check, the screen's Start button is enabled on the device's AutoTune block (its AutoTuneEnabled rule: the block's enable).</summary>
    <Fact>
    Public Sub AutoTuneStartIsEnabledOnTheDevicesBlock()
        Dim screen As BaseDataController = OpenScreen(_device.Open(change:=True), "AutoTuneController", "AutoTuneView")

        Assert.True(Find(Of Button)(screen.View, "uibtnAutoTune").Enabled)
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' Behind the level check, over USB (the connections the AutoTune block runs its task on), File > Loop Gain runs the
    ''' device's AutoTune: Stop Test is offered while it runs, the graphs plot the samples the device records, and at the
    ''' device's steady state the run ends with the loop gain.
    ''' </summary>
    <Fact>
    Public Sub AutoTuneLoopGainPlotsTheDevicesSamples()
        Using device As New ConnectedDevice(usb:=True)
            Dim screen As BaseDataController = OpenScreen(device.Open(change:=True), "AutoTuneController", "AutoTuneView")
            Dim menu As Func(Of String, ToolStripMenuItem) = Function(name) CType(screen.View.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(screen.View), ToolStripMenuItem)
            Dim gain As Control = Find(Of Control)(screen.View, "uiATResultsKg")

            menu("uiMnuLoopGain").PerformClick()
            Assert.True(menu("uimnuStopTest").Enabled AndAlso menu("uimnuStopTest").Text = "Stop Test")
            Dim until As Date = Now.AddSeconds(30)
            While gain.Text = String.Empty AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.NotEqual(String.Empty, gain.Text)
            Assert.True(FileWindow.AllControls(screen.View).OfType(Of ZedGraph.ZedGraphControl)().All(Function(g) g.GraphPane.CurveList.Sum(Function(c) c.Points.Count) > 0))
            screen.View.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Behind the level check, over USB, Start with Exciter Type Rotary runs the device's AutoTune (loop gain, step, time
    ''' constant analysis) to its PID gains: Kp, Ki and Kd are numbers, worked out from the Te and Tdo found.
    ''' </summary>
    <Fact>
    Public Sub AutoTuneWithARotaryExciterGivesPidGains()
        Using device As New ConnectedDevice(usb:=True)
            Dim screen As BaseDataController = OpenScreen(device.Open(change:=True), "AutoTuneController", "AutoTuneView")
            Find(Of EZComboBox)(screen.View, "uiExciterType").Controls.Find("uiList", True).OfType(Of ComboBox)().Single().SelectedIndex = 0
            Dim gains As Control() = {"uiATResultsKp", "uiATResultsKi", "uiATResultsKd"}.Select(Function(name) Find(Of Control)(screen.View, name)).ToArray()

            Find(Of Button)(screen.View, "uibtnAutoTune").PerformClick()
            Dim until As Date = Now.AddSeconds(90)
            While gains.Last().Text = String.Empty AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Dim gain As Single
            Assert.All(gains, Sub(g) Assert.True(Single.TryParse(g.Text, gain) AndAlso Not Single.IsNaN(gain) AndAlso Not Single.IsInfinity(gain), g.Name & " " & g.Text))
            screen.View.Close()
        End Using
    End Sub

    ''' <summary>Frequency Response's Bode Plot (FreqRespController.ShowBodePlot) shows the frequency response the device's SSE block holds.</summary>
    <Fact>
    Public Sub BodePlotShowsTheSseBlocksFrequencyResponse()
        Dim app As IApplication = _device.Open()

        app.OpenAttentionView("SSE")
        Dim plot As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "SSE")
        Dim graph As Object = FileWindow.AllControls(plot).Single(Function(c) c.Name = "uiGph")
        Dim curves As New List(Of String)
        For Each curve As Object In graph.GraphPane.CurveList
            curves.Add(curve.Label.Text & ":" & curve.Points.Count)
        Next
        Assert.Equal({"SSE_AMP1:20", "SSE_PHASE1:20"}, curves.Take(2))
        plot.Close()
    End Sub

    ''' <summary>Modbus Settings of the connected device shows a row (name, address, new address) for each of its controllers.</summary>
    <Fact>
    Public Sub ModbusSettingsShowEachControllersAddress()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "ModbusConfigurationController", "ModbusConfigurationView")
        Dim list As Control = Find(Of Control)(screen.View, "uiModBusList")

        For Each name As String In {"Controller 1", "Controller 2"}
            Dim label As Control = list.Controls.Cast(Of Control)().Single(Function(c) c.Text = name)
            Assert.InRange(label.Bottom, 1, list.ClientSize.Height)
        Next
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' In Modbus Settings, controller 2 is given a free address, then controller 1's, then controller 1 another
    ''' free one: the new address of each controller, as Save sends it, is the one its editor shows.
    ''' </summary>
    <Fact>
    Public Sub ModbusSettingsSaveTheAddressesTheEditorsShow()
        Dim screen As BaseDataController = OpenScreen(_device.Open(change:=True), "ModbusConfigurationController", "ModbusConfigurationView")
        Dim list As TableLayoutPanel = Find(Of TableLayoutPanel)(screen.View, "uiModBusList")
        Find(Of CheckBox)(screen.View, "uiEnableUpdate").Checked = True
        Dim editors As DevExpress.XtraEditors.SpinEdit() = list.Controls.OfType(Of DevExpress.XtraEditors.SpinEdit)().OrderBy(Function(e) list.GetRow(e)).ToArray()
        Dim first As Integer = CInt(editors(0).EditValue)
        Dim free As Integer() = Enumerable.Range(1, 247).Where(Function(a) a <> first).Take(2).ToArray()

        editors(1).EditValue = free(0)
        editors(1).EditValue = first
        editors(0).EditValue = free(1)

        Assert.True(Find(Of Button)(screen.View, "uiSave").Enabled)
        For Each editor As DevExpress.XtraEditors.SpinEdit In editors
            Assert.Equal(CInt(editor.EditValue), CInt(editor.Tag.GetType().GetProperty("NewAddress").GetValue(editor.Tag)))
        Next
        screen.View.Close()
    End Sub

    ''' <summary>Every meter of the view is bound to a block output of the device, whose value it shows.</summary>
    <Theory>
    <InlineData("SyncPanelController", "SyncPanelView")>
    <InlineData("BridgeStatusController", "BridgeStatusView")>
    <InlineData("ControlPanelController", "ControlPanelView")>
    Public Sub EveryMeterShowsABlockOutputOfTheDevice(ByVal controllerName As String, ByVal viewName As String)
        Dim screen As BaseDataController = OpenScreen(_device.Open(), controllerName, viewName)
        Dim errorBorder As Reflection.PropertyInfo = GetType(EZMeterControl).GetProperty("ShowErrBorder", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Dim meters As List(Of EZMeterControl) = FileWindow.AllControls(screen.View).OfType(Of EZMeterControl)().ToList()
        Assert.NotEmpty(meters)
        For Each meter As EZMeterControl In meters
            Assert.False(CBool(errorBorder.GetValue(meter)), meter.Name)
        Next
        screen.View.Close()
    End Sub

    ''' <summary>The AVR set point meter shows its per-unit and its rated value, each from its own binding to the device.</summary>
    <Fact>
    Public Sub ControlPanelSetpointShowsItsPerUnitAndRatedValues()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "ControlPanelController", "ControlPanelView")
        Dim meter As Control = Find(Of Control)(screen.View, "uiAvrHdr")

        Dim perUnit As Double = Double.Parse(Find(Of Control)(meter, "uiValue").Text)
        Assert.Equal(perUnit * 4160, Double.Parse(Find(Of Control)(meter, "uiCalculated").Text), 1)
        Assert.InRange(perUnit, 0.9, 1.1)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub ControlPanelSetpointFollowsTheDevice()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "ControlPanelController", "ControlPanelView")

        AssertChanges(Find(Of Control)(Find(Of Control)(screen.View, "uiManAdjustSetpoint"), "uiValue"))
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub SimulationShowsItsSettingButtonsInTheView()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SimulationViewController", "SimulationViewII")
        Dim view As Control = CType(screen.View, Control)

        For Each name As String In {"uiFaults", "uiSystem", "uiGenerator", "uiShowHelp"}
            Dim button As Control = Find(Of Control)(view, name)
            Assert.InRange(view.PointToClient(button.PointToScreen(New Drawing.Point(0, button.Height))).Y, 0, view.ClientSize.Height)
        Next
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' The switches of the panel's diagram, its simulation and turbine control buttons and the speed reference follow
    ''' the device's simulation control (SIMCON): each one's state or value changes as the device's does.
    ''' </summary>
    <Fact>
    Public Sub SimulationFollowsTheDevicesSimulationControl()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SimulationViewController", "SimulationViewII")
        Dim read As Func(Of Control, String) = Function(c) If(TypeOf c Is EZSwitchControl, CType(c, EZSwitchControl).State.ToString(),
                                                              If(TypeOf c Is EZToggleButton, CType(c, EZToggleButton).CurrentMode.ToString(), Find(Of Control)(c, "uiValue").Text))
        Dim controls As Control() = {"ui52G", "ui52B", "uiClosePF", "uiCloseMotor", "uiCloseFault", "uiSimCtrlMode", "uiSimCtrlStartStop",
                                     "uiTurbineCtrlMode", "uiSpeedReferenceValue"}.Select(Function(name) Find(Of Control)(screen.View, name)).ToArray()
        Dim first As String() = controls.Select(read).ToArray()
        Dim unchanged As Func(Of String) = Function() String.Join(" ", controls.Where(Function(c, i) read(c) = first(i)).Select(Function(c) c.Name))
        Dim until As Date = Now.AddSeconds(20)
        While unchanged() <> String.Empty AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal(String.Empty, unchanged())
        screen.View.Close()
    End Sub

    ''' <summary>Every part of the panel can be reached: the view scrolls to each of them, which then lies in its window.</summary>
    <Fact>
    Public Sub SimulationScrollsEveryPartIntoView()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SimulationViewController", "SimulationViewII")
        Dim view As Form = screen.View

        For Each name As String In {"uiCloseMotor", "ui52G", "uiSimCtrlStartStop", "uiTurbineCtrlMode", "uiSpeedReferenceValue"}
            Dim part As Control = Find(Of Control)(view, name)
            view.AutoScrollPosition = Drawing.Point.Empty
            view.AutoScrollPosition = view.PointToClient(part.PointToScreen(Drawing.Point.Empty))  ' as its scroll bars are moved
            Dim corner As Drawing.Point = view.PointToClient(part.PointToScreen(New Drawing.Point(part.Width, part.Height)))
            Assert.True(view.ClientRectangle.Contains(corner), name & " " & corner.ToString())
        Next
        screen.View.Close()
    End Sub

    ''' <summary>The panel's System pop-up, made as the panel makes it: each of its settings is bound to the device.</summary>
    <Fact>
    Public Sub SimulationSystemSettingsAreBoundToTheDevice()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SimulationViewController", "SimulationViewII")
        Dim settings As New SimulationSettingsController(CType(screen, SimulationViewController))
        Dim view As Form = settings.CreateEZView(screen.App, "SystemSettings", "System Settings")
        view.Show()
        Application.DoEvents()

        Dim controls As List(Of Control) = FileWindow.AllControls(view).Where(Function(control) TypeOf control Is IEZSettingsControl).ToList()
        Dim unbound As String() = (From control In controls
                                   Where Not CType(control, IEZSettingsControl).DXInitialized() AndAlso Not controls.Any(Function(outer) outer.Contains(control))
                                   Select control.Name).ToArray()
        view.Close()
        settings.Destroy()
        screen.View.Close()
        Assert.True(unbound.Length = 0, String.Join(" ", unbound))
    End Sub

    ''' <summary>
    ''' The test injection selector lists the device's TestInjectionSignals within its box; a signal chosen there (as the
    ''' list commits a choice, behind the level check) is connected to the switch's test signal and shown chosen when the
    ''' screen reads the device again.
    ''' </summary>
    <Fact>
    Public Sub TestInjectionSelectsAmongTheDevicesTestInjectionSignals()
        Dim screen As BaseDataController = OpenScreen(_device.Open(change:=True), "TestInjectionController", "TestInjectionScreen")

        Dim selector As EZSelectBlockNodeBase = Find(Of EZSelectBlockNodeBase)(screen.View, "uiTestInjection")
        Dim errorBorder As Reflection.PropertyInfo = GetType(EZSettingsControl).GetProperty("ShowErrBorder", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.False(CBool(errorBorder.GetValue(selector)))
        Assert.DoesNotContain(FileWindow.AllControls(selector), Function(c) c.GetType().Name = "ErrorWindow" AndAlso c.Visible)
        Assert.InRange(selector.GetTextBox().Parent.Bottom, 0, selector.Height)
        Dim list As ComboBox = selector.GetEZList().uiList
        Assert.Equal({"OEL", "OEL 3 Step", "HXL", "OVL", "MEL", "UEL", "MFEL", "UVL", "VARL"}, list.Items.Cast(Of DB_AssignmentListItem)().Select(Function(item) item.Name))
        Assert.InRange(list.Right, list.Width, list.Parent.Width)
        list.SelectedIndex = 8
        GetType(EZSelectBlockNodeComboBox).GetMethod("uiEzBlockList_SelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(selector.GetEZList(), {list, EventArgs.Empty})
        list.SelectedIndex = -1
        Dim until As Date = Now.AddSeconds(10)
        While selector.GetText() <> "VARL" AndAlso Now < until
            screen.UpdateScreenThreadSafe()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal("VARL", selector.GetText())
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub SyncPanelShowsTheGeneratorVoltageAsItChanges()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SyncPanelController", "SyncPanelView")
        Dim meter As Control = Find(Of Control)(Find(Of Control)(screen.View, "uiVoltageGenerator"), "uiValue")

        AssertChanges(meter)
        Assert.InRange(Double.Parse(meter.Text), 4000, 4300)
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' The phase angle gauge's needle leaves its rest for the angle read from the device's MET_SYNC output 7, and
    ''' after its first reading moves on as the device's phase angle moves.
    ''' </summary>
    <Fact>
    Public Sub SyncPanelGaugeFollowsTheDevicesPhaseAngle()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SyncPanelController", "SyncPanelView")
        Dim gauge As DevExpress.XtraGauges.Win.GaugeControl = Find(Of DevExpress.XtraGauges.Win.GaugeControl)(screen.View, "uiGauge")
        Dim needle As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent = CType(gauge.Gauges.Single(), DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge).Needles.Single()

        AssertChanges(Function() needle.ArcScale.Name & needle.ArcScale.Value)
        AssertChanges(Function() needle.ArcScale.Name & needle.ArcScale.Value)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub SyncGraphPlotsTheSlipAndVoltageDifference()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "SyncPanelController", "SyncPanelView")
        Dim graph As ZedGraph.ZedGraphControl = Find(Of ZedGraph.ZedGraphControl)(Find(Of Control)(screen.View, "uiSyncGph"), "uiGph")

        Assert.NotEqual(0, graph.GraphPane.CurveList.Single(Function(curve) CStr(curve.Tag) = "curve").Points.Count)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub BridgeStatusShowsItsStatesInColour()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "BridgeStatusController", "BridgeStatusView")
        Dim led As Control = Find(Of Control)(Find(Of Control)(screen.View, "uiRunningState"), "uiLED")

        ' The LED shows a state once the device's values have come back through the message loop.
        Dim shown As Object = Nothing
        Dim until As Date = Now.AddSeconds(10)
        While shown Is Nothing AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
            For Each container As Object In led.Controls
                For Each shape As Object In container.Shapes
                    If shape.Visible Then shown = shape
                Next
            Next
        End While
        Assert.NotEqual(Drawing.Color.Transparent, CType(shown.FillColor, Drawing.Color))
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub BridgeStatusMetersScrollIntoView()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "BridgeStatusController", "BridgeStatusView")
        Dim panel As ScrollableControl = Find(Of ScrollableControl)(screen.View, "FlowLayoutPanel2")
        Dim meter As Control = Find(Of Control)(panel, "uiTempBalanceSetpoint")

        panel.ScrollControlIntoView(meter)
        Assert.InRange(panel.PointToClient(meter.PointToScreen(New Drawing.Point(0, meter.Height \ 2))).Y, 0, panel.ClientSize.Height)
        screen.View.Close()
    End Sub

    ''' <summary>
    ''' Behind the level check (the program's security object at the change level, as a logged-on user's), Start
    ''' pressed as the screen's Start button does: the device's monitor runs and its running values reach the graphs.
    ''' </summary>
    <Fact>
    Public Sub RealTimeMonitorPlotsTheDevicesRunningValuesOnceStarted()
        Dim app As Domain = _device.Open(change:=True)
        Dim screen As BaseDataController = OpenScreen(app, "RTViewController", "RTView")
        screen.View.Size = New Drawing.Size(1000, 700)
        Dim start As Control = Find(Of Control)(screen.View, "uiStart")

        ' Start is pressed until it takes: it is enabled once the screen has seen the device running.
        Dim click As Reflection.MethodInfo = screen.View.GetType().GetMethod("uiStart_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim values As New List(Of Double)
        Dim graph As ZedGraph.ZedGraphControl = Nothing
        Dim until As Date = Now.AddSeconds(20)
        While values.Distinct().Count() < 2 AndAlso Now < until
            click.Invoke(screen.View, {start, EventArgs.Empty})
            Application.DoEvents()
            Threading.Thread.Sleep(50)
            graph = screen.View.Controls.Find("uiGph1", True).SelectMany(Function(g) g.Controls.Find("uiGph", True)).OfType(Of ZedGraph.ZedGraphControl)().FirstOrDefault()
            Dim curve As ZedGraph.CurveItem = If(graph Is Nothing, Nothing, Basler.BESTCOMSPro.Utilities.ZGphUtils.FindCurve(graph, "curve"))
            If curve IsNot Nothing Then values = Enumerable.Range(0, curve.Points.Count).Select(Function(i) curve.Points(i).Y).ToList()
        End While
        Assert.True(values.Distinct().Count() >= 2, String.Join(" ", values))
        Assert.All(values, Sub(value) Assert.InRange(value, 4000, 4300))
        ' The plot area shows its background about the trace (a grid of 10 by 10 spots in it).
        Using image As New Drawing.Bitmap(graph.Width, graph.Height)
            graph.DrawToBitmap(image, graph.ClientRectangle)
            Dim chart As Drawing.RectangleF = graph.GraphPane.Chart.Rect
            Dim light As Integer = (From i In Enumerable.Range(0, 10), j In Enumerable.Range(0, 10)
                                    Where image.GetPixel(CInt(chart.Left + chart.Width * (i + 0.5) / 10), CInt(chart.Top + chart.Height * (j + 0.5) / 10)).GetBrightness() > 0.5).Count()
            Assert.InRange(light, 95, 100)
        End Using
        ' The graph is laid out in the view.
        Dim view As Control = CType(screen.View, Control)
        Assert.InRange(view.PointToClient(graph.PointToScreen(New Drawing.Point(graph.Width, graph.Height))).X, 1, view.ClientSize.Width)
        screen.View.Close()
    End Sub

    ''' <summary>Each graph of the real-time monitor is titled with the device output its data channel plots.</summary>
    <Fact>
    Public Sub RealTimeMonitorGraphsAreTitledWithTheOutputsTheyPlot()
        Dim screen As BaseDataController = OpenScreen(_device.Open(), "RTViewController", "RTView")

        ' The graphs are made once the view is shown.
        Dim titles As Func(Of String()) = Function() Enumerable.Range(1, 3).Select(Function(i) String.Join("", screen.View.Controls.Find("uiGph" & i, True).SelectMany(Function(g) g.Controls.Find("uiTitle", True)).Select(Function(t) t.Text))).ToArray()
        Dim until As Date = Now.AddSeconds(10)
        While titles().Contains(String.Empty) AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal({"MS_VGEN", "MS_FGEN", "MS_ANGLE"}, titles())
        screen.View.Close()
    End Sub

End Class
