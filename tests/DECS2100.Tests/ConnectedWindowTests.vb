Imports System.Reflection
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The DECS-2100 window of a connected device (the stand-in), as the shell opens it.</summary>
Public Class ConnectedWindowTests

    <Fact>
    Public Sub AssociateFileNamesTheFileTheUserChooses()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open()
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
            Dim item As DevExpress.XtraBars.BarItem = CType(GetType(MainMDIView).GetProperty("uiConfigurationsAssociateFile", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), DevExpress.XtraBars.BarItem)
            ChoosingFile(file, AddressOf item.PerformClick)
            Assert.Equal(file, app.FileConfigNamenPath)
        End Using
    End Sub

    '''
    ''' Connect with "View memory only" opens the memory view of the device once, in byte mode: Read shows its
    ''' 256 bytes in 16 rows of 16, each row headed by its own address.
    '''
    <Fact>
    Public Sub ViewMemoryOnlyOpensTheMemoryView()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open()
            Dim view As Form = device.Shell.MdiChildren.Single()
            Assert.IsType(Of Basler.BESTCOMSPro.ScreenLibrary.StandaloneMemoryView)(view)
            Dim control As Object = Nothing
            Dim grid As DataGridView = ReadMemoryView(view, control)
            Assert.Equal(16, grid.Rows.Count)
            Assert.Equal("10", grid.Rows(1).HeaderCell.Value)
        End Using
    End Sub

    ''' <summary>Reads the memory view's bytes (its Read button) and gives its grid once filled, and its control.</summary>
    Private Shared Function ReadMemoryView(ByVal view As Form, ByRef control As Object) As DataGridView
        control = view.GetType().GetProperty("uiMemoryControl", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(view)
        Dim grid As DataGridView = CType(control.GetType().GetProperty("uiData", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), DataGridView)
        CType(control.GetType().GetProperty("uiRead", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), Button).PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        While grid.Rows.Count = 0 AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return grid
    End Function

    ''' <summary>An edit in the memory view, in View Edit Mode, is on the device when the user leaves the cell: 5A typed at 0x2.</summary>
    <Fact>
    Public Sub AByteEditedInTheMemoryViewIsWrittenToTheDevice()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open(change:=True)
            Dim view As Form = device.Shell.MdiChildren.Single()
            Dim control As Object = Nothing
            Dim grid As DataGridView = ReadMemoryView(view, control)
            CType(control.GetType().GetProperty("uiViewEditMode", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), DevExpress.XtraBars.BarCheckItem).Checked = True
            grid.CurrentCell = grid(2, 0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "5A"
            grid.CurrentCell = grid(2, 1)
            Assert.Equal(CByte(&H5A), device.Connection.ReadDevice(2, 1).Buffer.Single())
        End Using
    End Sub

    ''' <summary>A value too long for a byte, 1234 typed at 0x2 in the memory view, is refused: the device keeps its bytes at 0x2 and 0x3.</summary>
    <Fact>
    Public Sub AValueTooLongForAByteIsNotWrittenToTheDevice()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open(change:=True)
            Dim control As Object = Nothing
            Dim grid As DataGridView = ReadMemoryView(device.Shell.MdiChildren.Single(), control)
            Dim before As Byte() = device.Connection.ReadDevice(2, 2).Buffer.ToArray()
            CType(control.GetType().GetProperty("uiViewEditMode", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), DevExpress.XtraBars.BarCheckItem).Checked = True
            grid.CurrentCell = grid(2, 0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "1234"
            grid.EndEdit()
            Assert.Equal(before, device.Connection.ReadDevice(2, 2).Buffer.ToArray())
        End Using
    End Sub

    ''' <summary>Read with a mistyped start address, 0x1O0 (a letter O), tells the user the entry is not valid and reads nothing.</summary>
    <Fact>
    Public Sub AMistypedStartAddressIsReportedWhenReadIsPressed()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open()
            Dim control As Object = Nothing
            ReadMemoryView(device.Shell.MdiChildren.Single(), control)
            control.GetType().GetProperty("uiStartAddress", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control).EditValue = "0x1O0"
            Dim told As Boolean = False
            Dim answer As EventHandler = Sub(sender, e)
                                             Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(form) form.GetType().Name = "MessageBoxForm" AndAlso form.Visible)
                                             If box Is Nothing Then Return
                                             told = True
                                             box.Close()
                                         End Sub
            AddHandler Application.Idle, answer
            Try
                CType(control.GetType().GetProperty("uiRead", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), Button).PerformClick()
            Finally
                RemoveHandler Application.Idle, answer
            End Try
            Assert.True(told)
        End Using
    End Sub

    ''' <summary>
    ''' With auto refresh on (interval 0), a value being typed when the refresh shows its read, 5 of 5A at 0x2, is not
    ''' written to the device.
    ''' </summary>
    <Fact>
    Public Sub AValueBeingTypedWhenTheAutoRefreshShowsItsReadIsNotWritten()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open(change:=True)
            Dim control As Object = Nothing
            Dim grid As DataGridView = ReadMemoryView(device.Shell.MdiChildren.Single(), control)
            Dim before As Byte = device.Connection.ReadDevice(2, 1).Buffer.Single()
            Dim item As Func(Of String, Object) = Function(name) control.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control)
            CType(item("uiViewEditMode"), DevExpress.XtraBars.BarCheckItem).Checked = True
            item("uiRefreshInterval").EditValue = 0
            CType(item("uiEnableRefresh"), CheckBox).Checked = True
            grid.CurrentCell = grid(2, 0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "5"
            Dim until As Date = Now.AddSeconds(10)
            While grid.IsCurrentCellInEditMode AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.False(grid.IsCurrentCellInEditMode)
            Assert.Equal(before, device.Connection.ReadDevice(2, 1).Buffer.Single())
        End Using
    End Sub

    ''' <summary>At security level 1 a click on the memory view's View Edit Mode leaves its cells closed to typing.</summary>
    <Fact>
    Public Sub TheMemoryViewTakesNoEditModeAtLevelOne()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open()
            Dim control As Object = Nothing
            Dim grid As DataGridView = ReadMemoryView(device.Shell.MdiChildren.Single(), control)
            CType(control.GetType().GetProperty("uiViewEditMode", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), DevExpress.XtraBars.BarCheckItem).PerformClick()
            Assert.Equal(DataGridViewEditMode.EditProgrammatically, grid.EditMode)
        End Using
    End Sub

    ''' <summary>
    ''' The memory view's Tools menu opened and left with Escape, then the view closed: its disposed menu strip is not left as
    ''' the keyboard capture that the message loop asks for a handle at the next click (Mono: Cannot access a disposed object).
    ''' </summary>
    <Fact>
    Public Sub MemoryViewClosedAfterItsMenuWasUsedLeavesNoMenuBehind()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open()
            Dim view As Form = device.Shell.MdiChildren.Single()
            Dim tools As ToolStripMenuItem = FileWindow.AllControls(view).OfType(Of MenuStrip)().Single().Items.OfType(Of ToolStripMenuItem)().Single(Function(item) item.Text = "Tools")
            tools.ShowDropDown()
            Dim escape As Message = Message.Create(tools.DropDown.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
            tools.DropDown.PreProcessMessage(escape)
            view.Close()
            Dim capture As Control = CType(GetType(Application).GetProperty("KeyboardCapture", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Control)
            Assert.True(capture Is Nothing OrElse Not capture.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' Real Time Monitor chosen in the View Explorer again after another screen, as the tree reports a click: the
    ''' open monitor is brought forward and no second one is made.
    ''' </summary>
    <Fact>
    Public Sub RealTimeMonitorChosenAgainIsBroughtForward()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open()
            For Each name As String In {"Real Time Monitor", "Metrics", "Real Time Monitor"}
                ChooseInViewExplorer(app, name)
                ' The screen refreshes its settings from the device before the next choice.
                Dim until As Date = Now.AddSeconds(3)
                While Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
            Next
            Dim monitors As BaseView() = app.MeterControllers.Controllers.Cast(Of BaseController)().Select(Function(c) c.View).Where(Function(v) v.Name = "RTView").ToArray()
            Assert.Same(monitors.Single(), app.MainView.uiMeteringDockPanel.ActiveDocument)
        End Using
    End Sub

    ''' <summary>
    ''' Status > Inputs chosen in the View Explorer shows an LED per contact input of the device's I/O block,
    ''' lit as the device holds it (IN1 and IN3 closed, IN2 open).
    ''' </summary>
    <Fact>
    Public Sub StatusInputsShowTheStatesOfTheContactInputs()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open()
            ChooseInViewExplorer(app, "Status", "Inputs")
            Dim view As BaseView = app.MeterControllers.Controllers.Cast(Of BaseController)().Single(Function(c) c.View.Name = "MeterInputOutputView").View
            Dim leds As EZMeterLEDNormal() = FileWindow.AllControls(view).OfType(Of EZMeterLEDNormal)().ToArray()
            Dim until As Date = Now.AddSeconds(10)
            While leds.Any(Function(led) led.Caption = "") AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Dim lit As Func(Of EZMeterLEDNormal, Integer) = Function(led) CType(led.Controls.Find("uiLED", True).Single().Controls.Cast(Of Object)().SelectMany(Function(c) CType(c.Shapes, IEnumerable).Cast(Of Object)()).Single(Function(shape) shape.Visible).FillColor, Drawing.Color).ToArgb()
            Assert.Equal({"IN1", "IN2", "IN3", "IN4"}, leds.Select(Function(led) led.Caption.Split(" "c)(0)).ToArray())
            Assert.Equal(lit(leds(0)), lit(leds(2)))
            Assert.NotEqual(lit(leds(0)), lit(leds(1)))
        End Using
    End Sub

    ''' <summary>Tools > Set Security Level in the window asks for the level, as the shell's item does, and the window takes it.</summary>
    <Fact>
    Public Sub SetSecurityLevelAsksForTheLevelTheWindowTakes()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open(change:=True)
            Dim answer As EventHandler = Sub(sender, e)
                                             Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(form) form.Text = "Set Security Level")
                                             If dialog Is Nothing Then Return
                                             CType(dialog.Controls.Find("uiLevel", True).Single(), NumericUpDown).Value = 1
                                             dialog.AcceptButton.PerformClick()
                                         End Sub
            AddHandler Application.Idle, answer
            Try
                WindowItem(app, "uiSetSecurityLevel").PerformClick()
            Finally
                RemoveHandler Application.Idle, answer
            End Try
            Assert.Equal(1, app.SecurityLevel)
            Assert.Contains("Level: 1)", app.MainView.Text)
            Assert.Contains("Level: 1)", WindowItem(app, "uiControllerType").Caption)
        End Using
    End Sub

    ''' <summary>Tools > Upload Firmware's file dialog starts in the folder of the package the user opened last.</summary>
    <Fact>
    Public Sub PackageUploaderStartsInTheFolderOfTheLastPackage()
        Dim saved As String = Basler.BESTCOMSPro.DataLibrary.AppDatabase.ReadSettingShared(Basler.BESTCOMSPro.DataLibrary.AppSettingsEnum.RecentFirmwarePackage, "*EMPTY*")
        Dim folder As String = Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar)
        Basler.BESTCOMSPro.DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(Basler.BESTCOMSPro.DataLibrary.AppSettingsEnum.RecentFirmwarePackage, Path.Combine(folder, "unit.bef"))
        Try
            Using device As New ConnectedDevice()
                Dim type As Type = GetType(Domain).Assembly.GetType(GetType(Domain).Namespace & ".PackageController")
                Using controller As BasePackageController = CType(Activator.CreateInstance(type, device.Open(), BasePackageController.PackageModes.Default), BasePackageController)
                    controller.Initialize("BESTCOMS™Pro")
                    Assert.Equal(folder, CStr(GetType(BasePackageController).GetField("_initialDirectory", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(controller)))
                End Using
            End Using
        Finally
            Basler.BESTCOMSPro.DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(Basler.BESTCOMSPro.DataLibrary.AppSettingsEnum.RecentFirmwarePackage, saved)
        End Try
    End Sub

    ''' <summary>The window's Alarm Status opens the alarm list, as the shell's View > Alarms does.</summary>
    <Fact>
    Public Sub AlarmStatusOpensTheAlarmList()
        Using device As New ConnectedDevice(withShell:=True)
            WindowItem(device.Open(), "uiAlarmStatus").PerformClick()
            Assert.Single(Application.OpenForms.Cast(Of Form)().Where(Function(form) form.Name = "AlarmsDialog")).Close()
        End Using
    End Sub

    Private Shared Function WindowItem(ByVal app As Domain, ByVal name As String) As DevExpress.XtraBars.BarItem
        Return CType(GetType(MainMDIView).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), DevExpress.XtraBars.BarItem)
    End Function

    ''' <summary>
    ''' Behind the level check (the program's security object at the change level), Limiters > VARL's Enable Limiter
    ''' ticked as a click ticks it is written to the device as the port's number: the window closed and the device
    ''' read again, the screen shows it ticked.
    ''' </summary>
    <Fact>
    Public Sub LimiterEnableTickedIsOnTheDeviceAfterARereadOfIt()
        Using device As New ConnectedDevice()
            Dim enableLimiter As Func(Of Domain, CheckBox) =
                Function(app)
                    Dim controller As BaseDataController = CType(app.CreateController("VARLConfigurationController"), BaseDataController)
                    controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = "VARLConfigurationController", .ViewName = "VARLConfigurationView", .TreeNodeName = "VARL", .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
                    controller.View.Show()
                    controller.UpdateScreenThreadSafe()
                    Return controller.View.Controls.Find("uiEnableLimiter", True).Single().Controls.Find("uiCheck", True).OfType(Of CheckBox)().Single()
                End Function
            Dim first As Domain = device.Open(change:=True)
            Dim check As CheckBox = enableLimiter(first)
            Assert.False(check.Checked)
            check.Checked = True
            first.ClosePlugin()

            Assert.True(enableLimiter(device.Open()).Checked)
        End Using
    End Sub

    ''' <summary>Copy To File chosen on an input's Flash description cell copies its Flash assignment to the File, not its RAM one.</summary>
    <Fact>
    Public Sub CopyToFileOnTheFlashDescriptionCopiesTheFlashAssignment()
        AddHandler Application.Idle, AddressOf AnswerNoToSaving
        Try
            Using device As New ConnectedDevice()
                Dim app As Domain = device.Open(change:=True)
                Dim setpoint As Basler.BESTCOMSPro.ccTool.App.IBlockIO = app.BlockList.GetBlock("AVR").FindInput("SETPOINT")
                setpoint.UpdateAssignment(New Basler.BESTCOMSPro.ccTool.App.Assignment("77", setpoint.DataType, Basler.BESTCOMSPro.Utilities.NumberBaseType.Decimal), Basler.BESTCOMSPro.Utilities.ConfigType.Flash)
                ChooseOnAppConfigCell(app, "SETPOINT", "Flash_User_Description", "mnuCopyToFile")
                Assert.Equal("77", setpoint.get_Assignment(Basler.BESTCOMSPro.Utilities.ConfigType.File).StringValue)
            End Using
        Finally
            RemoveHandler Application.Idle, AddressOf AnswerNoToSaving
        End Try
    End Sub

    ''' <summary>Copy Description To File chosen on an assigned input's Flash description or Flash input cell copies its Flash description, not its RAM one.</summary>
    <Theory>
    <InlineData("Flash_User_Description")>
    <InlineData("Flash_Input")>
    Public Sub CopyDescriptionToFileOnAFlashCellCopiesTheFlashDescription(ByVal field As String)
        AddHandler Application.Idle, AddressOf AnswerNoToSaving
        Try
            Using device As New ConnectedDevice()
                Dim app As Domain = device.Open(change:=True)
                Dim setpoint As Basler.BESTCOMSPro.ccTool.App.IBlockIO = app.BlockList.GetBlock("AVR").FindInput("SETPOINT")
                setpoint.UpdateAssignment(New Basler.BESTCOMSPro.ccTool.App.Assignment("77", setpoint.DataType, Basler.BESTCOMSPro.Utilities.NumberBaseType.Decimal), Basler.BESTCOMSPro.Utilities.ConfigType.Flash)
                setpoint.set_UserDescription(Basler.BESTCOMSPro.Utilities.ConfigType.Flash, "Flash text")
                ChooseOnAppConfigCell(app, "SETPOINT", field, "mnuCopyDescriptionToFile")
                Assert.Equal("Flash text", setpoint.get_UserDescription(Basler.BESTCOMSPro.Utilities.ConfigType.File))
            End Using
        Finally
            RemoveHandler Application.Idle, AddressOf AnswerNoToSaving
        End Try
    End Sub

    ''' <summary>The Application Config View's menu item chosen after a right click in the cell of this AVR port and column.</summary>
    Private Shared Sub ChooseOnAppConfigCell(ByVal app As Domain, ByVal port As String, ByVal field As String, ByVal item As String)
        Dim controller As BaseDataController = CType(app.CreateController("AppConfigController"), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = "AppConfigController", .ViewName = "AppConfigView", .TreeNodeName = "Application Config View", .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
        Dim view As Control = controller.View
        view.Show()
        Dim blocks As DevExpress.XtraGrid.Views.Grid.GridView = CType(CType(view.Controls.Find("uiData", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim avr As Integer = Enumerable.Range(0, blocks.RowCount).Single(Function(i) CStr(blocks.GetRowCellValue(i, "Block_Name")) = "AVR")
        blocks.ExpandMasterRow(avr, 0)
        Application.DoEvents()
        Dim ports As DevExpress.XtraGrid.Views.Grid.GridView = CType(blocks.GetDetailView(avr, 0), DevExpress.XtraGrid.Views.Grid.GridView)
        Dim row As Integer = Enumerable.Range(0, ports.RowCount).Single(Function(i) CStr(ports.GetRowCellValue(i, "Input_Output_Name")) = port)
        Dim surface As DataGridView = CType(GetType(DevExpress.XtraGrid.Views.Base.BaseView).GetField("Surface", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ports), DataGridView)
        ports.Focus()
        Dim column As DataGridViewColumn = surface.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) TypeOf c.Tag Is DevExpress.XtraGrid.Columns.GridColumn AndAlso CType(c.Tag, DevExpress.XtraGrid.Columns.GridColumn).FieldName = field)
        Dim cell As Drawing.Rectangle = surface.GetCellDisplayRectangle(column.Index, row, False)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(surface, {New MouseEventArgs(MouseButtons.Right, 1, cell.X + 5, cell.Y + 5, 0)})
        CType(view.GetType().GetProperty(item, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), ToolStripMenuItem).PerformClick()
        controller.Destroy()
    End Sub

    ''' <summary>No to the question whether to save the changed settings, which closing the device's window asks.</summary>
    Private Shared Sub AnswerNoToSaving(ByVal sender As Object, ByVal e As EventArgs)
        Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)?.Controls.OfType(Of Button)().Single(Function(b) b.Text = "No").PerformClick()
    End Sub

    ''' <summary>The View Explorer's node on this path of names chosen as the tree reports a click (its click timer's tick).</summary>
    Private Shared Sub ChooseInViewExplorer(ByVal app As Domain, ByVal ParamArray path As String())
        Dim explorer As MainMDITreeView = CType(GetType(MainMDIView).GetProperty("MeteringExplorer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), MainMDITreeView)
        Dim node As TreeNode = Nothing
        For Each name As String In path
            node = If(node Is Nothing, explorer.uiTreeView.Nodes, node.Nodes).Cast(Of TreeNode)().Single(Function(n) n.Text = name)
        Next
        GetType(MainMDITreeView).GetField("_node", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(explorer, node)
        GetType(MainMDITreeView).GetMethod("clickTimer_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(explorer, {explorer, EventArgs.Empty})
    End Sub
End Class
