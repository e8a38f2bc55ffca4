Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>The real-time graph of a monitor view (EvntView's channel graph), fed as its monitor controller feeds it.</summary>
Public Class GraphTests

    ''' <summary>The graph's option, by its name in the (Friend) option list.</summary>
    Private Shared Function GraphOption(name As String) As Object
        Return [Enum].Parse(GetType(MonitorViewController).Assembly.GetType("Basler.BESTCOMSPro.ScreenLibrary.GphChannelUCOptionEnum"), name)
    End Function

    ''' <summary>
    ''' The first points shown load the graph whole: the first line is selected and takes cursor 1,
    ''' though the second line has no points yet.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub TheFirstPointsShownSetUpTheCursorsWhileALineHasNoPointsYet(autoScale As Boolean)
        Using form As New Form()
            Dim graph As Object = Activator.CreateInstance(GetType(MonitorViewController).Assembly.GetType("Basler.BESTCOMSPro.ScreenLibrary.GphChannelUC"), True)
            form.Controls.Add(CType(graph, Control))
            form.Show()
            Dim opt As Object = graph.GetOptions()
            opt.SetOption(GraphOption("SampleRate"), TimeSpan.FromMilliseconds(100))
            opt.SetOption(GraphOption("WindowSize"), TimeSpan.FromSeconds(25))
            opt.SetOption(GraphOption("AutoScaleAllChannels"), autoScale)
            graph.Initialize(opt)
            graph.AddLine(0, "Voltage", Drawing.Color.Red, True)
            graph.AddLine(1, "Frequency", Drawing.Color.Blue, True)
            graph.AddPts(0, New List(Of ZGphPoint) From {New ZGphPoint(0, 1), New ZGphPoint(100, 3)})

            graph.ShowData(0)

            Assert.Equal("Voltage", CType(graph, Control).Controls.Find("uiC1Label", True).Single().Text)
        End Using
    End Sub
End Class
