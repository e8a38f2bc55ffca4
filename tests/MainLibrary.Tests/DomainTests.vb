Imports System.Globalization
Imports System.Threading
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A settings screen holding changes the user has not yet dealt with while Ready is False.</summary>
Public Class UnsavedView
    Inherits BaseSettingsView

    Public Property Ready As Boolean

    Public Overrides Function IsReadyToClose() As Boolean
        Return Ready
    End Function
End Class

''' <summary>The main window's controller with one settings screen open and the window shown.</summary>
Public Class OneScreenMDIController
    Inherits MainMDIViewController

    Public Sub Open(ByVal controller As BaseController)
        SettingControllers.Add(controller)
        View.Show()
    End Sub

    Public Sub CloseWindow()
        View.Close()
    End Sub
End Class

''' <summary>The shell's commands as the device domain carries them out.</summary>
Public Class DomainTests

    ''' <summary>Save As asks the user, through the device's save dialog, for the file the settings go to.</summary>
    <Fact>
    Public Sub SaveAsWritesTheFileTheUserChooses()
        Dim app As New TestDomain(StandIn.SettingsFile)
        Dim setpoint As IBlockIO = app.BlockList(ConfigType.File).GetBlock("AVR").FindInput("SETPOINT")
        setpoint.UpdateAssignment(New Assignment("77", setpoint.DataType, NumberBaseType.Decimal), ConfigType.File)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        ChoosingFile(file, Sub() app.ProcessShellCommand(ShellCommands.Command.SaveFileAs))
        Dim reopened As New TestDomain(file)
        Assert.Equal("77", reopened.BlockList(ConfigType.File).GetBlock("AVR").FindInput("SETPOINT").get_Assignment(ConfigType.File).StringValue)
    End Sub

    ''' <summary>Import User Descriptions takes a file naming an item on two lines; the later line wins.</summary>
    <Fact>
    Public Sub ImportedDescriptionsTakeTheLaterLineOfARepeatedName()
        Dim app As New TestDomain(StandIn.SettingsFile)
        ' The domain's main view, which the import refreshes, made as a plugin's start completes.
        app.DatabaseFile = TestDomain.MakeDatabase()
        GetType(BaseDomain).GetMethod("OnInitializationComplete", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, {False, False})
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        IO.File.WriteAllLines(file, {"AVR===Regulator", "ENABLE===Old", "ENABLE===Enable input"})
        ' The user confirms the import (Yes), then chooses the file in the open dialog.
        Dim answer As EventHandler = Nothing
        answer = Sub()
                     Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f.AcceptButton Is Button)
                     If dialog Is Nothing Then Return
                     Dim name As ComboBox = dialog.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                     If name IsNot Nothing Then
                         RemoveHandler Application.Idle, answer
                         name.Text = file
                     End If
                     CType(dialog.AcceptButton, Button).PerformClick()
                 End Sub
        AddHandler Application.Idle, answer
        Try
            app.ProcessShellCommand(ShellCommands.Command.ImportUserDescriptions)
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        Dim avr As IBlock = app.BlockList(ConfigType.File).GetBlock("AVR")
        Assert.Equal("Regulator", avr.get_UserDescription(ConfigType.File))
        Assert.Equal("Enable input", avr.FindInput("ENABLE").get_UserDescription(ConfigType.File))
    End Sub

    ''' <summary>The user closes the main window while a screen is not ready to close, then again once it is: the second close shuts the screens down.</summary>
    <Fact>
    Public Sub ClosingTheMainWindowAgainAfterAScreenRefusedShutsTheScreensDown()
        Dim app As New TestDomain(StandIn.SettingsFile)
        app.DatabaseFile = TestDomain.MakeDatabase()
        GetType(BaseDomain).GetMethod("OnInitializationComplete", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, {False, False})
        Dim mdi As New OneScreenMDIController()
        mdi.Initialize(app, False, False)
        Dim controller As New SetpointController()
        Dim screen As UnsavedView = CType(controller.CreateEZView(app, "UnsavedView", "Unsaved"), UnsavedView)
        screen.Tag = "Unsaved"
        Dim closings As Integer = 0
        AddHandler mdi.MainMDIViewClosing, Sub(e) closings += 1
        mdi.Open(controller)
        mdi.CloseWindow()
        Assert.False(screen.IsDisposed)
        screen.Ready = True
        mdi.CloseWindow()
        Assert.Equal(2, closings)
        Assert.True(screen.IsDisposed)
    End Sub

    ''' <summary>Connecting over a connection that is not valid tells the user and reports the start as ended.</summary>
    <Fact>
    Public Sub ConnectingOverAConnectionThatIsNotValidTellsTheUser()
        Dim told As Boolean = False
        Dim handler As EventHandler = Nothing
        handler = Sub()
                      Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                      If box IsNot Nothing Then
                          RemoveHandler Application.Idle, handler
                          told = True
                          box.Close()
                      End If
                  End Sub
        AddHandler Application.Idle, handler
        Try
            ' No host is given, so the connection made from these parameters is not valid.
            Dim app As New TestDomain(New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Ethernet, .ModBusAddress = 1, .Valid = True})
            Assert.True(told)
            Assert.True(app.Reported)
        Finally
            RemoveHandler Application.Idle, handler
        End Try
    End Sub

    ''' <summary>
    ''' A COMTRADE configuration (.cfg) saved in a folder whose name holds ".cfg", under a culture writing "," as its
    ''' decimal mark and "." between the parts of a date, keeps its comma-separated fields and its date format.
    ''' </summary>
    <Fact>
    Public Sub ComtradeConfigurationKeepsItsFormatUnderAnyCulture()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".cfg")
        Directory.CreateDirectory(folder)
        Dim config As New ComTradeFile.Config With {.SampleRateSec = 0.0003F, .PointCount = 10, .DataDate = New Date(2026, 12, 17, 4, 5, 6, 7)}
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.True(config.Save(Path.Combine(folder, "record.cfg"), New List(Of ComTradeFile.ConfigChannel) From {New ComTradeFile.ConfigChannel With {.Name = "Vab", .Units = "V"}}))
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim lines As String() = File.ReadAllLines(Path.Combine(folder, "record.cfg"))
        Assert.Contains(config.SampleRateHz.ToString(CultureInfo.InvariantCulture) & ",10", lines)
        Assert.Contains("17/12/2026,04:05:06.007", lines)
    End Sub

    ''' <summary>A COMTRADE data file (.dat) keeps every record at its full size when one channel's value of a sample cannot be had.</summary>
    <Fact>
    Public Sub ComtradeDataKeepsEveryRecordWhenAValueIsMissing()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".dat")
        Assert.True(ComTradeFile.Data.Save(file, Nothing, Function(chl As Integer, i As Integer, ByRef value As Double, ByRef eod As Boolean, o As Object)
                                                             eod = i = 3
                                                             value = i
                                                             Return Not (chl = 1 AndAlso i = 1)
                                                         End Function, 2, 0.001, 1, New List(Of Double) From {0.01, 0.01}))
        ' Three records of a record number, a timestamp and two values.
        Assert.Equal(3L * (4 + 4 + 2 + 2), New FileInfo(file).Length)
    End Sub

    ''' <summary>Each graph of a real-time graph worker gets every point of its own mapping, the last partial batch too.</summary>
    <Fact>
    Public Sub EachGraphGetsAllItsOwnPoints()
        Dim exchange As New RTDataExchange()
        Dim received As New Dictionary(Of Integer, List(Of Single))
        For Each key As Integer In {1, 2}
            received(key) = New List(Of Single)
            exchange.AddMapping(key, Nothing, Nothing, Sub(data) received(data.Key).AddRange(CType(data.Values, List(Of ZGphPoint)).Select(Function(p) p.X)))
        Next
        Dim worker As New RealTimeWorker_Graph(exchange, 25, 10, 0, True)
        worker.StartWorkerSynchronous()
        For Each key As Integer In {1, 2}
            Assert.Equal(Enumerable.Range(0, 25).Select(Function(i) CSng(i)), received(key))
        Next
    End Sub

    ''' <summary>The timer worker runs its callback when the delay ends.</summary>
    <Fact>
    Public Sub TheTimerWorkerRunsItsCallbackAfterTheDelay()
        Dim called As Boolean = False
        Dim worker As New RealTimeWorker_Timer(Sub() called = True, 10)
        worker.StartWorkerSynchronous()
        Assert.True(called)
    End Sub
End Class
