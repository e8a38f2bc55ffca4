' Shows a steady-state plot window for an event document and keeps it in step with the document
' and the phase-compensation settings. A ShowDocument overload takes the document, builds the
' phase-compensation controller and the SSEView, restores the saved graph options, shows the form
' and then draws the curves. The curves are redrawn from scratch whenever the document raises new
' data or the compensation controller asks for plots. Menu clicks on the view route back here to
' save the document, show its properties, or store the graph options when the form closes. Dispose
' closes the view and disposes the document.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend Class SSEViewController
    Implements IDisposable

    ''' <summary>
    ''' Target of plain Save; it stays empty until a Save As succeeds, so a document opened from a
    ''' path still sends its first Save through Save As.
    ''' </summary>
    Private _fileName As String = String.Empty
    Private _phaseCompController As IPhaseCompensationController
    Private _view As SSEView
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.SSEViewController")
    Private _EventDoc As ISSEDocument

#Region "Properties"

    Private Property EventDoc As ISSEDocument
        Get
            Return _EventDoc
        End Get
        Set(ByVal value As ISSEDocument)
            _EventDoc = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the SSEView constructor; derived controllers override it to change how the view is
    ''' built.
    ''' </summary>
    Protected Overridable ReadOnly Property IsWhiteNoiseController As Boolean
        Get
            Return False
        End Get
    End Property

    Protected ReadOnly Property PhaseCompController As IPhaseCompensationController
        Get
            Return _phaseCompController
        End Get
    End Property

    Protected ReadOnly Property View As SSEView
        Get
            Return _view
        End Get
    End Property

#End Region

#Region "Loading"

    Public Overridable Sub ShowDocument(ByVal doc As IEventDocument, ByVal owner As Form)
        ' Passes no phase-compensation app, then titles the window with the document's path when
        ' it has one.
        ShowDocument(doc, owner, Nothing)
        If Not String.IsNullOrEmpty(doc.FileNameAndPath) Then
            _view.Text = doc.FileNameAndPath
        End If
    End Sub

    Public Function ShowDocument(ByVal doc As IEventDocument, ByVal caption As String, ByVal phaseCompApp As IPhaseCompensationApp) As Form
        ' The cast is needed because a bare Nothing fits both this overload's String parameter and
        ' the Form parameter; it selects the Form overload rather than calling this function
        ' again.
        ShowDocument(doc, DirectCast(Nothing, Form), phaseCompApp)
        _view.Text = caption
        Return _view
    End Function

#End Region

#Region "Load Data"

    Private Sub FileSaveAs()
        ' Only a non-blank returned name is kept, so a blank result leaves the stored name and the
        ' title unchanged.
        Dim newFileName As String = EventFileExport.SaveEventDocument(_view, EventDoc)
        If (Not String.IsNullOrWhiteSpace(newFileName)) Then
            _fileName = newFileName
            _view.Text = _fileName
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every curve from the current document and replaces what the view shows. Channel 0
    ''' supplies the X value of every point, and the remaining channels are read as gain/phase
    ''' pairs.
    ''' </summary>
    Protected Sub InitializeGraph()
        Using log.VerboseCall
            ' Channel 0 must be followed by an even number of channels: with 5 channels, channels
            ' 1 to 4 form pairs (1,2) and (3,4); with 4 channels the leftover channel causes this
            ' exception. A count of 1 passes but yields no data groups.
            If (EventDoc.GetChannelCount - 1) Mod 2 <> 0 Then
                Throw New ApplicationException("Invalid number of data channels for SSE plot.")
            End If
            Dim SSEGroups As New SSECurveGroupCollection
            ' Each group is keyed by its gain channel index, so 5 channels give groups 1 and 3.
            For i As Integer = 1 To EventDoc.GetChannelCount - 1 Step 2
                Dim gainPoints As New List(Of ZGphPoint)
                Dim phasePoints As New List(Of ZGphPoint)
                ' Loops over channel 0's sample count, so each paired channel must hold at least
                ' that many samples.
                For j = 0 To EventDoc.Channels(0).ChannelData.Count - 1
                    gainPoints.Add(New ZGphPoint(EventDoc.Channels(0).ChannelData(j), EventDoc.Channels(i).ChannelData(j)))
                    phasePoints.Add(New ZGphPoint(EventDoc.Channels(0).ChannelData(j), EventDoc.Channels(i + 1).ChannelData(j)))
                Next
                Dim gainCurve As New Curve With {.Id = i, .Name = EventDoc.Channels(i).ChannelName, .LineColor = EventDoc.Channels(i).Color, .IsVisible = True}
                gainCurve.Points.AddRange(gainPoints)
                Dim phaseCurve As New Curve With {.Id = i + 1, .Name = EventDoc.Channels(i + 1).ChannelName, .LineColor = EventDoc.Channels(i + 1).Color, .IsVisible = True}
                phaseCurve.Points.AddRange(phasePoints)
                SSEGroups.AddGroup(i, New SSECurveGroup(gainCurve, phaseCurve))
            Next i
            ' The compensated curves are computed from channel 0's X values alone, not from the
            ' recorded channels.
            If PhaseCompController.ShowPhaseCompensationCurves Then
                Dim gainList As New List(Of ZGphPoint)
                Dim phaseList As New List(Of ZGphPoint)
                For i = 0 To EventDoc.Channels(0).ChannelData.Count - 1
                    Dim mpp As IPhaseCompensationController.MagPhasePoint = PhaseCompController.CalculatePhaseCompensation(EventDoc.Channels(0).ChannelData(i))
                    gainList.Add(New ZGphPoint(EventDoc.Channels(0).ChannelData(i), mpp.Magnitude))
                    phaseList.Add(New ZGphPoint(EventDoc.Channels(0).ChannelData(i), mpp.Phase))
                Next
                ' Adding 100 to the channel count keeps this group's key and curve ids above every
                ' channel index used for the data groups above.
                Dim gainID As Integer = EventDoc.GetChannelCount + 100
                Dim gainCurve As New Curve With {.Id = gainID, .Name = MLString.ml_string(259, "Compensated Gain"), .LineColor = Drawing.Color.Teal, .IsVisible = True}
                gainCurve.Points.AddRange(gainList)
                Dim phaseCurve As New Curve With {.Id = gainID + 1, .Name = MLString.ml_string(260, "Compensated Phase"), .LineColor = Drawing.Color.OrangeRed, .IsVisible = True}
                phaseCurve.Points.AddRange(phaseList)
                SSEGroups.AddGroup(gainID, New SSECurveGroup(gainCurve, phaseCurve))
            End If
            _view.ShowCurves(SSEGroups)
        End Using
    End Sub

    ''' <summary>
    ''' Runs before the view is created, because the SSEView constructor takes this controller.
    ''' </summary>
    Private Sub InitializePhaseCompensationController(ByVal phaseCompApp As IPhaseCompensationApp)
        _phaseCompController = New PhaseCompensationController(phaseCompApp)
        ' The ShowPlots event triggers a full redraw through ShowPhaseCompCurves.
        AddHandler _phaseCompController.ShowPlots, AddressOf ShowPhaseCompCurves
    End Sub

