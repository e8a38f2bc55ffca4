Imports System.Globalization
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLoggers

''' <summary>
''' Data-log and event-recorder documents as the shell opens them (DocumentFactory): read from the
''' text files the program exports, saved as .dlg/.evt documents, exported and shown.
''' </summary>
Public Class EventDocumentTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "DataLoggersTests_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' A file that does not load as expected makes the program ask in a message box, which would
    ''' wait here for ever; any dialog that opens is closed, so the test fails instead.
    ''' </summary>
    Private ReadOnly _closeDialogs As New Timer With {.Interval = 500, .Enabled = True}

    Public Sub New()
        Directory.CreateDirectory(_folder)
        AddHandler _closeDialogs.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _closeDialogs.Dispose()
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' A recording as BaseEvent.SaveTextFile writes it: block DL1 records two inputs assigned to
    ''' block outputs, three samples 2 time units apart, 4 units of them before the trigger.
    ''' </summary>
    Private Function WriteTextLog(fileHeader As String) As String
        Dim fileName As String = Path.Combine(_folder, "log.txt")
        File.WriteAllLines(fileName, {
            "DL1  " & fileHeader & "  Date=12/01/2026  Time=10:20:30.500",
            "ControllerID=1A2B",
            "",
            "Input Assignments",
            "Vgen:  block=MET output=VAB",
            "Ifd:  block=MET output=IFD",
            "",
            "",
            "3" & vbTab & "0" & vbTab & "0",
            "2" & vbTab & "0" & vbTab & "0",
            "4" & vbTab & "0" & vbTab & "0",
            "1.5" & vbTab & "-2.25" & vbTab & "0",
            "3" & vbTab & "0.5" & vbTab & "2",
            "4.75" & vbTab & "8" & vbTab & "4"})
        Return fileName
    End Function

    <Theory>
    <InlineData("Data Logged: ", IEventDocument.EventDataType.DataLogger, ".dlg", 2000.0)>
    <InlineData("Triggered: ", IEventDocument.EventDataType.EventRecorder, ".evt", 2.0)>
    Public Sub SavedDocumentOpensWithTheSameChannelsAndSamples(fileHeader As String, type As IEventDocument.EventDataType,
                                                              extension As String, sampleRateMs As Double)
        Dim saved As String = Path.Combine(_folder, "log" & extension)
        Using text As IEventDocument = DocumentFactory.OpenDocument(WriteTextLog(fileHeader), type)
            text.SaveDocument(saved)
        End Using

        ' The type is read from the file; the extension only picks the document class.
        Using doc As IEventDocument = DocumentFactory.OpenDocument(saved)
            Assert.Equal(type, doc.EventType)
            Assert.Equal("DL1", doc.BlockName)
            Assert.Equal("00001A2B", doc.ControllerID)
            ' Data-log rates are in seconds, event-recorder rates in milliseconds.
            Assert.Equal(sampleRateMs, doc.SampleRate.TotalMilliseconds)
            Assert.Equal({"Vgen", "Ifd"}, doc.Channels.Select(Function(c) c.ChannelName))
            Assert.Equal({"VAB", "IFD"}, doc.Channels.Select(Function(c) c.AssignedOutputName))
            Assert.Equal({1.5F, 3.0F, 4.75F}, doc.Channels(0).ChannelData)
            Assert.Equal({-2.25F, 0.5F, 8.0F}, doc.Channels(1).ChannelData)
            Assert.Equal(8.0F, doc.Channels(1).MaxValue)
        End Using
    End Sub

    <Fact>
    Public Sub SsePlotImportedFromTextIsSavedAndOpened()
        ' An SSE plot text file as SEBlockEvent.SaveTextFile writes it: the frequencies and one
        ' gain/phase pair.
        Dim text As String = WriteSsePlot("plot.txt", SSE_BLOCK_LINE)
        Dim saved As String = Path.Combine(_folder, "plot.sse")
        Using doc As IEventDocument = DocumentFactory.OpenDocument(text, IEventDocument.EventDataType.SSEBlockEvent)
            doc.SaveDocument(saved)
        End Using

        Using doc As IEventDocument = DocumentFactory.OpenDocument(saved)
            Assert.IsAssignableFrom(Of ISSEDocument)(doc)
            Assert.Equal("SSE1", doc.BlockName)
            Assert.Equal(New DateTime(2026, 12, 1, 10, 20, 30, 500), doc.StartTime.ToLocalTime())
            Assert.Equal({"FREQUENCY", "AMPLITUDE1", "PHASE1"}, doc.Channels.Select(Function(c) c.ChannelName))
            Assert.Equal({1.0F, 10.0F}, doc.Channels(0).ChannelData)
            Assert.Equal({-10.0F, -45.0F}, doc.Channels(2).ChannelData)
        End Using
    End Sub

    <Fact>
    Public Sub EventRecorderTextGivesPreTriggerTimeInSamples()
        ' 4 ms before the trigger at 2 ms a sample.
        Using doc As IEventDocument = DocumentFactory.OpenDocument(WriteTextLog("Triggered: "), IEventDocument.EventDataType.EventRecorder)
            Assert.Equal(2, doc.PreTriggerSamples)
            Assert.Equal(3, doc.SampleCount)
        End Using
    End Sub

    <Fact>
    Public Sub DataLogExportedAsTextImportsWithItsAssignments()
        Dim exported As String = Path.Combine(_folder, "export.txt")
        Using doc As IEventDocument = DocumentFactory.OpenDocument(WriteTextLog("Data Logged: "), IEventDocument.EventDataType.DataLogger)
            EventFileExport.SaveEventDocument(doc, exported)
        End Using

        Using doc As IEventDocument = DocumentFactory.OpenDocument(exported, IEventDocument.EventDataType.DataLogger)
            Assert.Equal({"VAB", "IFD"}, doc.Channels.Select(Function(c) c.AssignedOutputName))
            Assert.Equal({4.75F, 8.0F}, doc.Channels.Select(Function(c) c.ChannelData.Last()))
        End Using
    End Sub

    <Fact>
    Public Sub DataLogIsExportedAsCsvWithATimeColumn()
        Dim csv As String = Path.Combine(_folder, "log.csv")
        Using doc As IEventDocument = DocumentFactory.OpenDocument(WriteTextLog("Data Logged: "), IEventDocument.EventDataType.DataLogger)
            EventFileExport.SaveEventDocument(doc, csv)
        End Using

        ' The event properties come first, then the channel names and one row per sample with
        ' the time in seconds last.
        Dim sep As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator
        Dim lines As String() = File.ReadAllLines(csv)
        Assert.StartsWith("Block:  DL1", lines(0))
        Dim rows As String() = lines.SkipWhile(Function(l) Not l.StartsWith("Vgen" & sep)).ToArray()
        Assert.Equal(String.Join(sep, "Vgen", "Ifd", "TIMESTAMP (seconds)"), rows(0))
        Assert.Equal(String.Join(sep, 1.5F.ToString(), (-2.25F).ToString(), "0"), rows(1))
        Assert.Equal(String.Join(sep, 4.75F.ToString(), "8", "4"), rows(3))
    End Sub

    ''' <summary>
    ''' The view takes its icon from the shell's MainLibrary, which is not loaded here; the test
    ''' assembly stands in for it with a blank icon of the same name.
    ''' </summary>
    Private Shared Function ResolveMainLibrary(sender As Object, e As ResolveEventArgs) As Reflection.Assembly
        Return If(e.Name.StartsWith("Basler.BESTCOMSPro.MainLibrary"), GetType(EventDocumentTests).Assembly, Nothing)
    End Function

    <Fact>
    Public Sub OpenedDataLogIsShownWithOneLinePerChannel()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        Dim before As Integer = Application.OpenForms.Count
        DocumentFactory.ShowDocument(WriteTextLog("Data Logged: "), Nothing, IEventDocument.EventDataType.DataLogger)
        Dim view As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Try
            Assert.Equal(before + 1, Application.OpenForms.Count)
            Dim graph As ZedGraph.ZedGraphControl = FindGraph(view)
            ' Each line is tagged with its channel's position and holds that channel's samples.
            Dim lines = graph.GraphPane.CurveList.Where(Function(c) {"0", "1"}.Contains(CStr(c.Tag))).ToList()
            Assert.Equal(2, lines.Count)
            Assert.All(lines, Sub(c) Assert.Equal(3, c.Points.Count))
        Finally
            view.Close()
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
    End Sub

    ''' <summary>The "T" marks of an event recording's trigger line stand on the chart, beside the line (2 samples of 2 ms: 4 ms).</summary>
    <Fact>
    Public Sub TriggerMarksStandAtTheTriggerLine()
        Dim graphOptions = Basler.ConfigSettings.UserSettings.Get().GraphOptions
        Dim showTrigger As Boolean = graphOptions.ShowTriggerPosition
        graphOptions.ShowTriggerPosition = True
        ' A TINT time of 1 ms puts the trigger (2 samples of 2 ms) at 4 ms.
        Dim core = Basler.ConfigSettings.UserSettings.Get().Core
        Dim tint As Double = core.TINTusec
        core.TINTusec = 1000
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        DocumentFactory.ShowDocument(WriteTextLog("Triggered: "), Nothing, IEventDocument.EventDataType.EventRecorder)
        Dim view As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Try
            Dim pane As ZedGraph.GraphPane = FindGraph(view).GraphPane
            Dim marks = pane.GraphObjList.OfType(Of ZedGraph.TextObj)().Where(Function(o) CStr(o.Tag) = "Trigger1").ToList()
            Assert.Equal(2, marks.Count)
            Dim lineX As Single = pane.GeneralTransform(4.0, 0, ZedGraph.CoordType.AxisXYScale).X
            Assert.All(marks, Sub(m) Assert.InRange(m.Location.Transform(pane).X, lineX, pane.Chart.Rect.Right))
        Finally
            view.Close()
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
            graphOptions.ShowTriggerPosition = showTrigger
            core.TINTusec = tint
        End Try
    End Sub

    <Fact>
    Public Sub ClosingADataLogViewLogsNoError()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        Dim logFile As Basler.TracerX.BinaryFile = Basler.TracerX.Logger.DefaultBinaryFile
        logFile.Directory = _folder
        logFile.Open()
        Try
            DocumentFactory.ShowDocument(WriteTextLog("Data Logged: "), Nothing, IEventDocument.EventDataType.DataLogger)
            Application.OpenForms(Application.OpenForms.Count - 1).Close()
        Finally
            logFile.Close()
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
        Assert.DoesNotContain(" Error ", File.ReadAllText(logFile.FullPath))
    End Sub

    ''' <summary>The selected channel zoomed 100 steps (twice its height at factor 1) takes 1.5 times its height at factor .5.</summary>
    <Fact>
    Public Sub FractionalZoomFactorZoomsTheSelectedChannel()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        DocumentFactory.ShowDocument(WriteTextLog("Data Logged: "), Nothing, IEventDocument.EventDataType.DataLogger)
        Dim view As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Try
            Dim curve As ZedGraph.CurveItem = FindGraph(view).GraphPane.CurveList.First(Function(c) CStr(c.Tag) = "0")
            Dim height As Func(Of Double) = Function() curve.Points(2).Y - curve.Points(0).Y
            Dim plain As Double = height()
            CType(view.Controls.Find("uiTBSelChannelZoom", True).Single(), TrackBar).Value = 100
            CType(view.Controls.Find("uiZoomFactor", True).Single(), ComboBox).SelectedItem = ".5"
            Assert.Equal(1.5 * plain, height(), 6)
        Finally
            view.Close()
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
    End Sub

    ''' <summary>
    ''' Rows of numbers with no header: a data log asks whether to read on (the user answers No),
    ''' an SSE plot finds no data. Neither opens a view.
    ''' </summary>
    <Theory>
    <InlineData(IEventDocument.EventDataType.DataLogger)>
    <InlineData(IEventDocument.EventDataType.SSEBlockEvent)>
    Public Sub MalformedFileImportsShowNoView(type As IEventDocument.EventDataType)
        Dim fileName As String = Path.Combine(_folder, "bad.txt")
        File.WriteAllLines(fileName, Enumerable.Repeat("1.5" & vbTab & "2.5" & vbTab & "3.5", 5))
        Dim answerNo As EventHandler = Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).SelectMany(Function(f) f.Controls.OfType(Of Button)).Where(Function(b) b.Text = "No").ToList().ForEach(Sub(b) b.PerformClick())
        AddHandler Application.Idle, answerNo
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        Dim before As Integer = Application.OpenForms.Count
        Try
            DocumentFactory.ShowDocument(fileName, Nothing, type)
        Finally
            RemoveHandler Application.Idle, answerNo
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
        Assert.Equal(before, Application.OpenForms.Count)
    End Sub

    ''' <summary>
    ''' Imports the data log with its second sample row (line 13) cut short, answering each
    ''' question with the given button and each message with OK; returns the messages shown.
    ''' </summary>
    Private Function ImportDataLogWithABadRow(answer As String) As List(Of String)
        Dim fileName As String = WriteTextLog("Data Logged: ")
        File.WriteAllLines(fileName, File.ReadAllLines(fileName).Select(Function(l, i) If(i = 12, "7", l)).ToArray())
        Dim messages As New List(Of String)
        Dim answerBoxes As EventHandler = Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList().ForEach(
            Sub(f)
                messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Controls.OfType(Of Button).First(Function(b) b.Text = answer OrElse b.Text = "OK").PerformClick()
            End Sub)
        AddHandler Application.Idle, answerBoxes
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        Try
            DocumentFactory.ShowDocument(fileName, Nothing, IEventDocument.EventDataType.DataLogger)
        Finally
            RemoveHandler Application.Idle, answerBoxes
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
        Return messages
    End Function

    ''' <summary>
    ''' Asked whether to go on with the one sample read before the bad row, No opens no view and
    ''' Yes opens the view of that sample.
    ''' </summary>
    <Theory>
    <InlineData("No", 0)>
    <InlineData("Yes", 1)>
    Public Sub PartialDataLogIsShownOnlyWhenAccepted(answer As String, views As Integer)
        Dim before As Integer = Application.OpenForms.Count
        ImportDataLogWithABadRow(answer)
        Dim shown As Integer = Application.OpenForms.Count - before
        If shown > 0 Then Application.OpenForms(Application.OpenForms.Count - 1).Close()
        Assert.Equal(views, shown)
    End Sub

    ''' <summary>
    ''' The last row's second value is no number: the data ends before that row in every channel
    ''' (a data log asks whether to go on with the two rows read, and the user answers Yes).
    ''' </summary>
    <Theory>
    <InlineData(IEventDocument.EventDataType.DataLogger, 2)>
    <InlineData(IEventDocument.EventDataType.SSEBlockEvent, 1)>
    Public Sub RowWithAnUnreadableValueIsLeftOutOfEveryChannel(type As IEventDocument.EventDataType, rows As Integer)
        Dim fileName As String = If(type = IEventDocument.EventDataType.DataLogger, WriteTextLog("Data Logged: "), WriteSsePlot("plot.txt", SSE_BLOCK_LINE))
        Dim lines As String() = File.ReadAllLines(fileName)
        lines(lines.Length - 1) = "4.0" & vbTab & "abc" & vbTab & "4"
        File.WriteAllLines(fileName, lines)
        Dim answerYes As EventHandler = Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).SelectMany(Function(f) f.Controls.OfType(Of Button)).Where(Function(b) b.Text = "Yes").ToList().ForEach(Sub(b) b.PerformClick())
        AddHandler Application.Idle, answerYes
        Try
            Using doc As IEventDocument = DocumentFactory.OpenDocument(fileName, type)
                Assert.All(doc.Channels, Sub(c) Assert.Equal(rows, c.ChannelData.Count()))
            End Using
        Finally
            RemoveHandler Application.Idle, answerYes
        End Try
    End Sub

    <Fact>
    Public Sub RefusedImportNamesTheBadRowsLineInTheFile()
        Assert.Contains(String.Format("Error uploading data!{0}{0}Error reading file on line 13.", Environment.NewLine), ImportDataLogWithABadRow("No"))
    End Sub

    ''' <summary>View > View Channel Props of an event recording shows its properties whole, the sample counts last.</summary>
    <Fact>
    Public Sub EventPropertiesAreShownWhole()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        DocumentFactory.ShowDocument(WriteTextLog("Triggered: "), Nothing, IEventDocument.EventDataType.EventRecorder)
        Dim view As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Dim inside As Boolean? = Nothing
        Dim seen As String = Nothing
        ' The dialog is looked at before the class's timer closes it.
        _closeDialogs.Stop()
        Dim look As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler look.Tick, Sub()
                                  Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "EventProperties")
                                  If dialog Is Nothing OrElse inside.HasValue Then Return
                                  Dim header As TextBox = CType(dialog.Controls.Find("uiHeader", True).Single(), TextBox)
                                  Dim last As Drawing.Point = header.GetPositionFromCharIndex(header.Text.TrimEnd().Length - 1)
                                  inside = header.ClientRectangle.Contains(last)
                                  seen = last.ToString() & " " & header.ClientSize.ToString()
                                  dialog.Close()
                              End Sub
        Try
            CType(view.GetType().GetProperty("uiViewChannelProps", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), DevExpress.XtraBars.BarItem).PerformClick()
        Finally
            look.Dispose()
            view.Close()
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
        Assert.True(inside, seen)
    End Sub

    ''' <summary>An SSE plot text file as SEBlockEvent.SaveTextFile writes it, under the given name, with the given block line.</summary>
    Private Function WriteSsePlot(name As String, blockLine As String) As String
        Dim fileName As String = Path.Combine(_folder, name)
        File.WriteAllLines(fileName, {
            "[SSE Plot]",
            blockLine,
            "ControllerID=1A2B",
            "",
            "[Data]",
            "FREQUENCY" & vbTab & "AMPLITUDE1" & vbTab & vbTab & "PHASE1" & vbTab & vbTab,
            "1.0e+000" & vbTab & "2.5e+000" & vbTab & "-1.0e+001" & vbTab,
            "1.0e+001" & vbTab & "1.5e+000" & vbTab & "-4.5e+001" & vbTab})
        Return fileName
    End Function

    Private Const SSE_BLOCK_LINE As String = "Block: SSE1" & vbTab & "Start Time: 12/01/2026 10:20:30.500  " & vbTab & "End Time: 12/01/2026 10:21:00.000  "

    ''' <summary>
    ''' Opens the SSE plot in its view and returns the view's phase compensation control.
    ''' </summary>
    Private Function ShowSsePlotsPhaseCompensation() As Control
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        Try
            DocumentFactory.ShowDocument(WriteSsePlot("plot.txt", SSE_BLOCK_LINE), Nothing, IEventDocument.EventDataType.SSEBlockEvent)
        Finally
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveMainLibrary
        End Try
        Return Application.OpenForms(Application.OpenForms.Count - 1).Controls.Find("uiPhaseCompensationControl", True).Single()
    End Function

    ''' <summary>Runs a button's click handler as a click does, whether or not the button is on screen.</summary>
    Private Shared Sub Click(control As Control, handler As String)
        Try
            control.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {control, EventArgs.Empty})
        Catch ex As Reflection.TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>Plot with a time constant box cleared shows a message (closed by the class's timer) instead of failing.</summary>
    <Fact>
    Public Sub PlotWithAnEmptyTimeConstantDoesNotFail()
        Dim phaseComp As Control = ShowSsePlotsPhaseCompensation()
        Try
            phaseComp.Controls.Find("uiPhs2Lag", True).Single().Text = ""
            Click(phaseComp, "uiPlot_Click")
        Finally
            phaseComp.FindForm().Close()
        End Try
    End Sub

    ''' <summary>Cancelling the file dialog of Open (the class's timer closes it) keeps the time constants shown.</summary>
    <Fact>
    Public Sub CancelledTimeConstantsOpenKeepsTheShownConstants()
        Dim phaseComp As Control = ShowSsePlotsPhaseCompensation()
        Try
            Dim lead As Control = phaseComp.Controls.Find("uiPhs1Lead", True).Single()
            Dim shown As String = lead.Text
            Click(phaseComp, "uiOpenFile_Click")
            Assert.Equal(shown, lead.Text)
        Finally
            phaseComp.FindForm().Close()
        End Try
    End Sub

    ''' <summary>A block line without its times: the name is still read, and the data once the user reads on.</summary>
    <Fact>
    Public Sub SsePlotWhoseBlockLineHasNoTimesOpens()
        Dim fileName As String = WriteSsePlot("plot.txt", "Block: SSE1")
        Dim answerYes As EventHandler = Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).SelectMany(Function(f) f.Controls.OfType(Of Button)).Where(Function(b) b.Text = "Yes").ToList().ForEach(Sub(b) b.PerformClick())
        AddHandler Application.Idle, answerYes
        Try
            Using doc As IEventDocument = DocumentFactory.OpenDocument(fileName, IEventDocument.EventDataType.SSEBlockEvent)
                Assert.Equal("SSE1", doc.BlockName)
                Assert.Equal({-10.0F, -45.0F}, doc.Channels(2).ChannelData)
            End Using
        Finally
            RemoveHandler Application.Idle, answerYes
        End Try
    End Sub

    <Fact>
    Public Sub SsePlotTextNamedInCapitalsOpensAsText()
        Using doc As IEventDocument = DocumentFactory.OpenDocument(WriteSsePlot("PLOT.TXT", SSE_BLOCK_LINE), IEventDocument.EventDataType.SSEBlockEvent)
            Assert.Equal("SSE1", doc.BlockName)
            Assert.Equal({1.0F, 10.0F}, doc.Channels(0).ChannelData)
        End Using
    End Sub

    <Fact>
    Public Sub DataLogTextNamedInCapitalsOpensAndExportsAsText()
        Dim text As String = Path.Combine(_folder, "LOG.TXT")
        File.Move(WriteTextLog("Data Logged: "), text)
        Dim exported As String = Path.Combine(_folder, "EXPORT.TXT")
        Using doc As IEventDocument = DocumentFactory.OpenDocument(text, IEventDocument.EventDataType.DataLogger)
            Assert.Equal({4.75F, 8.0F}, doc.Channels.Select(Function(c) c.ChannelData.Last()))
            EventFileExport.SaveEventDocument(doc, exported)
        End Using
        ' Exported as Text, the file is the text form, block name first.
        Assert.StartsWith("DL1", File.ReadAllLines(exported)(0))
    End Sub

    <Fact>
    Public Sub SsePlotTextShorterThanTheWhiteNoiseTagSearchOpensEmpty()
        Dim fileName As String = Path.Combine(_folder, "short.txt")
        File.WriteAllLines(fileName, {"[SSE Plot]"})
        Using doc As IEventDocument = DocumentFactory.OpenDocument(fileName, IEventDocument.EventDataType.SSEBlockEvent)
            Assert.Equal(0, doc.GetChannelCount())
        End Using
    End Sub

    ''' <summary>Reads a text file again into the event the document opened, as a second file is read; returns whether it opened.</summary>
    Private Shared Function ReadAgain(doc As IEventDocument, fileName As String) As Boolean
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim ev As Object = doc.GetType().GetField("_event", flags).GetValue(doc)
        Return CBool(ev.GetType().GetMethod("OpenTextFile", flags).Invoke(ev, {fileName}))
    End Function

    ''' <summary>A data log followed by a file of the same log without its data rows: that file opens with no channels.</summary>
    <Fact>
    Public Sub SecondDataLogFileWithoutDataOpensWithNoChannels()
        Dim fileName As String = WriteTextLog("Data Logged: ")
        Using doc As IEventDocument = DocumentFactory.OpenDocument(fileName, IEventDocument.EventDataType.DataLogger)
            File.WriteAllLines(fileName, File.ReadAllLines(fileName).Take(7))
            Assert.False(ReadAgain(doc, fileName))
            Assert.Equal(0, doc.GetChannelCount())
        End Using
    End Sub

    <Fact>
    Public Sub SsePlotReadAgainKeepsItsData()
        Dim fileName As String = WriteSsePlot("plot.txt", SSE_BLOCK_LINE)
        Using doc As IEventDocument = DocumentFactory.OpenDocument(fileName, IEventDocument.EventDataType.SSEBlockEvent)
            Assert.True(ReadAgain(doc, fileName))
            Assert.Equal({-10.0F, -45.0F}, doc.Channels(2).ChannelData)
        End Using
    End Sub

    ''' <summary>
    ''' Stands in for a device connection, its tables and the wait dialog: ReadDevice gives the
    ''' header, GetDeviceTable a table of its size, and any other call its type's default.
    ''' </summary>
    Private Class DeviceStub
        Inherits Runtime.Remoting.Proxies.RealProxy

        Private ReadOnly _header As Byte()

        Public Sub New(type As Type, header As Byte())
            MyBase.New(type)
            _header = header
        End Sub

        Public Overrides Function Invoke(msg As Runtime.Remoting.Messaging.IMessage) As Runtime.Remoting.Messaging.IMessage
            Dim request = CType(msg, Runtime.Remoting.Messaging.IMethodCallMessage)
            Dim returnType As Type = CType(request.MethodBase, Reflection.MethodInfo).ReturnType
            Dim result As Object = If(returnType.IsValueType AndAlso returnType IsNot GetType(Void), Activator.CreateInstance(returnType), Nothing)
            Select Case request.MethodName
                Case "GetDeviceTable" : result = New DeviceStub(GetType(Basler.BESTCOMSPro.Communications.IDeviceTable), _header).GetTransparentProxy()
                Case "ReadDevice" : result = New Basler.BESTCOMSPro.Communications.DeviceReadData(_header, 0UI, False)
                Case "get_ByteCount" : result = _header.Length
            End Select
            Return New Runtime.Remoting.Messaging.ReturnMessage(result, Nothing, 0, request.LogicalCallContext, request)
        End Function
    End Class

    ''' <summary>A white noise header with its start time at offset 14 and its end time, 30 s later, at offset 22.</summary>
    <Fact>
    Public Sub WhiteNoiseDownloadTakesTheEndTimeFromTheHeader()
        ' Month, day, year after 2000, hour, minute, second, then the milliseconds in two bytes.
        Dim header As Byte() = New Byte(13) {}.Concat({12, 1, 26, 10, 20, 30, 1, 244, 12, 1, 26, 10, 21, 0, 0, 0, 0, 0}.Select(Function(b) CByte(b))).ToArray()
        Dim asm As Reflection.Assembly = GetType(DocumentFactory).Assembly
        Using doc As IEventDocument = CType(Activator.CreateInstance(asm.GetType("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseDocument")), IEventDocument),
              downloader As IDisposable = CType(Activator.CreateInstance(asm.GetType("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseResponseDownLoader"), True), IDisposable)
            downloader.GetType().GetMethod("DownloadDeviceData").Invoke(downloader, {New DeviceStub(GetType(Basler.BESTCOMSPro.Utilities.IStatusView), header).GetTransparentProxy(),
                New DeviceStub(GetType(Basler.BESTCOMSPro.Communications.IConnection), header).GetTransparentProxy(), doc, Threading.CancellationToken.None})
            Assert.Equal(New DateTime(2026, 12, 1, 10, 21, 0), doc.EndTime)
        End Using
    End Sub

    Private Shared Function FindGraph(parent As Control) As ZedGraph.ZedGraphControl
        For Each child As Control In parent.Controls
            Dim graph As ZedGraph.ZedGraphControl = If(TryCast(child, ZedGraph.ZedGraphControl), FindGraph(child))
            If graph IsNot Nothing Then Return graph
        Next
        Return Nothing
    End Function

End Class
