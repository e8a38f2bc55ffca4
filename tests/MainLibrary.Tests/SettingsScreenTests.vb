Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>A settings screen as a device plugin makes it: a view and its controller.</summary>
Public Class SetpointView
    Inherits BaseSettingsView

    Public Sub New()
        Controls.Add(New Panel With {.Name = "uiArea"})
        Controls.Add(New EZTextBoxBasic With {.Name = "uiSetpoint"})
        Controls.Add(New EZCheckBox With {.Name = "uiEnable"})
    End Sub
End Class

Public Class SetpointController
    Inherits BaseEZSettingsController
End Class

''' <summary>
''' The settings screens of part 002: controls bound through the device database to a block of the
''' stand-in's settings (AVR, SETPOINT = 123), the screen builder, and the binding rules.
''' </summary>
Public Class SettingsScreenTests

    Private ReadOnly _app As New TestDomain(StandIn.SettingsFile)
    Private ReadOnly _avr As IBlock = _app.BlockList(ConfigType.File).GetBlock("AVR")
    Private _controller As SetpointController

    ''' <summary>
    ''' Runs the action on the first idle moment a (modal) form of type T is showing; the handler it
    ''' returns can be removed should the form never show.
    ''' </summary>
    Private Shared Function WhenShown(Of T As Form)(act As Action(Of Form)) As EventHandler
        Dim handler As EventHandler = Nothing
        handler = Sub()
                      Dim form As Form = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                      If form Is Nothing Then Return
                      RemoveHandler Application.Idle, handler
                      act(form)
                  End Sub
        AddHandler Application.Idle, handler
        Return handler
    End Function

    ''' <summary>
    ''' Makes the device database binding uiSetpoint to AVR's SETPOINT (plus the given rows) and the
    ''' screen through its controller.
    ''' </summary>
    Private Function OpenScreen(ParamArray extraRows As Object()()) As BaseView
        Dim rows As New List(Of Object()) From {
            New Object() {"ObjDefs", "AVR", "1", "AVR", _avr.BlockNumber, CStr(_avr.Version), "SETPOINT", _avr.FindInput("SETPOINT").IONumber, CInt(PortType.Input)},
            New Object() {"ObjDefsCompatibility", "AVR", "1", "AVR", "1", _avr.BlockNumber, _avr.Version, _avr.Revision},
            New Object() {"UiBindings", 1, "AVR", "1", "SetpointView", "uiSetpoint"}}
        rows.AddRange(extraRows)
        _app.DatabaseFile = TestDomain.MakeDatabase(rows.ToArray())
        _controller = New SetpointController()
        Dim view As BaseView = _controller.CreateEZView(_app, "SetpointView", "Setpoint")
        view.Show()
        _controller.UpdateScreenThreadSafe()
        Return view
    End Function

    Private Shared Function TextOf(view As BaseView, name As String) As TextBox
        Return view.Controls.Find(name, True).Single().Controls.Find("uiText", True).OfType(Of TextBox)().Single()
    End Function

    ''' <summary>The user types a value into the box and leaves it.</summary>
    Private Shared Sub Type(view As BaseView, box As TextBox, text As String)
        Application.DoEvents()
        box.Focus()
        box.Text = text
        view.Controls.Find("uiEnable", True).Single().Focus()
    End Sub

    Private ReadOnly Property Setpoint As Single
        Get
            Return _avr.FindInput("SETPOINT").get_Value(ConfigType.File).FloatValue
        End Get
    End Property

    <Fact>
    Public Sub SettingShowsTheBlockValueAndWritesAChangedOneBack()
        Dim view As BaseView = OpenScreen()
        Dim box As TextBox = TextOf(view, "uiSetpoint")
        Assert.Equal("123", box.Text)

        Type(view, box, "150")
        Assert.Equal(150.0F, Setpoint)
        view.Close()
    End Sub

    <Fact>
    Public Sub ScreenIsBuiltFromTheDeviceDatabase()
        ' A group made in the form's area, holding a text box the form does not have.
        Dim view As BaseView = OpenScreen(
            New Object() {"UIScreenDef", 1, "SetpointController", "SetpointView"},
            New Object() {"UIScreenDefContainers", 1, 1, CInt(EZContainerTypeID.Blank), 0, "uiArea", ""},
            New Object() {"UIScreenDefContainers", 2, 1, CInt(EZContainerTypeID.EZGroup), 1, "uiBuiltGroup", "uiArea"},
            New Object() {"UIScreenDefControls", 1, 1, "SetpointView", "uiBuilt", "EZTextBoxBasic", 0, 2})

        Dim group As Control = view.Controls.Find("uiBuiltGroup", True).Single()
        Assert.IsType(Of EZContainerGroup)(group)
        Assert.IsType(Of EZTextBoxBasic)(group.Controls.Find("uiBuilt", True).Single())
        view.Close()
    End Sub

    <Fact>
    Public Sub FormulaOfTheBindingConvertsTheShownValue()
        Dim view As BaseView = OpenScreen(
            New Object() {"UIBindingFormulas", 1, "Scale", "[val]*[param]"},
            New Object() {"UIBindingProperties", 1, 1, CInt(DXBindingPropertyTypeEnum.BindingFormula), -1, "", "1,10"})
        Assert.Equal("1230", TextOf(view, "uiSetpoint").Text)
        view.Close()
    End Sub

    <Fact>
    Public Sub FormulaOfTheBindingWorksLeftToRight()
        ' 123/3/41-1+1 is 1; grouped from the right it would be 123/(3/41)-(1+1).
        Dim view As BaseView = OpenScreen(
            New Object() {"UIBindingFormulas", 1, "Chain", "[val]/[param]/[param]-[param]+[param]"},
            New Object() {"UIBindingProperties", 1, 1, CInt(DXBindingPropertyTypeEnum.BindingFormula), -1, "", "1,3,41,1,1"})
        Assert.Equal("1", TextOf(view, "uiSetpoint").Text)
        view.Close()
    End Sub

    <Fact>
    Public Sub ValueOutsideTheNumericRangeIsNotWritten()
        Dim view As BaseView = OpenScreen(New Object() {"UIBindingProperties", 1, 1, CInt(DXBindingPropertyTypeEnum.NumericRange), -1, "", "0,200"})
        Type(view, TextOf(view, "uiSetpoint"), "250")
        Assert.Equal(123.0F, Setpoint)
        view.Close()
    End Sub

    <Fact>
    Public Sub ControlOfABlockVersionTheDeviceLacksIsHidden()
        ' uiEnable is bound to a later version of the AVR block than the settings hold.
        Dim view As BaseView = OpenScreen(
            New Object() {"ObjDefsCompatibility", "AVR", "2", "AVR", "2", _avr.BlockNumber, _avr.Version + 1, _avr.Revision},
            New Object() {"UiBindings", 2, "AVR", "2", "SetpointView", "uiEnable"})
        Assert.True(view.Controls.Find("uiSetpoint", True).Single().Visible)
        Assert.False(view.Controls.Find("uiEnable", True).Single().Visible)
        view.Close()
    End Sub

    <Fact>
    Public Sub InitialsSetOnTheDeviceAreTheOnesItShows()
        Dim device As IDevice = CType(_app, IApplication).Device
        device.SetInitials("XY")
        Assert.Equal("XY", device.Initials)
    End Sub

    <Fact>
    Public Sub TheFindDialogListsEachWindowOnce()
        Dim windows As String() = Nothing
        WhenShown(Of FindDialog)(
            Sub(dialog)
                windows = CType(dialog.Controls.Find("cboWindow", True).Single(), ComboBox).Items.Cast(Of String)().ToArray()
                CType(dialog.Controls.Find("btnCancel", True).Single(), Button).PerformClick()
            End Sub)
        CType(_app, IFindInWindowApp).FindDialog(IFindInWindowApp.AvailableWindows.Diagram_File)
        Assert.Equal(windows.Distinct(), windows)
    End Sub

    <Fact>
    Public Sub TheAssignDialogLinksAnInputToAnotherBlocksOutput()
        Dim enable As IBlockIO = _avr.FindInput("ENABLE")
        WhenShown(Of AssignInputDialog)(
            Sub(dialog)
                ' The user opens the Ports tab, picks a block (its first output is selected) and confirms.
                CType(dialog.Controls.Find("uiTabPages", True).Single(), TabControl).SelectedIndex = 0
                CType(dialog.Controls.Find("uiBlockList", True).Single(), ComboBox).SelectedItem = "GENSIM"
                CType(dialog.Controls.Find("OK_Button", True).Single(), Button).PerformClick()
            End Sub)
        Using dialog As New AssignInputDialog()
            dialog.ShowDialog(Nothing, _app, enable, ConfigType.File)
        End Using
        Assert.Equal("GENSIM", enable.get_Assignment(ConfigType.File).BlockName)
    End Sub

    <Fact>
    Public Sub TheAssignDialogOpensForAPortTheBlockLacks()
        Dim shown As EventHandler = WhenShown(Of AssignInputDialog)(
            Sub(dialog)
                CType(dialog.Controls.Find("Cancel_Button", True).Single(), Button).PerformClick()
            End Sub)
        Try
            Using dialog As New AssignInputDialog()
                Assert.Equal(DialogResult.Cancel, dialog.ShowDialog(Nothing, _app, "AVR", 999, PortType.Input, ConfigType.File))
            End Using
        Finally
            RemoveHandler Application.Idle, shown
        End Try
    End Sub

    ''' <summary>An assignment list item converted to the port it is wired to still names its own port.</summary>
    <Fact>
    Public Sub ConvertingAnAssignmentListItemLeavesTheItem()
        Dim setpoint As IBlockIO = _avr.FindInput("SETPOINT")
        Dim item As New DB_AssignmentListItem(_app)
        item.BlockIO.SetProperties(setpoint)
        Assert.NotNull(item.ConvertAssignment(ConfigType.File))
        Assert.Equal(CInt(_avr.BlockNumber), item.BlockIO.BlockNumber)
        Assert.Equal(CInt(setpoint.IONumber), item.BlockIO.PortNumber)
    End Sub

    ''' <summary>A screen's copy of an assignment list item, disposed with the screen, leaves the item's current assignments.</summary>
    <Fact>
    Public Sub DisposingACopyOfAnAssignmentListItemLeavesTheItem()
        Dim item As New DB_AssignmentListItem(_app)
        Dim current As New DB_BlockIO(_app)
        item.SetCurrentAssignment(ConfigType.File, current)
        CType(item.Clone(), DB_AssignmentListItem).Dispose()
        Assert.Same(current, item(ConfigType.File))
    End Sub

    <Fact>
    Public Sub FlowContainerKeepsTheWidthsOfItsControls()
        Using flow As New EZContainerFlowLeftToRight()
            flow.AddControl(New Panel With {.Width = 50})
            flow.AddControl(New Panel With {.Width = 120})
            flow.InitComplete()
            Assert.Equal({50, 120}, flow.GetControls().Select(Function(c) c.Width))
        End Using
    End Sub

    <Fact>
    Public Sub LedShowsTheColourOfTheRangeTheValueIsIn()
        Using led As New EZMeterLEDNormal With {.LEDRangeText = "10,0,Green"}
            led.SetValue("5")
            Dim shapes As Microsoft.VisualBasic.PowerPacks.ShapeContainer = led.Controls.Find("ShapeContainer1", True).OfType(Of Microsoft.VisualBasic.PowerPacks.ShapeContainer)().Single()
            Assert.True(shapes.Shapes.OfType(Of Microsoft.VisualBasic.PowerPacks.Shape)().Single(Function(sh) sh.Name = "uiLedBrightGreen").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BarMeterWithoutCaptionShowsTheValue()
        Using meter As New EZMeterVerticalProgressBar()
            meter.Init(_app, New List(Of DXMeterProperty) From {New DXMeterProperty(DXPropertyType.NumericRange, "0,10", "")})
            meter.SetValue("5")
            Assert.Equal(50000, meter.Controls.Find("uiBar", True).OfType(Of ProgressBar)().Single().Value)
        End Using
    End Sub

    Private Shared Function Pairs(ParamArray names As String()) As List(Of DB_NameDataPair)
        Return names.Select(Function(n, i) New DB_NameDataPair With {.Name = n, .Data = CStr(i + 1)}).ToList()
    End Function

    <Fact>
    Public Sub MultiselectTakesBackTheValueItReports()
        Using ms As New EZMultiselect()
            ms.DXApplyProperty(EZSettingProperties.EZPROP_ENUMVALUES, Pairs("A", "B", "C"))
            ms.DXApplyProperty(EZSettingProperties.EZPROP_ENUMVALUES, Pairs("A", "B", "C"))
            Assert.Equal(3, ms.GetAvailable().Count)
            ' The control reports two selected items as "1,2".
            ms.DXSetValue("1,2")
            Assert.Equal({1, 2}, ms.GetSelectedData())
        End Using
    End Sub

    <Fact>
    Public Sub RadioButtonColumnsHoldTheSetCount()
        Using rb As New EZRadioButton With {.RadioControlsPerColumn = 3}
            rb.DXApplyProperty(EZSettingProperties.EZPROP_ENUMVALUES, Pairs("A", "B", "C", "D", "E", "F", "G"))
            Dim flow As FlowLayoutPanel = rb.Controls.Find("uiFlow", True).OfType(Of FlowLayoutPanel)().Single()
            Dim breaks As Integer() = Enumerable.Range(0, 7).Where(Function(i) flow.GetFlowBreak(flow.Controls("rb_" & i))).ToArray()
            Assert.Equal({2, 5}, breaks)
        End Using
    End Sub

    <Fact>
    Public Sub InvertedSwitchSavesTheValueItShows()
        Dim saved As String = Nothing
        Using sw As New EZSwitchControl With {.InvertLogic = True, .DXCanSave = True}
            sw.DXInitControl(_app, ConfigType.File, Function(v As String, c As Control)
                                                        saved = v
                                                        Return True
                                                    End Function, Nothing)
            sw.DXSetValue("True")
            sw.DXEventUpdateComplete()
            sw.SaveData()
        End Using
        Assert.Equal("True", saved)
    End Sub

    ''' <summary>A blank address from the settings, with no blank warning asked for, shows as 0.0.0.0.</summary>
    <Fact>
    Public Sub IPAddressShowsABlankValueAsZeros()
        Using ip As New EZIPAddressControl()
            ip.DXSetValue("16909060")
            ip.DXSetValue("")
            Assert.Equal("0.0.0.0", ip.IPAddressText)
        End Using
    End Sub

    ''' <summary>File, checked while its screen's rules had disabled it, comes back with RAM and Flash taken away in the same call.</summary>
    <Fact>
    Public Sub FileRamFlashTakesEveryStateOfOneCall()
        Using frf As New FileRamFlashUC()
            frf.ConfigurationType = ConfigType.FileCfg
            frf.Controls.Find("uiRBFile", True).Single().Enabled = False
            frf.UpdateAvailableState(True, False, False)
            Dim file, ram, flash As Boolean
            frf.GetEnabledStates(file, ram, flash)
            Assert.Equal({True, False, False}, {file, ram, flash})
        End Using
    End Sub

    ''' <summary>Find in a window the dialog does not offer (Mainline Execution, not a FCIM or BCM device) finds the focused block there.</summary>
    <Fact>
    Public Sub FindInAWindowTheDialogDoesNotOfferFindsTheFocusedBlock()
        WhenShown(Of FindDialog)(
            Sub(dialog)
                Dim find As Button = CType(dialog.Controls.Find("btnFind", True).Single(), Button)
                CType(If(find.Enabled, find, dialog.Controls.Find("btnCancel", True).Single()), Button).PerformClick()
            End Sub)
        Dim info As IFindInWindowApp.FindInfo = CType(_app, IFindInWindowApp).FindDialog(IFindInWindowApp.AvailableWindows.Mainline_Execution_View)
        Assert.Equal("BCM00", info.BlockName)
        Assert.Equal("MainlineExecutionController", info.ControllerNameAndType)
    End Sub

    ''' <summary>The assign dialog's constant (SETPOINT's), in decimal, shows its value in the value box.</summary>
    <Fact>
    Public Sub AConstantInDecimalShowsItsValue()
        Using control As New HexValueControl()
            control.Initialize(New Assignment(_avr.FindInput("SETPOINT").get_Assignment(ConfigType.File)), ConfigType.File)
            Assert.Equal("123", control.Controls.Find("uiValue", True).Single().Text)
        End Using
    End Sub

    ''' <summary>The only selected item of a multi-select list cannot be made the second: the call returns False.</summary>
    <Fact>
    Public Sub TheOnlySelectedItemIsNotMadeSecond()
        Using list As New MultiSelect()
            list.AddSelected(1, "A")
            Dim result As Task(Of Boolean) = Task.Run(Function() list.MakeSecondSelected("A"))
            Assert.True(result.Wait(10000), "MakeSecondSelected did not return")
            Assert.False(result.Result)
        End Using
    End Sub
End Class
