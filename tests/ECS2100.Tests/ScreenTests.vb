Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ECS_2100
Imports Basler.BESTCOMSPro.MainLibrary
Imports IBlockIO = Basler.BESTCOMSPro.ccTool.App.IBlockIO
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The ECS-2100 window and its screens over a settings file.
''' </summary>
Public Class ScreenTests
    Implements IDisposable

    ' The stand-ins a test connects to and their connections, ended with the test.
    Private ReadOnly _devices As New List(Of StandIn)
    ''' <summary>
    ''' Connect adds one entry to each list per call, in matching order, so Dispose ends each
    ''' connection and then its device. xUnit creates a new instance of the class for every test, so
    ''' these lists hold only one test's connections.
    ''' </summary>
    Private ReadOnly _connections As New List(Of Basler.BESTCOMSPro.Communications.IConnection)

    ''' <summary>
    ''' The synchronization context is set on every call, before the device is made. Each call
    ''' starts a new ECS-2100 device, so a test that connects twice gets two devices, and Dispose
    ''' ends both of them.
    ''' </summary>
    Private Function Connect() As Basler.BESTCOMSPro.Communications.IConnection
        ' The shell's UI thread has WinForms' synchronization context: the jobs' results come back through its message loop.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        _devices.Add(New StandIn("ECS-2100"))
        _connections.Add(_devices.Last().Connect())
        Return _connections.Last()
    End Function

    ''' <summary>
    ''' xUnit calls Dispose after each test, whether it passed or failed. All connections are ended
    ''' before any device is disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _connections.ForEach(Sub(connection) connection.Disconnect())
        _devices.ForEach(Sub(device) device.Dispose())
    End Sub

    ''' <summary>
    ''' The walk is lazy and depth-first, with each parent yielded before its children. For a panel
    ''' holding a tree, the order is the panel, then the tree, then the tree's children. A caller
    ''' such as First stops the walk at the first match.
    ''' </summary>
    Private Shared Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandChild As Control In AllControls(child)
                Yield grandChild
            Next
        Next
    End Function

    ''' <summary>The user chooses a node of the window's Settings Explorer (Enter on the node); returns the named control of the screen opened.</summary>
    Private Shared Function OpenFromTree(ByVal window As Form, ByVal node As String, ByVal control As String) As Control
        ' Only root nodes are compared, so a node nested under another node is never matched, and
        ' First then throws. The tree chosen is the first TreeView in walk order that has the
        ' node.
        Dim settingsTree As TreeView = AllControls(window).OfType(Of TreeView)().First(Function(t) t.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = node))
        settingsTree.SelectedNode = settingsTree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = node)
        ' OnKeyUp is protected, so it is invoked through reflection on Control. This raises KeyUp
        ' on the tree with Enter, as a key press would, whether or not the window has focus.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(settingsTree, {New KeyEventArgs(Keys.Enter)})
        ' The screen opens through queued messages, so the loop pumps them and searches again
        ' until the control appears or five seconds pass. On timeout, found stays Nothing and is
        ' returned as it is.
        Dim until As Date = Now.AddSeconds(5)
        Dim found As Control = Nothing
        While found Is Nothing AndAlso Now < until
            Application.DoEvents()
            found = window.Controls.Find(control, True).FirstOrDefault()
        End While
        ' One more pump lets messages still queued when the control appeared run before the caller
        ' reads the control.
        Application.DoEvents()
        Return found
    End Function

    <Fact>
    Public Sub SettingsFileOpensTheWindowWithTheEcsScreensInItsTree()
        ' Open passes this form to Domain, and the plug-in's window is then read back from
        ' MdiChildren. The form is shown first, so that it has a window the child can appear in.
        Using shell As New Form With {.IsMdiContainer = True}
            shell.Show()
            EcsSettingsFile.Open(shell)

            Dim window As Form = shell.MdiChildren.Single()
            ' Only the root nodes of each tree in the window are gathered, so both names must be
            ' top-level entries.
            Dim nodes As IEnumerable(Of String) = AllControls(window).OfType(Of TreeView)().SelectMany(Function(tree) tree.Nodes.Cast(Of TreeNode)()).Select(Function(node) node.Text)
            Assert.Contains("Clock Setup", nodes)
            Assert.Contains("Product Information", nodes)

            ' The user chooses Product Information (Enter on the node); the screen opened shows the file's controller.
            Assert.Equal("ECM", OpenFromTree(window, "Product Information", "uiControllerName").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionToTheEcsStandInOpensTheWindowWithTheDevicesProductInformation()
        Using shell As New Form With {.IsMdiContainer = True}
            shell.Show()
            Dim connection As Basler.BESTCOMSPro.Communications.IConnection = Connect()
            ' The plug-in must claim the connection as its own device before a domain is made over
            ' it.
            Assert.True(New Startup().IsSelectedPlugin(connection))
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell, connection)
            ' DoEvents lets the window that Initialize creates appear before Assert.Single checks
            ' for exactly one MDI child.
            app.ProcessShellCommand(ShellCommands.Command.Initialize)
            Application.DoEvents()

            Assert.Single(shell.MdiChildren)
            ' OpenScreen opens the screen through its controller rather than through the tree, and
            ' then updates it once.
            Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "ProductInfoController", "ProductInfoView")
            Assert.Equal("ECM", EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerName").Text)
            ' The controller ID of the device's password table (letter B, number 12345678).
            Assert.Equal("08BC614E", EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerID").Text)
        End Using
    End Sub

    <Fact>
    Public Sub EthernetScreenShowsTheDevicesEthernetSettings()
        ' With Nothing as the shell form, the screen is opened directly through its controller.
        ' ClosePlugin at the end runs only when both asserts pass.
        Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), Nothing, Connect())
        app.ProcessShellCommand(ShellCommands.Command.Initialize)
        Application.DoEvents()

        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "EthernetSettingsController", "EthernetSettingsView")

        Assert.Equal("Ethernet", EcsSettingsFile.Find(Of Control)(screen.View, "lblStaticDesc").Text)
        Assert.Equal("127.0.0.1", EcsSettingsFile.Find(Of Basler.BESTCOMSPro.CustomControls.IpAddressControl)(screen.View, "uiIpAddress").IP_Address.ToString())
        app.ClosePlugin()
    End Sub

    <Fact>
    Public Sub ShellFindsThePluginInItsFolder()
        ' FindPlugins searches the folder the tests run from. The Using block disposes the
        ' collection after the asserts.
        Using plugins As Basler.BESTCOMSPro.ShellLibrary.PluginCollection = Basler.BESTCOMSPro.ShellLibrary.ShellPlugins.FindPlugins(AppDomain.CurrentDomain.BaseDirectory, 1)
            Dim plugin As Basler.BESTCOMSPro.ShellLibrary.PluginCollection.PluginItem = plugins.PluginItems.Single(Function(item) item.DeviceName = "ECS-2100")
            Assert.Equal(GetType(Startup).FullName, plugin.DevicePluginClassName)
            Assert.Equal(Basler.BESTCOMSPro.Communications.ConnectionMethod.EthernetDevice, plugin.ConnList)
        End Using
    End Sub

    <Fact>
    Public Sub ShellGivesTheOfflineEcsSettingsFileToThePlugin()
        Dim plugin As Basler.BESTCOMSPro.ShellLibrary.Interfaces.IDevicePlugin = New Startup()
        ' These are the same Parms that Open uses, so the plug-in is asked about the very file the
        ' other tests open.
        Assert.True(plugin.IsSelectedPlugin(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), EcsSettingsFile.Parms()))
    End Sub

    <Fact>
    Public Sub BlockHelpCommandKeepsOneHelpWindowUntilItIsClosed()
        Dim app As Domain = EcsSettingsFile.Open(Nothing)
        ' The command is given twice in a row. Single then shows that the second command did not
        ' make a second dialog.
        app.ProcessShellCommand(ShellCommands.Command.BlockHelp)
        app.ProcessShellCommand(ShellCommands.Command.BlockHelp)
        Dim help As Form = Application.OpenForms.OfType(Of Basler.BESTCOMSPro.ScreenLibrary.BlockHelpDialog)().Single()

        help.Close()
        app.ProcessShellCommand(ShellCommands.Command.BlockHelp)

        ' After the first dialog is closed, a further command must make a new dialog, not show the
        ' closed one again.
        Assert.NotSame(help, Application.OpenForms.OfType(Of Basler.BESTCOMSPro.ScreenLibrary.BlockHelpDialog)().Single())
        app.ClosePlugin()
    End Sub

    <Fact>
    Public Sub ClockSetupSetsTheControllerClockToTheChosenZonesTime()
        Dim app As Domain = EcsSettingsFile.Open(Nothing)
        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "ClockSetupController", "ClockSetupView")
        Dim zones As ComboBox = EcsSettingsFile.Find(Of ComboBox)(screen.View, "uiControllerTimeZone")
        ' The zone chosen is the first one whose standard offset differs from the PC's, so the
        ' expected time is not simply the PC's local time.
        Dim zone As TimeZoneInfo = zones.Items.Cast(Of TimeZoneInfo)().First(Function(z) z.BaseUtcOffset <> TimeZoneInfo.Local.BaseUtcOffset)
        zones.SelectedItem = zone

        EcsSettingsFile.Find(Of Button)(screen.View, "uiSetTime").PerformClick()

        ' The expected time is taken after the click. The five-second margin on each side covers
        ' the time between setting the clock and reading it back.
        Dim expected As DateTime = TimeZoneInfo.ConvertTime(DateTimeOffset.Now, zone).DateTime
        Assert.InRange(app.ProductInfo.ControllerTime, expected.AddSeconds(-5), expected.AddSeconds(5))
        Assert.NotEqual(String.Empty, EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerTime").Text)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub ClockSetupStartsWithThePcsOwnZone()
        Dim app As Domain = EcsSettingsFile.Open(Nothing)
        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "ClockSetupController", "ClockSetupView")

        ' With ?., an empty selection gives Nothing, which fails the comparison instead of
        ' throwing.
        Assert.Equal(TimeZoneInfo.Local.Id, CType(EcsSettingsFile.Find(Of ComboBox)(screen.View, "uiControllerTimeZone").SelectedItem, TimeZoneInfo)?.Id)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub ClockSetupShowsTheDevicesClockAndSetTimeSetsIt()
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        tool.AppSecurity.SecurityLevel = CByte(SecurityLevel.Change)
        Dim app As New Domain(tool, Nothing, Connect())
        app.ProcessShellCommand(ShellCommands.Command.Initialize)
        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "ClockSetupController", "ClockSetupView")
        ' The stand-in's clock was never set: it runs from 1 January 2000.
        Assert.Contains("2000", EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerTime").Text)

        ' Any zone works here, because the expected time is converted through the same zone.
        Dim zone As TimeZoneInfo = TimeZoneInfo.GetSystemTimeZones().First()
        EcsSettingsFile.Find(Of ComboBox)(screen.View, "uiControllerTimeZone").SelectedItem = zone
        EcsSettingsFile.Find(Of Button)(screen.View, "uiSetTime").PerformClick()

        Dim expected As DateTime = TimeZoneInfo.ConvertTime(DateTimeOffset.Now, zone).DateTime
        Assert.InRange(app.ProductInfo.ControllerTime, expected.AddSeconds(-5), expected.AddSeconds(5))
        screen.View.Close()
        app.ClosePlugin()
    End Sub

    <Fact>
    Public Sub ProductInformationShowsTheControllerOfTheFile()
        Dim app As Domain = EcsSettingsFile.Open(Nothing)
        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "ProductInfoController", "ProductInfoView")

        Assert.Equal("ECM", EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerName").Text)
        ' The file was saved from the stand-in: its controller ID and exciter name came with it.
        Assert.Equal("08BC614E", EcsSettingsFile.Find(Of Control)(screen.View, "uiControllerID").Text)
        Assert.Equal("ECS-2100", EcsSettingsFile.Find(Of Control)(screen.View, "uiExciterName").Text)
        screen.View.Close()
    End Sub

    <Fact>
    Public Sub PssScreenOfAFileShowsTheFileSettingOnFirstDisplay()
        Using shell As New Form With {.IsMdiContainer = True}
            shell.Show()
            EcsSettingsFile.Open(shell)

            ' OpenFromTree pumps messages until the field exists, and the screen gets no explicit
            ' update call. The value read is therefore the one shown on the screen's first
            ' display.
            Assert.Equal("5", OpenFromTree(shell.MdiChildren.Single(), "PSS", "uiTw1_Sg0").Controls.Find("uiText", True).OfType(Of TextBox)().Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub PssScreenShowsTheFileSettingAndAChangeIsSavedToTheFile()
        Dim app As Domain = EcsSettingsFile.Open(Nothing)
        Dim screen As BaseDataController = EcsSettingsFile.OpenScreen(app, "PSSController", "PSSView")
        ' The file values and the tab that holds uiTw1_Sg0 are selected before its text box is
        ' read.
        EcsSettingsFile.Find(Of RadioButton)(screen.View, "uiRBFile").PerformClick()
        EcsSettingsFile.Find(Of TabControl)(screen.View, "uiPssTabs").SelectedTab = EcsSettingsFile.Find(Of TabPage)(screen.View, "uiPssDualTab")
        Dim box As TextBox = EcsSettingsFile.Find(Of Control)(screen.View, "uiTw1_Sg0").Controls.Find("uiText", True).OfType(Of TextBox)().Single()
        Assert.Equal("5", box.Text)

        ' Pending messages are handled before the box takes focus. The new text is taken when
        ' focus moves on to uiTw2_Sg0.
        Application.DoEvents()
        box.Focus()
        box.Text = "7"
        EcsSettingsFile.Find(Of Control)(screen.View, "uiTw2_Sg0").Focus()

        app.ProcessShellCommand(ShellCommands.Command.SaveFile)
        screen.View.Close()

        ' SaveFile has written the change, and a fresh domain is opened through Parms. TW1 is
        ' therefore read from the file, not from the first domain's memory.
        Dim tw1 As IBlockIO = EcsSettingsFile.Open(Nothing).BlockList(ConfigType.File).GetBlock("PSSTYPE2").FindInput("TW1")
        Assert.Equal(7.0F, tw1.get_Value(ConfigType.File).FloatValue)
    End Sub

    <Fact>
    Public Sub CloseAfterACloseThatAScreenCancelledClosesTheWindow()
        Using shell As New Form With {.IsMdiContainer = True}
            shell.Show()
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell, Connect())
            app.ProcessShellCommand(ShellCommands.Command.Initialize)
            Dim window As Form = shell.MdiChildren.Single()
            ' Over the connection, the minimum field shows the device's value, 1. It is then
            ' emptied, so the value no longer validates.
            Dim minimum As TextBox = OpenFromTree(window, "PSS", "uiMwMin_Sg0").Controls.Find("uiText", True).OfType(Of TextBox)().Single()
            Assert.Equal("1", minimum.Text)
            minimum.Text = ""

            ' The empty setting doesn't validate: the first close is cancelled.
            app.ProcessShellCommand(ShellCommands.Command.ClosePlugin)
            ' DoEvents lets the close handle its queued messages before IsDisposed is checked.
            Application.DoEvents()
            Assert.False(window.IsDisposed)

            ' With a valid value restored, the second close must go through. This shows the
            ' cancelled close left nothing that holds the window open.
            minimum.Text = "1"
            app.ProcessShellCommand(ShellCommands.Command.ClosePlugin)
            Application.DoEvents()
            Assert.True(window.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub GooseTripRowButtonsFollowTheRow()
        ' GooseTripRow is looked up by name in the plug-in's assembly. The True argument lets
        ' CreateInstance use a non-public constructor.
        Dim row As Basler.BESTCOMSPro.CustomControls.BasMultiRowControl = CType(Activator.CreateInstance(GetType(Domain).Assembly.GetType("Basler.BESTCOMSPro.ECS_2100.GooseTripRow"), True), Basler.BESTCOMSPro.CustomControls.BasMultiRowControl)
        Dim trip As New Button()
        row.Controls.Add(trip)
        ' The added button acts as a row's trip button. The row is disabled before UpdateUI runs.
        row.Enabled = False

        row.UpdateUI()

        Assert.False(trip.Enabled)
    End Sub

End Class
