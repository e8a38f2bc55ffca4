Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.ConfigSettings
Imports System.Drawing
Imports ZedGraph

' Mono's WinForms is not made for forms on several threads: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the utilities keep: print settings in the user settings, dates and texts in archive
''' (settings) files, graph points in text files.
''' </summary>
Public Class SettingsAndFilesTests

    <Fact>
    Public Sub PrintScaleSetThroughPageSetupSurvivesAReload()
        Dim before As Integer = PageSetupDialog.ScalePercent
        Try
            PageSetupDialog.ScalePercent = before Mod 97 + 3
            UserSettings.Reload()
            Assert.Equal(before Mod 97 + 3, PageSetupDialog.ScalePercent)
        Finally
            PageSetupDialog.ScalePercent = before
        End Try
    End Sub

    ''' <summary>File > Page Setup, with or without a printer installed, shows a paper size and takes OK.</summary>
    <Fact>
    Public Sub PageSetupTakesOkWithThePaperSizeItShows()
        Using dialog As New PageSetupDialog()
            dialog.Show()
            Windows.Forms.Application.DoEvents()
            Dim paperSize = CType(dialog.Controls.Find("uiPaperSize", True).Single(), Windows.Forms.ComboBox).SelectedItem
            Assert.NotNull(paperSize)
            CType(dialog.Controls.Find("uiOK", True).Single(), Windows.Forms.Button).PerformClick()
            Assert.Equal(CType(paperSize, Drawing.Printing.PaperSize).PaperName, UserSettings.Get().GlobalPrintSettings.PaperSize)
        End Using
    End Sub

    <Fact>
    Public Sub ArchiveReadsBackTheDateAndTextItWrote()
        Dim written As New DateTime(2020, 2, 29, 13, 45, 10, DateTimeKind.Local)
        Dim stream As New MemoryStream()
        Dim store As New Archive(stream, ArchiveOp.store)
        store.Write(written)
        store.Write("Ünïcode text")
        stream.Position = 0
        Dim load As New Archive(stream, ArchiveOp.load)
        Dim readDate As Date, readText As String = Nothing
        load.Read(readDate)
        load.Read(readText)
        Assert.Equal(written, readDate)
        Assert.Equal("Ünïcode text", readText)
    End Sub

    <Fact>
    Public Sub ExportedPointsImportIntoTheDefaultCurve()
        Dim source As New ZedGraphControl(), target As New ZedGraphControl()
        ZGphUtils.Line.Show(source, New List(Of ZGphPoint) From {New ZGphPoint(0.5, 1.25), New ZGphPoint(1.5, -2.0)}, Color.Black, "curve", "")
        Dim file As String = Path.GetTempFileName()
        Try
            ZGphUtils.ExportPoints(source, file, "0.000", "0.000", "curve")
            ZGphUtils.ImportPoints(target, file, "", "")
        Finally
            IO.File.Delete(file)
        End Try
        Dim pts = ZGphUtils.GetPoints(target, ZGphUtils.Line.GetDefaultCurveName(), 0)
        Assert.Equal({0.5F, 1.5F}, pts.Select(Function(p) p.X))
        Assert.Equal({1.25F, -2.0F}, pts.Select(Function(p) p.Y))
    End Sub

    ''' <summary>Real Time Monitor > Open: a graph file the export wrote loads; one holding a type no export writes is refused.</summary>
    <Fact>
    Public Sub GraphFileLoadsWhatTheExportWroteAndNothingElse()
        Dim source As New ZedGraphControl(), target As New ZedGraphControl()
        ZGphUtils.Line.Show(source, New List(Of ZGphPoint) From {New ZGphPoint(0.5, 1.25)}, Color.Black, "curve", "")
        Dim file As String = Path.GetTempFileName()
        Try
            ZGphUtilsRptIO.ExportToFileSystem(New List(Of ZedGraphControl) From {source}, file)
            ZGphUtilsRptIO.ImportFile(New List(Of ZedGraphControl) From {target}, file)
            Assert.Equal(1.25, ZGphUtils.FindCurve(target, "curve").Points(0).Y)
            source.GraphPane.Tag = New Uri("file:///graph.gph")
            ZGphUtilsRptIO.ExportToFileSystem(New List(Of ZedGraphControl) From {source}, file)
            Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() ZGphUtilsRptIO.ImportFile(New List(Of ZedGraphControl) From {target}, file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub PortValuesShowInHexAndBinaryOverTheirWidth()
        Dim value As New NumericValue(&HFFFEUI, IODataType.UInt_16)
        value.Context.DisplayBase = NumberBaseType.Hexadecimal
        Assert.Equal("FFFE", value.StringValue(Globalization.CultureInfo.InvariantCulture))
        value = New NumericValue(5UI, IODataType.Int_32)
        value.Context.DisplayBase = NumberBaseType.Binary
        Assert.Equal(New String("0"c, 29) & "101", value.StringValue(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>An unsigned port value with the top bit set, in Decimal and in Signed Decimal.</summary>
    <Fact>
    Public Sub UnsignedPortValueShowsUnsignedInDecimal()
        Dim value As New NumericValue(&HFFFEUI, IODataType.UInt_16)
        Assert.Equal("65534", value.StringValue(Globalization.CultureInfo.InvariantCulture))
        value = New NumericValue(&HFFFFFFFEUI, IODataType.UInt_32)
        Assert.Equal("4294967294", value.StringValue(Globalization.CultureInfo.InvariantCulture))
        value.Context.DisplayBase = NumberBaseType.SignedDecimal
        Assert.Equal("-2", value.StringValue(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>Help > About lists the parts by their company and file version.</summary>
    <Fact>
    Public Sub PartsCarryTheCompanyAndVersionAboutLists()
        Dim info As Diagnostics.FileVersionInfo = Diagnostics.FileVersionInfo.GetVersionInfo(GetType(VersionUtils).Assembly.Location)
        Assert.Equal("Basler Electric", info.CompanyName)
        Assert.Equal("1.00.00", VersionUtils.FormatProdVerForBasler(info, False))
    End Sub

    ''' <summary>Export > COMTRADE in a German culture, to a folder whose name holds ".cfg".</summary>
    <Fact>
    Public Sub ComtradeConfigIsWrittenWhereAskedWithInvariantNumbers()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".cfg")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Directory.CreateDirectory(folder)
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim cfg As New ComTradeUtils.ConfigFile With {.SampleRateSec = 2.0F, .PointCount = 3, .DataDate = New DateTime(2020, 2, 29, 13, 45, 10)}
            Assert.True(cfg.Save(Path.Combine(folder, "event.cfg"), New List(Of ComTradeUtils.ConfigChannel)))
            Dim lines As String() = File.ReadAllLines(Path.Combine(folder, "event.cfg"))
            Assert.Equal({"0.5,3", "29/02/2020,13:45:10.000"}, {lines(4), lines(5)})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Export > COMTRADE: the data file (.dat) keeps every record at its full size when one channel's value of a sample cannot be had.</summary>
    <Fact>
    Public Sub ComtradeDataKeepsEveryRecordWhenAValueIsMissing()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".dat")
        Dim cfg As New ComTradeUtils.ConfigFile With {.SampleRateSec = 0.001F, .PointCount = 3, .TimeStampFactor = 1}
        Assert.True(cfg.Save(file, New List(Of ComTradeUtils.ConfigChannel) From {New ComTradeUtils.ConfigChannel With {.Multiplier = 0.01}, New ComTradeUtils.ConfigChannel With {.Multiplier = 0.01}}))
        Assert.True(ComTradeUtils.DataFile.Save(file, Nothing, Function(chl As Integer, i As Integer, ByRef value As Double, ByRef eod As Boolean, o As Object)
                                                                   eod = i = 3
                                                                   value = i
                                                                   Return Not (chl = 1 AndAlso i = 1)
                                                               End Function, cfg))
        ' Three records of a record number, a timestamp and two values.
        Assert.Equal(3L * (4 + 4 + 2 + 2), New FileInfo(file).Length)
    End Sub

    ''' <summary>The communication metrics screen: Reset clears every counter, and a side not counted yet adds nothing.</summary>
    <Fact>
    Public Sub MetricTotalsCountOnlyTrafficSinceTheReset()
        Dim metrics As New CommMetrics()
        metrics.TxBytes = 8
        Assert.Equal(8, metrics.TotalBytes)
        metrics.RxBytes = 100
        metrics.Reset()
        metrics.TxBytes = 5
        Assert.Equal(5, metrics.TotalBytes)
    End Sub

    ''' <summary>A start whose command line names a switch twice takes the last one.</summary>
    <Fact>
    Public Sub CommandLineTakesASwitchGivenTwice()
        Dim commandLine As New CommandLineParser(New ObjectModel.ReadOnlyCollection(Of String)({"-f:A.bpf", "-f:B.bpf"}))
        Assert.Equal("B.bpf", commandLine("f"))
    End Sub

    ''' <summary>File > recent files: a deep path of short folders with a longer file name is shortened.</summary>
    <Fact>
    Public Sub RecentFileOfADeepPathIsShortened()
        Dim shorten = Threading.Tasks.Task.Run(Function() MRUMenuDX.ShortenPathname("/a/b/c/d/e/f/g/h/i/j/file.bpf", 16))
        Assert.True(shorten.Wait(5000))
        Assert.EndsWith("file.bpf", shorten.Result)
        Assert.True(shorten.Result.Length <= 16, shorten.Result)
    End Sub

    ''' <summary>A 32-bit logic constant with the top bit set, as an event's input assignments show it.</summary>
    <Fact>
    Public Sub LogicConstantWithTheTopBitSetShowsInHex()
        Dim value As New NumericValue(&HFFFF0000UI, IODataType.Logic_32)
        value.Context.DisplayBase = NumberBaseType.Hexadecimal
        Assert.Equal("FFFF0000", value.StringValue(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>Time remaining of a firmware upload longer than a day.</summary>
    <Fact>
    Public Sub ElapsedTimeOverADayCountsAllItsHours()
        Assert.Equal("26 hours, 5 minutes", New TimeSpan(1, 2, 5, 0).ToElapsedTimeString())
    End Sub

End Class
