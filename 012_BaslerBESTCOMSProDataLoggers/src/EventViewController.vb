' Shows an event document in an EventView window, plots each of its channels as a graph line, and
' handles the window's menu commands. ShowDocument creates the view, hooks MenuItemClicked, shows
' it, and then LoadEventDocFileData sets time-axis options from the document, applies the stored
' DataLoggerSettings through LoadOptions, and adds one line per channel. When the form closes,
' SaveOptions writes the view's current options back to the same settings that LoadOptions read.
' EventDoc and _view are assigned only by ShowDocument, so it must run before any other member.
' _fileName stays empty until a Save As succeeds.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend Class EventViewController
  Private _fileName As String
  Private _view As EventView
  Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.EventViewController")

  ''' <summary>
  ''' Auto-implemented property; ShowEventProperties also reads its backing field _EventDoc, which
  ''' holds the same value.
  ''' </summary>
  Property EventDoc() As IEventDocument

  Public Sub ShowDocument(doc As IEventDocument, owner As Form)
    Using log.VerboseCall()
      EventDoc = doc

      'Setup the main form
      _view = New EventView()
      ' The handler is attached before the view is shown, and the data is loaded only after
      ' Initialize has received the file path.
      AddHandler _view.MenuItemClicked, AddressOf MenuItemClicked
      _view.Show(owner)

      _view.Initialize(doc.FileNameAndPath)
      LoadEventDocFileData()
    End Using
  End Sub

  ''' <summary> Shows a document without a owner. Properties will only apply to _view. </summary>
  Public Function ShowDocument(doc As IEventDocument, caption As String) As Form
    Using log.VerboseCall
      ' The cast selects the Form overload, because a bare Nothing would match both the Form and
      ' the String overloads.
      ShowDocument(doc, CType(Nothing, Form))
      _view.Text = caption
      Return _view
    End Using
  End Function

  ''' <summary> Converts the points so they match how ZedGraph displays them. </summary>
  Private Shared Function ConvertPoints(pts As IEnumerable(Of Single), sampleRate As Double) As _
          List(Of Utilities.ZGphPoint)

    Dim zPts As New List(Of Utilities.ZGphPoint)()

    Dim i As Integer = 0
    For Each y As Single In pts
      ' X is the sample index times the interval passed in, which callers give in milliseconds;
      ' for example, the third point (i = 2) at 0.5 ms lands at x = 1.0.
      zPts.Add(New Utilities.ZGphPoint(CDbl(i) * sampleRate, CDbl(y)))
      i += 1
    Next

    Return zPts
  End Function

  Private Sub FileSaveAs()
    Dim fileName As String = EventFileExport.SaveEventDocument(_view, Me.EventDoc)
    ' An empty or whitespace result from the save leaves the remembered file name and the window
    ' title unchanged.
    If Not String.IsNullOrWhiteSpace(fileName) Then
      _fileName = fileName
      _view.Text = _fileName
    End If
  End Sub

  Private Sub LoadEventDocFileData()
    Using log.VerboseCall()
      Dim gph As GphChannelUC = _view.GraphUserControl

      ' The same millisecond interval spaces the plotted points and sizes the X axis.
      Dim tickTimeInMSec As Double = EventDoc.TickInterval.TotalMilliseconds
      Dim ptsCnt As Integer = 0

      'We will use the point count of the first channel.
      If EventDoc.Channels.Count > 0 Then
        ' The point count comes from the first channel only, and it stays 0 when there are no
        ' channels.
        ptsCnt = EventDoc.Channels(0).ChannelData.Count
      End If

      _view.SetOption(GraphOption.SampleRate, EventDoc.TickInterval, False)
      _view.SetOption(GraphOption.StartDate, EventDoc.StartTime, False)
      ' Leaves ten spare ticks past the last sample; for example, 100 points at 2 ms give an axis
      ' width of 220 ms.
      _view.SetOption(GraphOption.XAxisMaxSize, (ptsCnt + 10) * tickTimeInMSec, False)
      _view.SetOption(GraphOption.PreTriggerSampleCount, EventDoc.PreTriggerSamples, False)

      'Load the options.
      LoadOptions()

      ' The graph is initialized before the empty-document check, so a document without channels
      ' still gets an initialized, empty graph.
      gph.Initialize()

      If (EventDoc.GetChannelCount() = 0) Then Return

      Dim lineId As Integer = 0
      For Each ch As IEventChannel In EventDoc.Channels
        ' Line ids follow the channel order, starting at 0, and each line is labelled with its
        ' assigned output name.
        gph.AddLine(lineId, ch.AssignedOutputName, ch.Color, True)
        gph.AddPts(lineId, ConvertPoints(ch.ChannelData, tickTimeInMSec))
        lineId += 1
      Next

      gph.ShowData()
    End Using
  End Sub

  ''' <summary>
  ''' Copies each persisted setting into the view and then applies them all with the final
  ''' SetOptions call; SaveOptions mirrors this list, so any option added here needs a matching line
  ''' there.
  ''' </summary>
  Private Sub LoadOptions()
    _view.SetOption(GraphOption.BoldSelected, DataLoggerSettings.Line_BoldSelected, False)
    _view.SetOption(GraphOption.SetTrackBarToSelectedLineColor, DataLoggerSettings.SelectedItem_SetSliderColor, False)
    _view.SetOption(GraphOption.ShowTimeInformation, DataLoggerSettings.General_ViewTimePane, False)
    _view.SetOption(GraphOption.SetTrackBarToCursorColors, DataLoggerSettings.Cursor_SetSliderColor, False)
    _view.SetOption(GraphOption.DisplayLineNames, DataLoggerSettings.Label_DisplayNames, False)
    _view.SetOption(GraphOption.XAxisShowDates, DataLoggerSettings.XAxis_ShowDates, False)
    _view.SetOption(GraphOption.BackgroundColor, DataLoggerSettings.Gph_Color, False)
    _view.SetOption(GraphOption.ShowDataPointsOnMouseOver, DataLoggerSettings.Line_MouseOverShowPts, False)
    _view.SetOption(GraphOption.ConnectingLineType, DataLoggerSettings.Line_Type, False)
    _view.SetOption(GraphOption.ShowDataPoints, DataLoggerSettings.Line_ShowSymbols, False)
    _view.SetOption(GraphOption.SnapCursor, DataLoggerSettings.Cursor_SnapToDataPoint, False)
    _view.SetOption(GraphOption.ZoomAllChannels, DataLoggerSettings.Line_ZoomAll, False)
    ' The setting is stored as a hide flag, so it is inverted here and inverted back in
    ' SaveOptions.
    _view.SetOption(GraphOption.ShowGridLines, Not DataLoggerSettings.Gph_HideGrid, False)

    'Grid height.
    If Not DataLoggerSettings.IsAuto(DataLoggerSettings.Gph_GridHeight) Then
      ' A grid height that is not automatic is passed through unchanged, while an automatic one
      ' becomes 200, the same default SaveOptions uses.
      _view.SetOption(GraphOption.GridHeight, DataLoggerSettings.Gph_GridHeight, False)
    Else
      _view.SetOption(GraphOption.GridHeight, 200, False)
    End If

    _view.SetOption(GraphOption.XCoordFormat, DataLoggerSettings.XAxis_Format, False)

    _view.SetOption(GraphOption.ScaleLinesIndependently, DataLoggerSettings.Channel_ScaleLinesIndependently, False)
    ' Trigger position applies only to event-recorder documents, and SaveOptions checks the same
    ' condition, so other document types never change this setting.
    If (EventDoc.EventType = IEventDocument.EventDataType.EventRecorder) Then
      _view.SetOption(GraphOption.ShowTriggerPosition, DataLoggerSettings.ShowTriggerPosition, False)
    End If
    _view.SetOptions()
  End Sub

  Private Sub MenuItemClicked(id As EventView.GphChannelMenuEnum)
    Select Case id
      Case EventView.GphChannelMenuEnum.FileSave
        ' Save reuses the name from an earlier successful Save As, and without one it falls back
        ' to Save As.
        If Not String.IsNullOrWhiteSpace(_fileName) Then
          EventFileExport.SaveEventDocument(_view, Me.EventDoc, _fileName)
        Else
          FileSaveAs()
        End If

      Case EventView.GphChannelMenuEnum.FileSaveAs
        FileSaveAs()

      Case EventView.GphChannelMenuEnum.ViewChannelDataProperties
        ShowEventProperties()

      Case EventView.GphChannelMenuEnum.FormClose
        ' Closing the form is the only point where the view options are persisted.
        SaveOptions()
    End Select
  End Sub

  Private Sub SaveOptions()
    Using log.VerboseCall
      DataLoggerSettings.Line_BoldSelected = _view.Options.IsTrue(GraphOption.BoldSelected, False)
      DataLoggerSettings.SelectedItem_SetSliderColor = _view.Options.IsTrue(GraphOption.SetTrackBarToSelectedLineColor, False)
      DataLoggerSettings.General_ViewTimePane = _view.Options.IsTrue(GraphOption.ShowTimeInformation, False)
      DataLoggerSettings.Cursor_SetSliderColor = _view.Options.IsTrue(GraphOption.SetTrackBarToCursorColors, False)
      DataLoggerSettings.Label_DisplayNames = _view.Options.IsTrue(GraphOption.DisplayLineNames, False)
      DataLoggerSettings.XAxis_ShowDates = _view.Options.IsTrue(GraphOption.XAxisShowDates, False)
      DataLoggerSettings.Gph_Color = CType(_view.Options.Value(GraphOption.BackgroundColor, Nothing), Color)
      DataLoggerSettings.Line_MouseOverShowPts = _view.Options.IsTrue(GraphOption.ShowDataPointsOnMouseOver, False)
      DataLoggerSettings.Line_Type = _view.Options.ValueInteger(GraphOption.ConnectingLineType, 0)
      DataLoggerSettings.Line_ShowSymbols = _view.Options.IsTrue(GraphOption.ShowDataPoints, False)
      DataLoggerSettings.Cursor_SnapToDataPoint = _view.Options.IsTrue(GraphOption.SnapCursor, False)
      DataLoggerSettings.Gph_GridHeight = _view.Options.ValueInteger(GraphOption.GridHeight, 200)
      DataLoggerSettings.Line_ZoomAll = _view.Options.IsTrue(GraphOption.ZoomAllChannels, False)
      ' With the default of True for ShowGridLines, the stored hide flag defaults to False.
      DataLoggerSettings.Gph_HideGrid = Not _view.Options.IsTrue(GraphOption.ShowGridLines, True)
      DataLoggerSettings.XAxis_Format = CType(_view.Options.ValueInteger(GraphOption.XCoordFormat,
                                                                         0), XCoordFormatEnum)
      DataLoggerSettings.Channel_ScaleLinesIndependently = _view.Options.IsTrue(GraphOption.ScaleLinesIndependently, False)

      If (EventDoc.EventType = IEventDocument.EventDataType.EventRecorder) Then
        DataLoggerSettings.ShowTriggerPosition = _view.Options.IsTrue(GraphOption.ShowTriggerPosition, True)
      End If
    End Using
  End Sub

  ''' <summary>
  ''' Formats the span using its largest nonzero unit; for example, 90 s gives "1 m, 30 s" and 2.5 s
  ''' gives "2.500 s". Fractional seconds appear only for spans under one minute.
  ''' </summary>
  Private Shared Function FormatTimeSpan(value As TimeSpan) As String
    Dim s As String = String.Empty
    If value.Days > 0 Then
      s = String.Format("{0} d, {1} h, {2} m, {3} s", value.Days, value.Hours, value.Minutes, value.Seconds)
    ElseIf value.Hours > 0 Then
      s = String.Format("{0} h, {1} m, {2} s", value.Hours, value.Minutes, value.Seconds)
    ElseIf value.Minutes > 0 Then
      s = String.Format("{0} m, {1} s", value.Minutes, value.Seconds)
    Else
      s = String.Format("{0:F3} s", value.TotalSeconds)
    End If
    Return s
  End Function

  Private Sub ShowEventProperties()
    Dim sb As New StringBuilder()
    sb.AppendLine(EventDoc.EventProperties)

    If _EventDoc.EventType = IEventDocument.EventDataType.EventRecorder Then
      Dim msecPerSamp As Double = EventDoc.TickIntervalMsec

      ' Each duration is milliseconds per sample times a sample count; for example, 1 ms per
      ' sample, 1000 samples and 200 pre-trigger samples give 1 s total, 0.2 s before the trigger
      ' and 0.8 s after.
      Dim ts As TimeSpan = TimeSpan.FromMilliseconds(msecPerSamp*EventDoc.SampleCount)
      Dim tsPre As TimeSpan = TimeSpan.FromMilliseconds(msecPerSamp*EventDoc.PreTriggerSamples)
      Dim tsPost As TimeSpan = TimeSpan.FromMilliseconds(msecPerSamp*(EventDoc.SampleCount - EventDoc.PreTriggerSamples))

      Dim str As String

      sb.AppendLine()

      'Total Samples
      str = MLString.ml_string(157, "Total Samples")
      sb.AppendLine(String.Format("{0}:  {1}     {2}", str, _EventDoc.SampleCount, FormatTimeSpan(ts)))

      'Pre Samples
      str = MLString.ml_string(158, "Pre-Trigger Samples")
      sb.AppendLine(String.Format("{0}:  {1}     {2}", str, _EventDoc.PreTriggerSamples, FormatTimeSpan(tsPre)))

      'Post Samples
      str = MLString.ml_string(159, "Post-Trigger Samples")
      sb.AppendLine(String.Format("{0}:  {1}     {2}", str, _EventDoc.SampleCount - _EventDoc.PreTriggerSamples,
                                  FormatTimeSpan(tsPost)))
    End If

    ' The dialog is owned by the event view and is disposed when the Using block ends.
    Using d As New EventProperties()
      d.ShowDialog(_view, sb.ToString())
    End Using
  End Sub
End Class
