Imports System.Data
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.TreeViewCollection
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The screens the device plug-ins open, each over the stand-in's settings file as a plug-in's
''' domain holds it, opened through the controller the plug-in names.
''' </summary>
Public Class ScreenTests

    ''' <summary>Opens a screen the way the main view opens a tree node: controller, then view.</summary>
    Friend Shared Function OpenScreen(Of T As BaseDataController)(app As DeviceAppDomain, viewName As String, Optional suffix As String = "") As T
        ' The controller is created by its class name, so the type argument must be the name of a
        ' controller class that the domain can create.
        Dim controller As T = CType(app.CreateController(GetType(T).Name), T)
        ' The tree item's ViewName chooses the view that the controller builds, and ViewNameSuffix
        ' passes the optional extra key, such as a configuration or a saved view's ID.
        ' TreeNodeName simply reuses the view name here.
        controller.Initialize(app, New TreeViewItem With {.ControllerName = GetType(T).Name, .ViewName = viewName,
                                                          .TreeNodeName = viewName, .ViewNameSuffix = suffix})
        ' The controller is returned already initialized, so callers reach the built screen
        ' through controller.View without a further call.
        Return controller
    End Function

    ''' <summary>
    ''' Runs the action on the first idle moment the (modal) form whose class has the given name is
    ''' showing.
    ''' </summary>
    Friend Shared Sub WhenShown(formClass As String, act As Action(Of Form))
        ' The handler is declared before it is assigned so that the lambda can refer to itself and
        ' unhook itself from Application.Idle.
        Dim handler As EventHandler = Nothing
        ' Idle fires repeatedly while a modal loop pumps messages, so this check runs many times.
        ' It acts only once a form of that class exists and is visible.
        handler = Sub()
                      ' The form is matched by its runtime class name and must be visible. This
                      ' lets a caller target a dialog created inside code it cannot reach.
                      Dim form As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = formClass AndAlso f.Visible)
                      If form IsNot Nothing Then
                          ' Unhooking comes before calling the action. If the action opens a
                          ' nested modal form, Idle fires again during it, and without this the
                          ' same action would run twice.
                          RemoveHandler Application.Idle, handler
                          ' The action runs inside the modal form's own message loop, so it must
                          ' close that form (or click a closing button) or the ShowDialog that
                          ' opened it never returns.
                          act(form)
                      End If
                  End Sub
        ' This only registers the handler. The caller must call it before the blocking ShowDialog
        ' or click that shows the form, because that call does not return until the form closes.
        AddHandler Application.Idle, handler
    End Sub

    ''' <summary>
    ''' Checks that the settings report's grid rows come from the blocks and ports of the settings
    ''' file that the domain loads.
    ''' </summary>
    <Fact>
    Public Sub SettingsReportListsThePortsOfTheSettingsFile()
        Dim app As New DeviceAppDomain()
        ' A fresh domain gives the report the unmodified settings file to list.
        Dim controller As SettingsReportController = OpenScreen(Of SettingsReportController)(app, "SettingsReportView")

        Dim grid As DevExpress.XtraGrid.GridControl = CType(controller.View.Controls.Find("uiReport", True).Single(), DevExpress.XtraGrid.GridControl)
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Each row is turned into a "Block.Port" key from its BlockName and PortName cells. For
        ' example, the AVR block's SETPOINT input gives "AVR.SETPOINT".
        Dim ports = Enumerable.Range(0, view.RowCount).Select(Function(i) CStr(view.GetRowCellValue(i, "BlockName")) & "." & CStr(view.GetRowCellValue(i, "PortName")))
        Assert.Contains("AVR.SETPOINT", ports)
    End Sub

    ''' <summary>
    ''' A saved report whose groups the user narrows and applies has changed: choosing another report asks
    ''' to save it.
    ''' </summary>
    <Fact>
    Public Sub NarrowingTheGroupsOfASavedReportAsksToSaveIt()
        ' SettingsReport is part of the user settings, which other code also reads, so the current
        ' value is kept and written back in the Finally block.
        Dim settings = Basler.ConfigSettings.UserSettings.Get().SettingsReport
        Dim reports As String = settings.Reports
        ' This replaces the report list with one saved report, id "saved", shown as "Saved". The
        ' dropdown below selects it by that id.
        settings.Reports = "<Reports version=""1""><Report version=""1"" id=""saved"" name=""Saved""><Inputs Value=""True"" /><Parameters Value=""True"" /><UserDescr Value=""False"" /></Report></Reports>"
        Dim asked As Boolean = False
        ' The handler closes any visible message box and records that one appeared. The save
        ' prompt is modal, so it can only be answered from inside its own loop, on an Idle tick.
        Dim answer As EventHandler = Sub()
                                         Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                                         If box IsNot Nothing Then
                                             asked = True
                                             box.Close()
                                         End If
                                     End Sub
        Dim controller As SettingsReportController = OpenScreen(Of SettingsReportController)(New DeviceAppDomain(), "SettingsReportView")
        ' The handler is attached only after the screen is built, and it is removed in Finally so
        ' it cannot close message boxes in later tests.
        AddHandler Application.Idle, answer
        Try
            controller.View.Show()
            Dim list As DevExpress.XtraEditors.LookUpEdit = CType(controller.View.Controls.Find("uiReportList", True).Single(), DevExpress.XtraEditors.LookUpEdit)
            ' The report selected on opening is kept, so that switching back to it at the end is
            ' the "choose another report" step that should trigger the prompt.
            Dim custom As Object = list.EditValue
            list.EditValue = "saved"
            ' Unchecking the first group and then applying makes the saved report's groups differ
            ' from what was stored, which marks the report as changed.
            CType(controller.View.Controls.Find("uiBlockGroups", True).Single(), CheckedListBox).SetItemChecked(0, False)
            CType(controller.View.Controls.Find("uiApply", True).Single(), Button).PerformClick()
            ' Leaving the changed report is the point where the save prompt should appear. The
            ' prompt shows modally during this assignment and the Idle handler closes it.
            list.EditValue = custom

            Assert.True(asked)
        Finally
            ' The view is disposed even if an assertion fails, so its forms do not outlive the
            ' test.
            controller.View.Dispose()
            RemoveHandler Application.Idle, answer
            settings.Reports = reports
        End Try
    End Sub

    ''' <summary>
    ''' Group marks changed after Apply wait for the next Apply, even when another setting is changed
    ''' meanwhile.
    ''' </summary>
    <Fact>
    Public Sub GroupMarksChangedAfterApplyWaitForTheNextApply()
        Dim controller As SettingsReportController = OpenScreen(Of SettingsReportController)(New DeviceAppDomain(), "SettingsReportView")
        Try
            controller.View.Show()
            ' Checking every group and applying sets a known starting point in which every group
            ' is selected in the stored settings.
            CType(controller.View.Controls.Find("uiCheckAll", True).Single(), Button).PerformClick()
            CType(controller.View.Controls.Find("uiApply", True).Single(), Button).PerformClick()
            ' The second group is unchecked but not applied. The assertion reads it under the key
            ' "2".
            CType(controller.View.Controls.Find("uiBlockGroups", True).Single(), CheckedListBox).SetItemChecked(1, False)
            Dim inputs As CheckBox = CType(controller.View.Controls.Find("uiShowInputs", True).Single(), CheckBox)
            ' The input option is toggled twice, so it ends at its original value, but two change
            ' events have fired that could wrongly save the unapplied group mark.
            inputs.Checked = Not inputs.Checked
            inputs.Checked = Not inputs.Checked

            ' Group "2" must still be selected in the stored settings, because only Apply may
            ' record group changes.
            Assert.True(Basler.ConfigSettings.UserSettings.Get().SettingsReport.SelectedBlockGroups("2"))
        Finally
            controller.View.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A key that the device never issued must be rejected, leaving the domain's purchased list
    ''' empty and showing a refusal message.
    ''' </summary>
    <Fact>
    Public Sub PurchaseRefusesAKeyTheDeviceDidNotIssue()
        Dim app As New DeviceAppDomain()
        Dim message As String = Nothing
        ' The outer action runs once the purchase dialog is up. It registers the message-box
        ' action only then, so that action cannot fire on any earlier box.
        WhenShown("PurchaseBlockDialog",
            Sub(dialog)
                WhenShown("CustomMessageBox",
                    Sub(box)
                        ' The texts of every control named uiMessage are joined with spaces, so
                        ' the assertion can find the phrase wherever the box splits its message.
                        message = String.Join(" ", box.Controls.Find("uiMessage", True).Select(Function(c) c.Text))
                        box.Close()
                    End Sub)
                ' The key is sixteen copies of one letter, so it is a key the device did not
                ' issue.
                dialog.Controls.Find("uiActivationKey", True).Single().Text = "AAAAAAAAAAAAAAAA"
                ' Clicking Purchase shows the refusal box modally. The inner action reads and
                ' closes it before this click returns.
                CType(dialog.Controls.Find("uiPurchase", True).Single(), Button).PerformClick()
                ' The dialog is closed from inside its own loop, which lets the ShowDialog call
                ' below return.
                dialog.Close()
            End Sub)

        Using dialog As New PurchaseBlockDialog()
            ' ShowDialog blocks here until the action above closes the dialog, so both WhenShown
            ' registrations must come before this call.
            dialog.ShowDialog(app)
        End Using

        Assert.Empty(app.Purchased)
        Assert.Contains("Unable to purchase block", message)
    End Sub

    ''' <summary>
    ''' An offset that is not a number is told on OK, and the port keeps its display as it was.
    ''' </summary>
    <Fact>
    Public Sub AnOffsetThatIsNotANumberIsToldAndLeavesThePortAsItWas()
        Dim app As New DeviceAppDomain()
        Dim port As IBlockIO = app.BlockList.GetBlock("AVR").FindInput("SETPOINT")
        ' The port's File display is captured before the dialog opens, so a rejected edit can be
        ' compared with it afterwards.
        Dim display = port.get_DisplayBase(ConfigType.File)
        Dim told As Boolean = False
        WhenShown("EngineeringUnitsDialog",
            Sub(dialog)
                WhenShown("MessageBoxForm",
                    Sub(box)
                        told = True
                        box.Close()
                    End Sub)
                ' Display units are turned on first, so that the offset box is taken into account
                ' when OK is pressed.
                CType(dialog.Controls.Find("chkDisplayUnits", True).Single(), CheckBox).Checked = True
                ' "ten" cannot be parsed as a number, so pressing OK should raise the message box
                ' and not close the dialog.
                dialog.Controls.Find("txtOffset", True).Single().Text = "ten"
                CType(dialog.Controls.Find("OK_Button", True).Single(), Button).PerformClick()
                ' Cancel is what closes the dialog after the rejected OK. The check at the end
                ' shows whether anything had already been written to the port.
                CType(dialog.Controls.Find("Cancel_Button", True).Single(), Button).PerformClick()
            End Sub)

        Using dialog As New EngineeringUnitsDialog()
            dialog.ShowDialog(app, "AVR", port, ConfigType.File)
        End Using

        Assert.True(told)
        ' The display must be unchanged after the rejected OK and the Cancel.
        Assert.Equal(display, port.get_DisplayBase(ConfigType.File))
    End Sub

    ''' <summary>A definition added after one is removed gets a name no other definition has.</summary>
    <Fact>
    Public Sub AUserDefinitionAddedAfterARemovalHasANameOfItsOwn()
        ' The names are copied out before Cancel is clicked, because the dialog and its list close
        ' with it.
        Dim names As String() = Nothing
        WhenShown("UserDefinitionsDialog",
            Sub(dialog)
                Dim add As Button = CType(dialog.Controls.Find("uiAdd", True).Single(), Button)
                Dim list As ListBox = CType(dialog.Controls.Find("uiListDefinitions", True).Single(), ListBox)
                ' With two definitions added and then the first removed, a naming rule based only
                ' on the count would give the third definition the same name as the remaining one.
                add.PerformClick()
                add.PerformClick()
                list.SelectedIndex = 0
                CType(dialog.Controls.Find("uiRemove", True).Single(), Button).PerformClick()
                add.PerformClick()
                ' Each item's ToString is what the list displays, so these are the names the user
                ' sees.
                names = list.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
                CType(dialog.Controls.Find("uiCancel", True).Single(), Button).PerformClick()
            End Sub)

        ' This shared ShowDialog blocks until the action clicks Cancel.
        UserDefinitionsDialog.ShowDialog(New DeviceAppDomain())

        ' No name is repeated when the count of distinct names equals the total count.
        Assert.Equal(names.Length, names.Distinct().Count())
    End Sub
    ''' <summary>
    ''' A monitor view kept in the application database (BestcomsPro.dat in the Data folder beside
    ''' the program, here the test host), holding one input port of the settings file's AVR block.
    ''' </summary>
    Private Shared Function SaveMonitor(app As DeviceAppDomain, entryName As String) As String
        ' The application database file lives in a Data folder beside the running program, which
        ' in a test is the test host's folder.
        Dim dataFolder As String = Path.GetDirectoryName(Application.ExecutablePath) & "\Data"
        ' CreateDirectory does nothing if the folder already exists, so repeated runs do not fail
        ' here.
        Directory.CreateDirectory(dataFolder)
        Try
            ' CreateNew throws an IOException when the file already exists. That exception is
            ' swallowed, so an existing database is kept and only a missing one is created empty.
            File.Open(dataFolder & "\BestcomsPro.dat", FileMode.CreateNew).Dispose()
        Catch ex As IOException
        End Try
        Dim setpoint = app.BlockList.GetBlock("AVR").FindInput("SETPOINT")
        Dim viewID As String = Guid.NewGuid().ToString()
        Using db As New AppDatabase()
            ' These tables are created only if missing, with the columns the inserts below fill in
            ' order. An existing database with the same tables is reused.
            db.ExecuteQuery("CREATE TABLE IF NOT EXISTS MonitorViews (ViewID nvarchar(40) PRIMARY KEY, Name nvarchar(100), ControllerName nvarchar(100), ControllerAddress nvarchar(10), RefreshEnabled bit, RefreshInterval int, EditLock bit, RefreshIntervalMsec int)")
            db.ExecuteQuery("CREATE TABLE IF NOT EXISTS MonitorElements (ViewID nvarchar(40), ElementID nvarchar(40) PRIMARY KEY, EntryIndex int, Name nvarchar(100), ElementTypeID int, Address nvarchar(10), DataType int, DisplayType int, BlockNumber int, PortNumber int, EngUnitID nvarchar(50), ControllerID int, RegSize int, SizeInBytes int, SwapRegisters int)")
            db.ExecuteQuery("CREATE TABLE IF NOT EXISTS EngineeringUnits (EngUnitID nvarchar(40) PRIMARY KEY, StringUnits nvarchar(20), Offset int, ScaleFactor real, Precision int)")
            ' By column order, the view is named Test, with an empty controller name, address "1",
            ' refresh off, refresh interval 10, EditLock 0 (unlocked), and 10000 in
            ' RefreshIntervalMsec.
            db.ExecuteQuery(String.Format("INSERT INTO MonitorViews VALUES ('{0}', 'Test', '', '1', 0, 10, 0, 10000)", viewID))
            ' The single element gets its own GUID, entry index 0, and the caller's name. Its
            ' BlockNumber and PortNumber come from AVR's SETPOINT input, which is how the monitor
            ' finds that port again.
            db.ExecuteQuery(String.Format("INSERT INTO MonitorElements VALUES ('{0}', '{1}', 0, '{2}', 1, '0', 0, 1, {3}, {4}, '', 0, 1, 2, 0)",
                                          viewID, Guid.NewGuid(), entryName, setpoint.ParentBlock.BlockNumber, setpoint.IONumber))
        End Using
        ' A fresh GUID per call keeps each saved view separate. The returned ID is what callers
        ' pass as ViewNameSuffix, or as the list value, to pick that view.
        Return viewID
    End Function

    <Fact>
    Public Sub MonitorViewListsItsEntriesWithTheirPorts()
        Dim app As New DeviceAppDomain()
        Dim viewID As String = SaveMonitor(app, "Setpoint entry")
        ' The controller is created by hand, not through OpenScreen, so that the tree node name
        ' matches the saved view's name, Test, and the suffix carries the view's ID.
        Dim controller As MonitorViewController = CType(app.CreateController("MonitorViewController"), MonitorViewController)
        controller.Initialize(app, New TreeViewItem With {.ControllerName = "MonitorViewController", .ViewName = "MonitorView",
                                                          .TreeNodeName = "Test", .ViewNameSuffix = viewID})

        Dim grid As DataGridView = CType(controller.View.Controls.Find("uiDataGrid", True).Single(), DataGridView)
        ' The grid's placeholder row for new entries is skipped. Single then requires exactly one
        ' saved entry to be listed.
        Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) Not r.IsNewRow)
        ' Column 0 must hold the entry's own name and column 1 the name of the port it monitors.
        Assert.Equal({"Setpoint entry", app.BlockList.GetBlock("AVR").FindInput("SETPOINT").Name}, {CStr(row.Cells(0).Value), CStr(row.Cells(1).Value)})
    End Sub
    ''' <summary>
    ''' Closing a window validates its controls, under Mono all of them: with no monitor chosen the monitor's
    ''' title is hidden and not named, which must not keep the window open.
    ''' </summary>
    <Fact>
    Public Sub MonitorSetupWithNoMonitorChosenValidatesForClosing()
        Dim controller As MonitorSettingsController = OpenScreen(Of MonitorSettingsController)(New DeviceAppDomain(), "MonitorSettingsView")
        ' The view is shown first so that its controls exist and take part in validation.
        controller.View.Show()

        ' ValidateChildren returns True only when no control fails validation, which is the
        ' condition for the window to close.
        Assert.True(controller.View.ValidateChildren())
        controller.View.Close()
    End Sub
    ''' <summary>Edit is refused for a view open in the Metering Panel; closing the setup then leaves that view locked.</summary>
    <Fact>
    Public Sub MonitorSetupLeavesTheLockOfAViewOpenElsewhere()
        Dim app As New DeviceAppDomain()
        Dim viewID As String = SaveMonitor(app, "Open entry")
        Using db As New AppDatabase()
            ' Setting EditLock to 1 marks the saved view as locked, as it is while open in another
            ' window.
            db.ExecuteQuery(String.Format("UPDATE MonitorViews SET EditLock = 1 WHERE ViewID = '{0}'", viewID))
        End Using
        Dim controller As MonitorSettingsController = OpenScreen(Of MonitorSettingsController)(app, "MonitorSettingsView")
        controller.View.Show()
        ' Selecting by SelectedValue relies on the list's value member being the view ID.
        CType(controller.View.Controls.Find("uiMonitorList", True).Single(), ListBox).SelectedValue = viewID
        ' The refusal box appears modally during the Edit click, so its closer is registered
        ' before that click.
        WhenShown("MessageBoxForm", Sub(box) box.Close())
        CType(controller.View.Controls.Find("uiEditMonitor", True).Single(), Button).PerformClick()
        ' Closing the setup must not clear a lock that this setup never took.
        controller.View.Close()

        Using db As New AppDatabase()
            ' Convert.ToBoolean accepts whichever numeric type the database returns for the bit
            ' column. The lock must still be set.
            Assert.True(Convert.ToBoolean(db.GetTable(String.Format("SELECT EditLock FROM MonitorViews WHERE ViewID = '{0}'", viewID)).Rows(0)(0)))
        End Using
    End Sub
    ''' <summary>
    ''' Only the password levels up to the logged-on user's level may be offered, and in this order.
    ''' </summary>
    <Fact>
    Public Sub SecuritySettingsOfferOnlyThePasswordsUpToTheUsersLevel()
        ' The test domain's user is logged on at the Change level.
        Dim controller As SecuritySettingsController = OpenScreen(Of SecuritySettingsController)(New DeviceAppDomain(), "SecuritySettingsView")

        Dim levels As ListBox = CType(controller.View.Controls.Find("uiPasswordLevels", True).Single(), ListBox)
        ' GetItemText gives each item's displayed caption, so the check follows what the user sees
        ' rather than the item objects.
        Assert.Equal({"Tune Configuration", "Change Configuration"}, levels.Items.Cast(Of Object)().Select(Function(i) levels.GetItemText(i)))
    End Sub
    ''' <summary>
    ''' The "File" suffix opens the diagram over the settings file's configuration, whose block list
    ''' must include AVR.
    ''' </summary>
    <Fact>
    Public Sub DiagramListsTheBlocksOfTheSettingsFile()
        Dim controller As DiagramViewController = OpenScreen(Of DiagramViewController)(New DeviceAppDomain(), "DiagramView", "File")

        Dim blocks As DataGridView = CType(controller.View.Controls.Find("uiBlockList", True).Single(), DataGridView)
        ' The first cell of each row holds the block's name.
        Assert.Contains("AVR", blocks.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
    End Sub

    ''' <summary>
    ''' The inputs tree must list all of AVR's inputs, in this order.
    ''' </summary>
    <Fact>
    Public Sub ConfigureBlockListsEveryInputOfTheBlock()
        Dim app As New DeviceAppDomain()
        Dim control As New ConfigureBlockControl()
        Using dialog As New Form()
            dialog.Controls.Add(control)
            ' The form is shown before Initialize, so the control already has a window handle when
            ' it fills its tree.
            dialog.Show()
            control.Initialize(app, Basler.BESTCOMSPro.Utilities.ConfigType.File, "AVR")
            Dim inputs As DevExpress.XtraTreeList.TreeList = CType(control.Controls.Find("uiInputList", True).Single(), DevExpress.XtraTreeList.TreeList)
            ' n(0) reads each node's first column. Equal requires exactly these two inputs in this
            ' order.
            Assert.Equal({"SETPOINT", "ENABLE"}, inputs.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) CStr(n(0))))
        End Using
    End Sub

    ''' <summary>
    ''' Adding a block while no diagram is open must still make the block visible in the File
    ''' configuration.
    ''' </summary>
    <Fact>
    Public Sub ABlockAddedWithNoDiagramOpenIsShownOnTheDiagram()
        Dim app As New DeviceAppDomain()
        ' METER starts out unassigned, so any visibility afterwards comes from this add.
        Assert.False(app.BlockList.GetBlock("METER").get_IsAssigned(ConfigType.File))
        ' Configurations > Add Block opens the dialog by itself when no diagram is open.
        WhenShown("AddBlockDialog",
            Sub(dialog)
                dialog.Controls.Find("uiBlockList", True).OfType(Of ListBox)().Single().SelectedItem = "METER"
                ' OK is clicked from inside the dialog's loop, so ShowDialog returns OK below.
                CType(dialog.Controls.Find("uiOK", True).Single(), Button).PerformClick()
            End Sub)
        Using dialog As New AddBlockDialog()
            Assert.Equal(DialogResult.OK, dialog.ShowDialog(app, ConfigType.File, AddBlockMode.Add))
        End Using
        Assert.True(app.BlockList.GetBlock("METER").get_Visible(ConfigType.File))
    End Sub

    ''' <summary>The Add Block dialog's Ex Strategy tab shows each slot's box whole, beside its title showing the slot's number, slot 1 first, and the Execution Cycles choice.</summary>
    <Fact>
    Public Sub TheAddBlockDialogsExStrategyTabShowsEverySlotWhole()
        ' Filled inside the dialog's action and read after it closes. It holds 33 controls: slot
        ' n's title at index 2(n-1), its value at 2(n-1)+1, then the execution cycles choice.
        Dim boxes As Control() = Nothing
        WhenShown("AddBlockDialog",
            Sub(dialog)
                dialog.Controls.Find("uiBlockList", True).OfType(Of ListBox)().Single().SelectedItem = "METER"
                Dim tabs As DevExpress.XtraTab.XtraTabControl = CType(dialog.Controls.Find("uiTabControl", True).Single(), DevExpress.XtraTab.XtraTabControl)
                tabs.SelectedTabPage = CType(dialog.Controls.Find("uiExStrategyPage", True).Single(), DevExpress.XtraTab.XtraTabPage)
                ' DoEvents lets the newly selected tab page create and lay out its controls before
                ' their bounds are read.
                Application.DoEvents()
                ' For example, slot 3 adds uiExeTitle3 and uiExeVal3 at indexes 4 and 5. Single
                ' requires exactly one control of each name.
                boxes = Enumerable.Range(1, 16).SelectMany(Function(i) {dialog.Controls.Find("uiExeTitle" & i, True).Single(), dialog.Controls.Find("uiExeVal" & i, True).Single()}).Concat(dialog.Controls.Find("uiExecutionCycles", True)).ToArray()
                ' A box shows whole when every container it stands in shows it whole.
                Assert.All(boxes, Sub(box)
                                      Dim c As Control = box
                                      Do While c.Parent IsNot Nothing
                                          ' Each control's bounds must fit inside its parent's
                                          ' client area, checked at every level up to the form. A
                                          ' cut at any level would hide part of the box.
                                          Assert.True(c.Parent.ClientRectangle.Contains(c.Bounds), box.Name & " cut by " & c.Parent.Name)
                                          c = c.Parent
                                      Loop
                                  End Sub)
                CType(dialog.Controls.Find("Cancel_Button", True).Single(), Button).PerformClick()
            End Sub)
        Using dialog As New AddBlockDialog()
            ' A fresh domain is used because the earlier test may have assigned METER in another
            ' domain.
            dialog.ShowDialog(New DeviceAppDomain(), ConfigType.File, AddBlockMode.Add)
        End Using
        For i As Integer = 0 To 15
            ' A slot's title and value must share the same top, so they stand on one line.
            Assert.Equal(boxes(2 * i).Top, boxes(2 * i + 1).Top)
            ' The title must end before the value starts, and from slot 2 on the row must start
            ' below the previous slot's title. For i = 2, boxes(4).Top must be at least
            ' boxes(2).Bottom.
            Assert.True(boxes(2 * i).Right <= boxes(2 * i + 1).Left AndAlso (i = 0 OrElse boxes(2 * i - 2).Bottom <= boxes(2 * i).Top), "slot " & (i + 1) & " out of place")
            ' The title of slot i+1 shows its own number, so the first title reads "1".
            Assert.Equal(CStr(i + 1), boxes(2 * i).Text)
        Next
    End Sub

    ''' <summary>
    ''' The port-type column must show a name such as "Input" rather than a raw value.
    ''' </summary>
    <Fact>
    Public Sub ConfigureBlocksShowsThePortTypesByTheirNames()
        Using control As New ConfigureBlockControl()
            control.Initialize(New DeviceAppDomain(), ConfigType.File, "AVR")
            Dim inputs As DevExpress.XtraTreeList.TreeList = CType(control.Controls.Find("uiInputList", True).Single(), DevExpress.XtraTreeList.TreeList)
            ' GetDisplayText(3) reads the fourth column as the user sees it, after any formatting.
            Assert.Contains("Input", inputs.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(node) node.GetDisplayText(3)))
        End Using
    End Sub

    ''' <summary>
    ''' The AVR row of the block grid must have a detail view listing SETPOINT among its inputs.
    ''' </summary>
    <Fact>
    Public Sub TheApplicationConfigInputsListTheBlocksInputs()
        Dim controller As AppConfigController = OpenScreen(Of AppConfigController)(New DeviceAppDomain(), "AppConfigView")
        Dim blocks As DevExpress.XtraGrid.Views.Grid.GridView = CType(CType(controller.View.Controls.Find("uiData", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Single requires exactly one AVR row in the block grid.
        Dim avr As Integer = Enumerable.Range(0, blocks.RowCount).Single(Function(i) CStr(blocks.GetRowCellValue(i, "Block_Name")) = "AVR")
        ' Detail relation 1 of the AVR row is expanded, and its view is read on the next line.
        blocks.ExpandMasterRow(avr, 1)
        Dim inputs As DevExpress.XtraGrid.Views.Grid.GridView = CType(blocks.GetDetailView(avr, 1), DevExpress.XtraGrid.Views.Grid.GridView)
        Assert.Contains("SETPOINT", Enumerable.Range(0, inputs.RowCount).Select(Function(i) CStr(inputs.GetRowCellValue(i, "Input_Output_Name"))))
        ' Destroy releases the screen so it does not outlive the test.
        controller.Destroy()
    End Sub

    ''' <summary>Engineering Units chosen on a block's output row opens the dialog for that output, not for the input of the same number.</summary>
    <Fact>
    Public Sub EngineeringUnitsOnAnOutputRowAreTheOutputs()
        Dim controller As AppConfigController = OpenScreen(Of AppConfigController)(New DeviceAppDomain(), "AppConfigView")
        Dim view As Control = controller.View
        ' The view is shown so that the grid creates its surfaces and the right click below lands
        ' on painted cells.
        view.Show()
        Dim blocks As DevExpress.XtraGrid.Views.Grid.GridView = CType(CType(view.Controls.Find("uiData", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim avr As Integer = Enumerable.Range(0, blocks.RowCount).Single(Function(i) CStr(blocks.GetRowCellValue(i, "Block_Name")) = "AVR")
        ' Relation 0 here holds the block's ports with their PortType. The next lines need its
        ' detail view created, hence DoEvents.
        blocks.ExpandMasterRow(avr, 0)
        Application.DoEvents()
        Dim ports As DevExpress.XtraGrid.Views.Grid.GridView = CType(blocks.GetDetailView(avr, 0), DevExpress.XtraGrid.Views.Grid.GridView)
        ' Single requires AVR to have exactly one output. Its row index is used both to find the
        ' cell and to read the expected name.
        Dim output As Integer = Enumerable.Range(0, ports.RowCount).Single(Function(i) CStr(ports.GetRowCellValue(i, "PortType")) = "Output")

        ' A right click in the output's File Input cell, then the menu's Engineering Units.
        Dim surface As DataGridView = CType(GetType(DevExpress.XtraGrid.Views.Base.BaseView).GetField("Surface", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ports), DataGridView)
        ' Focus goes to the port grid so that the context menu acts on its rows.
        ports.Focus()
        ' Each drawing column carries its grid column in Tag. The File_Input one is chosen by
        ' field name.
        Dim column As DataGridViewColumn = surface.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) TypeOf c.Tag Is DevExpress.XtraGrid.Columns.GridColumn AndAlso CType(c.Tag, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "File_Input")
        Dim cell As Drawing.Rectangle = surface.GetCellDisplayRectangle(column.Index, output, False)
        ' A right mouse-down 5 pixels inside the cell's corner stays clear of the border and
        ' selects the output row as a real right click would.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(surface, {New MouseEventArgs(MouseButtons.Right, 1, cell.X + 5, cell.Y + 5, 0)})
        Dim port As String = Nothing
        ' Registered before the menu click, because that click opens the dialog modally and does
        ' not return until the action closes it.
        WhenShown("EngineeringUnitsDialog",
            Sub(dialog)
                port = dialog.Controls.Find("lblPort", True).Single().Text
                dialog.Close()
            End Sub)
        ' The menu item is reached through a non-public property of the view.
        CType(view.GetType().GetProperty("mnuEngineeringUnits", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), ToolStripMenuItem).PerformClick()

        ' The label must be "Output: ", a tab, and the output's name. An input of the same number
        ' would give a different label.
        Assert.Equal("Output: " & vbTab & CStr(ports.GetRowCellValue(output, "Input_Output_Name")), port)
        controller.Destroy()
    End Sub

    ''' <summary>A spreadsheet exported with no device connected keeps the RAM and Flash columns, which have nothing to show, hidden.</summary>
    <Fact>
    Public Sub AnExportWithNoDeviceHidesTheRamAndFlashColumns()
        Dim controller As AppConfigController = OpenScreen(Of AppConfigController)(New DeviceAppDomain(), "AppConfigView")
        Dim view As Control = controller.View
        view.Show()
        ' A GUID-named file in the temporary folder avoids clashing with any other workbook.
        Dim workbook As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        WhenShown("DialogForm",
            Sub(dialog)
                ' The save dialog's file name box is taken as the only ComboBox of exactly that
                ' type whose text is empty. The exact type test excludes derived combo boxes.
                dialog.Controls.OfType(Of ComboBox)().Single(Function(box) box.GetType() Is GetType(ComboBox) AndAlso box.Text = "").Text = workbook
                dialog.Controls.OfType(Of Button)().Single(Function(button) button.Text = "Save").PerformClick()
            End Sub)
        ' Export shows the save dialog modally, and the action fills in the path and clicks Save.
        CType(view.GetType().GetProperty("uiExport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), DevExpress.XtraBars.BarButtonItem).PerformClick()
        controller.Destroy()

        Using book As New OfficeOpenXml.ExcelPackage(New FileInfo(workbook))
            Dim blocks As OfficeOpenXml.ExcelWorksheet = book.Workbook.Worksheets("Blocks"), ports As OfficeOpenXml.ExcelWorksheet = book.Workbook.Worksheets("Ports")
            ' Range(5, 4) covers Blocks columns 5 to 8, and each must be hidden.
            Assert.All(Enumerable.Range(5, 4), Sub(column) Assert.True(blocks.Column(column).Hidden, "Blocks column " & column))
            ' Range(7, 7) covers Ports columns 7 to 13, and each must be hidden.
            Assert.All(Enumerable.Range(7, 7), Sub(column) Assert.True(ports.Column(column).Hidden, "Ports column " & column))
        End Using
        File.Delete(workbook)
    End Sub

    ''' <summary>
    ''' An input assigned to nothing must show the value zero.
    ''' </summary>
    <Fact>
    Public Sub AnUnassignedInputShowsAConstantOfZero()
        Dim app As New DeviceAppDomain()
        Dim enable As IBlockIO = app.BlockList.GetBlock("AVR").FindInput("ENABLE")
        ' ENABLE is confirmed unassigned in File first, so the "0" comes from that case.
        Assert.False(enable.IsAssigned(ConfigType.File))
        Dim control As New HexValueControl()
        control.Initialize(enable, ConfigType.File)
        Assert.Equal("0", control.Controls.Find("uiValue", True).Single().Text)
    End Sub

    <Fact>
    Public Sub TheExecutionStrategyListsTheBlocksExecutionsPerCycle()
        Dim app As New DeviceAppDomain()
        Dim control As New ExecutionStrategyControl()
        ' The choice list must hold at least one entry for AVR under these options.
        control.Initialize(app, ConfigType.File, "AVR", False, True)
        Dim cycles As ComboBox = CType(control.Controls.Find("uiExecutionCycles", True).Single(), ComboBox)
        Assert.NotEmpty(cycles.Items)
    End Sub

    ''' <summary>The Mainline Execution view lists the settings file's mainline blocks, its File column named for the file.</summary>
    <Fact>
    Public Sub TheMainlineExecutionViewListsTheMainlineBlocks()
        Dim controller As MainlineExecutionController = OpenScreen(Of MainlineExecutionController)(New DeviceAppDomain(), "MainlineExecutionView")
        Dim table As DataTable = CType(CType(controller.View.Controls.Find("uiDataGrid", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
        ' Column 1 holds the block names. Equal requires exactly BCM00 and CP_STATUS, in this
        ' order.
        Assert.Equal({"BCM00", "CP_STATUS"}, table.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row(1))).ToArray())
        ' For a settings file named Unit.xml, the fifth column must be named "File (Unit)".
        Assert.Equal("File (" & Path.GetFileNameWithoutExtension(StandIn.SettingsFile) & ")", table.Columns(4).ColumnName)
    End Sub

    ''' <summary>A click in a slot's column of Exe File puts the block in that slot, and the view shows its X there at once, the clicked cell still selected.</summary>
    <Fact>
    Public Sub AClickInASlotOfExeFileShowsTheBlockThere()
        Dim controller As ExecutionController = OpenScreen(Of ExecutionController)(New DeviceAppDomain(), "ExecutionView", "File")
        controller.View.Show()
        Dim grid As DevExpress.XtraGrid.GridControl = CType(controller.View.Controls.Find("uiDataGrid", True).Single(), DevExpress.XtraGrid.GridControl)
        ' The grid draws through one child DataGridView, and clicks are raised on it.
        Dim surface As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
        ' First finds OVL_P's row through its bound DataRowView, so the row index matches what is
        ' drawn.
        Dim row As DataGridViewRow = surface.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("Block Name")) = "OVL_P")
        ' Column col5 is slot 5. Its cell rectangle on OVL_P's row is where the click goes.
        Dim cell As Drawing.Rectangle = surface.GetCellDisplayRectangle(surface.Columns("col5").Index, row.Index, False)
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)
        ' Mouse-down and then click are raised in the order a real click produces them, since the
        ' view may act on either.
        For Each raise As String In {"OnMouseDown", "OnMouseClick"}
            GetType(Control).GetMethod(raise, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(surface, {click})
        Next
        Dim shown As DataRow = CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow)().First(Function(r) CStr(r("Block Name")) = "OVL_P")
        ' The bound row's data column "5" must hold X at once, with no refresh between the click
        ' and the check.
        Assert.Equal("X", CStr(shown("5")))
        ' The current cell must still be in col5 after the update, so the user's selection is not
        ' lost.
        Assert.Equal("col5", surface.Columns(surface.CurrentCell.ColumnIndex).Name)
        controller.View.Close()
    End Sub

    ''' <summary>Exe Flash opens comparing with the reference its view holds, File, not with Flash itself.</summary>
    <Fact>
    Public Sub ExeFlashOpensWithTheReferenceItsViewHolds()
        ' The "Flsh" suffix opens the Flash view, and its File radio must be the one checked.
        Dim controller As ExecutionController = OpenScreen(Of ExecutionController)(New DeviceAppDomain(), "ExecutionView", "Flsh")
        Assert.True(CType(controller.View.Controls.Find("uiFile", True).Single(), RadioButton).Checked)
        controller.View.Close()
    End Sub

    ''' <summary>The memory view's tabs and display choices and the Mainline Execution view's reference choices and check boxes show their captions whole; its reference chosen is the controller's.</summary>
    <Fact>
    Public Sub TheMemoryAndMainlineViewsShowTheirCaptionsWhole()
        Dim app As New DeviceAppDomain()
        Dim memory As Control = OpenScreen(Of Basler.BESTCOMSPro.ScreenLibrary.MemoryViewController)(app, "MemoryView").View
        Dim mainline As Control = OpenScreen(Of MainlineExecutionController)(app, "MainlineExecutionView").View
        ' Every tab page of the memory view must have a non-empty caption.
        Dim tabs As DevExpress.XtraTab.XtraTabControl = CType(memory.Controls.Find("XtraTabControl1", True).Single(), DevExpress.XtraTab.XtraTabControl)
        Assert.All(tabs.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage)(), Sub(page) Assert.NotEmpty(page.Text))
        ' Each group holds its radios in its first child. This yields the memory view's five
        ' display choices and then the Mainline view's three reference choices.
        Dim radios = memory.Controls.Find("uiDefaultDisplay", True).Concat(mainline.Controls.Find("uiReferenceGroup", True)).SelectMany(Function(group) group.Controls(0).Controls.OfType(Of RadioButton)())
        ' Equal fixes both the captions and their order across the two views.
        Assert.Equal({"Decimal", "Hex", "Binary", "Boolean", "Float", "Flash", "File", "RAM"}, radios.Select(Function(radio) radio.Text).ToArray())
        Dim views As Control = mainline.Controls.Find("GroupBox1", True).Single()
        Dim boxes As CheckBox() = views.Controls.OfType(Of CheckBox)().ToArray()
        ' A radio's or check box's caption follows its 13-pixel mark and a gap.
        Assert.All(radios.Cast(Of ButtonBase)().Concat(boxes), Sub(button) Assert.True(TextRenderer.MeasureText(button.Text, button.Font).Width + 16 <= button.Width, button.Text & " cut"))
        ' No control of the Mainline view's options panel lies under another; its check boxes stand in their group.
        For Each side As Control() In {mainline.Controls.Find("XtraScrollableControl1", True).Single().Controls.Cast(Of Control)().ToArray(), boxes}
            ' Within each of the two sets, no control's bounds may overlap another's.
            Assert.All(side, Sub(a) Assert.DoesNotContain(side, Function(b) b IsNot a AndAlso b.Bounds.IntersectsWith(a.Bounds)))
        Next
        ' DisplayRectangle excludes the group's frame and title, so each box must sit fully inside
        ' the group's inner area.
        Assert.All(boxes, Sub(box) Assert.True(views.DisplayRectangle.Contains(box.Bounds), box.Text & " outside its group"))
        ' File, the controller's first reference, is the one chosen.
        Assert.Equal("File", radios.Skip(5).Single(Function(radio) radio.Checked).Text)
    End Sub

    ''' <summary>The symbol picked in the block's Diagram Symbols list is taken when the user presses Enter.</summary>
    <Fact>
    Public Sub EnterTakesTheSymbolPickedInTheDiagramSymbolsDialog()
        Dim app As New DeviceAppDomain()
        WhenShown("DiagramSymbols",
            Sub(dialog)
                Dim symbols As ListBox = CType(dialog.Controls.Find("uiSymbolsList", True).Single(), ListBox)
                ' Focus is on the list, as when the user has just picked in it.
                symbols.Focus()
                symbols.SelectedIndex = 1
                ' Enter is passed through the form's own ProcessDialogKey, the path a real Enter
                ' key takes to the form's accept handling.
                GetType(Form).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, {Keys.Enter})
            End Sub)
        Using dialog As New DiagramSymbols()
            ' The dialog opens with LightContactor, so a DFR result can only come from the pick at
            ' index 1.
            Assert.Equal(DialogResult.OK, dialog.ShowDialog(app, "AVR", SelectedItemTypes.Block, DisplaySymbolType.LightContactor))
            Assert.Equal(DisplaySymbolType.DFR, dialog.DisplaySymbol)
        End Using
    End Sub

    ''' <summary>Find Next on a report with a find text ending in a space selects each match of the text without the space, the next one too.</summary>
    <Fact>
    Public Sub FindNextSelectsEachMatchOfTheTrimmedFindText()
        Dim controller As VerifyResolveController = OpenScreen(Of VerifyResolveController)(New DeviceAppDomain(), "VerifyResolveView")
        controller.View.Show()
        Dim report As RichTextBox = CType(controller.View.Controls.Find("uiProperties", True).Single(), RichTextBox)
        Dim findNext As Button = CType(controller.View.Controls.Find("btnFindNext", True).Single(), Button)
        ' "bcbc" has matches of "bc" at positions 0 and 2.
        report.Text = "bcbc"
        ' The find text ends in a space, and the search must ignore that space.
        controller.View.Controls.Find("txtFind", True).Single().Text = "bc "

        findNext.PerformClick()
        ' The first Find Next selects "bc" at position 0.
        Assert.Equal("bc", report.SelectedText)
        findNext.PerformClick()
        ' The second Find Next moves on to the match at position 2 rather than staying on the
        ' first.
        Assert.Equal(2, report.SelectionStart)
        Assert.Equal("bc", report.SelectedText)
        controller.View.Close()
    End Sub

    ''' <summary>
    ''' A settings file without an address entry disables the Modbus screen and shows a "not
    ''' available" message.
    ''' </summary>
    <Fact>
    Public Sub ModbusSettingsOfAFileWithNoAddressEntryAreNotAvailable()
        ' The controller is created directly and its item is marked valid and ready, so only the
        ' file's content can disable the screen.
        Dim controller As New ModbusConfigurationController()
        controller.Initialize(New DeviceAppDomain(), New TreeViewItem With {.ControllerName = "ModbusConfigurationController", .ViewName = "ModbusConfigurationView",
                                                                           .TreeNodeName = "Modbus Settings", .ViewNameSuffix = "", .IsValidScreen = True, .IsScreenReady = True})
        controller.View.Show()
        ' UpdateScreenThreadSafe applies the file's settings to the shown screen. IsScreenEnabled
        ' and ScreenMessageText are read after it.
        controller.UpdateScreenThreadSafe()

        Assert.False(controller.IsScreenEnabled)
        Assert.Contains("not available", controller.ScreenMessageText)
        controller.View.Close()
    End Sub
End Class