#End Region

#Region "Load/Save Options"

    ''' <summary>
    ''' Copies stored preferences into the view one option at a time, then calls SetOptions once
    ''' after all of them are set. The grid option is stored inverted as Gph_HideGrid, and phase
    ''' normalization comes from the user settings rather than DataLoggerSettings.
    ''' </summary>
    Private Sub LoadOptions()
        _view.SetOption(GraphOption.StartDate, EventDoc.StartTime, False)
        _view.SetOption(GraphOption.BoldSelected, DataLoggerSettings.Line_BoldSelected, False)
        _view.SetOption(GraphOption.SetTrackBarToSelectedLineColor, DataLoggerSettings.SelectedItem_SetSliderColor, False)
        _view.SetOption(GraphOption.ShowTimeInformation, DataLoggerSettings.General_ViewTimePane, False)
        _view.SetOption(GraphOption.SetTrackBarToCursorColors, DataLoggerSettings.Cursor_SetSliderColor, False)
        _view.SetOption(GraphOption.DisplayLineNames, DataLoggerSettings.Label_DisplayNames, False)
        _view.SetOption(GraphOption.BackgroundColor, DataLoggerSettings.Gph_Color, False)
        _view.SetOption(GraphOption.ShowDataPointsOnMouseOver, DataLoggerSettings.Line_MouseOverShowPts, False)
        _view.SetOption(GraphOption.ConnectingLineType, DataLoggerSettings.Line_Type, False)
        _view.SetOption(GraphOption.ShowDataPoints, DataLoggerSettings.Line_ShowSymbols, False)
        _view.SetOption(GraphOption.SnapCursor, DataLoggerSettings.Cursor_SnapToDataPoint, False)
        _view.SetOption(GraphOption.ShowGridLines, Not DataLoggerSettings.Gph_HideGrid, False)
        _view.SetOption(GraphOption.NormalizePhaseAngle, Basler.ConfigSettings.UserSettings.Get().SSEView.NormalizePhaseAngles, False)
        _view.SetOptions()
    End Sub

    Protected Overridable Sub MenuItemClicked(ByVal sender As Object, ByVal id As SSEView.MenuItems)
        Select Case id
            Case SSEView.MenuItems.FileSave
                ' Saves straight to the remembered file; with no remembered name it falls back to
                ' Save As.
                If Not String.IsNullOrWhiteSpace(_fileName) Then
                    EventFileExport.SaveEventDocument(_view, EventDoc, _fileName)
                Else
                    FileSaveAs()
                End If
            Case SSEView.MenuItems.FileSaveAs
                FileSaveAs()
            Case SSEView.MenuItems.ViewChannelDataProperties
                ShowEventProperties()
            Case SSEView.MenuItems.FormClose
                ' Graph options are written back only when the view reports the form closing.
                SaveOptions()
        End Select
    End Sub

    ''' <summary>
    ''' Each NewEventData raised by the document rebuilds the whole graph.
    ''' </summary>
    Private Sub NewDataReceived(ByVal sender As Object, ByVal e As EventArgs)
        InitializeGraph()
    End Sub

    ''' <summary>
    ''' Writes the view's current options back to the stored settings. It also stores several
    ''' options that LoadOptions does not push into the view, and the trigger position is stored
    ''' only for event-recorder documents.
    ''' </summary>
    Private Sub SaveOptions()
        Using log.VerboseCall
            DataLoggerSettings.Line_BoldSelected = _view.Options.IsTrue(GraphOption.BoldSelected, False)
            DataLoggerSettings.SelectedItem_SetSliderColor = _view.Options.IsTrue(GraphOption.SetTrackBarToSelectedLineColor, False)
            DataLoggerSettings.General_ViewTimePane = _view.Options.IsTrue(GraphOption.ShowTimeInformation, False)
            DataLoggerSettings.Cursor_SetSliderColor = _view.Options.IsTrue(GraphOption.SetTrackBarToCursorColors, False)
            DataLoggerSettings.Label_DisplayNames = _view.Options.IsTrue(GraphOption.DisplayLineNames, False)
            DataLoggerSettings.XAxis_ShowDates = _view.Options.IsTrue(GraphOption.ShowDates, False)
            DataLoggerSettings.Gph_Color = DirectCast(_view.Options.Value(GraphOption.BackgroundColor, Nothing), Drawing.Color)
            DataLoggerSettings.Line_MouseOverShowPts = _view.Options.IsTrue(GraphOption.ShowDataPointsOnMouseOver, False)
            DataLoggerSettings.Line_Type = _view.Options.ValueInteger(GraphOption.ConnectingLineType, 0)
            DataLoggerSettings.Line_ShowSymbols = _view.Options.IsTrue(GraphOption.ShowDataPoints, False)
            DataLoggerSettings.Cursor_SnapToDataPoint = _view.Options.IsTrue(GraphOption.SnapCursor, False)
            DataLoggerSettings.Gph_GridHeight = _view.Options.ValueInteger(GraphOption.HeightGridValue, 200)
            DataLoggerSettings.Line_ZoomAll = _view.Options.IsTrue(GraphOption.EnableZoomForAllCurves, False)
            ' Inverted on the way out to match the Gph_HideGrid setting, mirroring the negation in
            ' LoadOptions.
            DataLoggerSettings.Gph_HideGrid = Not _view.Options.IsTrue(GraphOption.ShowGridLines, True)
            DataLoggerSettings.XAxis_Format = DirectCast(_view.Options.ValueInteger(GraphOption.XCoordFormat, 0), XCoordFormatEnum)
            DataLoggerSettings.Channel_ScaleLinesIndependently = _view.Options.IsTrue(GraphOption.ScaleLinesIndependently, False)
            Basler.ConfigSettings.UserSettings.Get.SSEView.NormalizePhaseAngles = _view.Options.IsTrue(GraphOption.NormalizePhaseAngle, False)
            If EventDoc.EventType = IEventDocument.EventDataType.EventRecorder Then
                DataLoggerSettings.ShowTriggerPosition = _view.Options.IsTrue(GraphOption.ShowTriggerPosition, True)
            End If
        End Using
    End Sub

    Protected Sub ShowDocument(ByVal doc As IEventDocument, ByVal owner As Form, ByVal phaseCompApp As IPhaseCompensationApp)
        Using log.VerboseCall
            ' Any document that is not an ISSEDocument is rejected with NotSupportedException
            ' before handlers are attached or a view is created.
            EventDoc = TryCast(doc, ISSEDocument)
            If EventDoc Is Nothing Then
                Throw New NotSupportedException
            End If
            AddHandler EventDoc.NewEventData, AddressOf NewDataReceived
            InitializePhaseCompensationController(phaseCompApp)
            ' The order matters: the compensation controller must exist before the view, the view
            ' before LoadOptions, and both before InitializeGraph, which uses them.
            _view = New SSEView(owner, PhaseCompController, IsWhiteNoiseController)
            AddHandler _view.MenuItemClicked, AddressOf MenuItemClicked
            LoadOptions()
            _view.Show()
            InitializeGraph()
        End Using
    End Sub

    Private Sub ShowEventProperties()
        ' AppendLine adds a trailing line break after the properties text before it goes to the
        ' dialog.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(EventDoc.EventProperties)
        Using ep As New EventProperties
            ep.ShowDialog(_view, sb.ToString, EventDoc.Comments)
        End Using
    End Sub

    Private Sub ShowPhaseCompCurves(ByVal sender As Object, ByVal e As EventArgs)
        ' ShowPlots is subscribed before _view is assigned in ShowDocument, so an early event must
        ' not try to draw.
        If _view IsNot Nothing Then
            InitializeGraph()
        End If
    End Sub

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _view IsNot Nothing Then
                    _view.Close()
                    _view.Dispose()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)

        ' Runs outside the disposed flag, but setting EventDoc to Nothing keeps a second Dispose
        ' call from disposing the document again.
        If (Not EventDoc Is Nothing) Then
            EventDoc.Dispose()
            EventDoc = Nothing
        End If
    End Sub

#End Region

End Class
