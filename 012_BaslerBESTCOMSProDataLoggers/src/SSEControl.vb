Imports ZedGraph
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ZGphUtils
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

Friend Class SSEControl
    Private Const TBSTARTPAD As Integer = 10
    Private Const TBENDPAD As Integer = 15
    ''' <summary>
    ''' The cursor names are also the prefixes of the cursor line tags, such as C1_1 and C1_2.
    ''' </summary>
    Private Const C1NAME As String = "C1"
    Private Const C2NAME As String = "C2"
    ''' <summary>
    ''' Every value the cursors show uses four decimals.
    ''' </summary>
    Private Const YCOORDFORMAT As String = "{0:0.0000}"

    Private _gphContextMenu As ContextMenuStrip

    Private WithEvents _options As New GraphOptions
    ''' <summary>
    ''' Shared by both cursors; see MoveCursor.
    ''' </summary>
    Private _prevCursorName As String
    ''' <summary>
    ''' The last trackbar value for each cursor, used to tell the scroll direction.
    ''' </summary>
    Private _prevCursor1Value As Double
    Private _prevCursor2Value As Double
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.SSEControl")

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Contains an enumeration of axis identifiers.
    ''' </summary>
    Public Enum Axis
        XAxis = 0
        YAxis = 1
        Y2Axis = 2
    End Enum

    ''' <summary>
    ''' Contains the directions in which a cursor can move.
    ''' </summary>
    Private Enum Direction
        Forward = 0
        Reverse = 1
    End Enum

#Region " Properties "

    ''' <summary>
    ''' Gets the collection of pass/fail curve group.
    ''' </summary>
    Private Property CurveList As SSECurveGroupCollection

    ''' <summary>
    ''' Gets a reference to the collection of graph options.
    ''' </summary>
    ''' <remarks>
    ''' You can add, remove, retrieve and use these options as required.
    ''' </remarks>
    Friend ReadOnly Property Options() As GraphOptions
        Get
            Return _options
        End Get
    End Property

#End Region 'Properties 

#Region " Methods "

    ''' <summary>
    ''' Processes all the options that have been added to the graph.
    ''' </summary>
    Public Sub ProcessAllOptions()
        Options.ProcessAllItems(uiGph)
    End Sub

    ''' <summary>
    ''' Sets the scale of one of the graph axes back to the default scale or to autoscale.
    ''' </summary>
    ''' <param name="axis">The axis that is to be reset to its default scale.</param>
    ''' <remarks>
    ''' After the scale is set, the cursor trackbars are reset and re-synced with the cursors.
    ''' </remarks>
    Public Sub SetGraphScale(ByVal axis As Axis)
        Using log.VerboseCall()
            ZGphUtils.SetGraphScale(uiGph, axis, 0, 0, 0)
            ' The trackbars are reset before syncing. CursorTrackBarInit sets the new bounds and
            ' moves each value to the minimum, then the sync puts each trackbar back under its
            ' cursor line. In the reverse order both trackbars would end at the minimum.
            CursorTrackBarInit()
            SyncCursorTrackBar(C1NAME)
            SyncCursorTrackBar(C2NAME)
        End Using
    End Sub

    ''' <summary>
    ''' Sets the value of a graph option.
    ''' </summary>
    ''' <param name="id">ID of the option to set.</param>
    ''' <param name="val">New value for the option. Pass <see langword="Nothing"/> to remove the 
    ''' option.</param>
    ''' <param name="processImmediately"><see langword="true"/> to process 
    ''' the graph option immediately. Otherwise, <see langword="false"/>.</param>
    ''' <remarks>
    ''' Adds the specified option to the graph if it doesn't exist.
    ''' </remarks>
    Public Sub SetOption(ByVal id As GraphOption, ByVal val As Object, Optional ByVal processImmediately As Boolean = False)
        _options.SetOption(id, val)
        ' Without processImmediately, the value is only stored. It takes effect on a later
        ' ProcessItem or ProcessAllItems call.
        If processImmediately Then Options.ProcessItem(uiGph, id)
    End Sub

    ''' <summary>
    ''' Displays the pass and fail curve. 
    ''' </summary>
    ''' <param name="curves">The pass/fail curve group list to display.</param>
    Public Sub ShowCurves(ByVal curves As SSECurveGroupCollection)
        ' CurveList is stored before AddCurves because AddCurves reads it through
        ' SyncLinesWithLineInfo. Until this runs CurveList is Nothing, and only the
        ' NormalizePhaseAngle handler checks for that.
        CurveList = curves
        AddCurves(curves)
    End Sub

    ''' <summary>
    ''' Adds a group of curves to the graph.
    ''' </summary>
    ''' <param name="curves">The list of curve groups to add to the graph.</param>
    ''' <remarks>
    ''' The caller is responsible for disposing the curves added to the graph.
    ''' </remarks>
    Private Sub AddCurves(ByVal curves As SSECurveGroupCollection)
        ' Autoscale is on only while the data curves are drawn and refreshed. It is switched off
        ' again below so the scale stays fixed, and CursorTrackBarInit reads that scale as the
        ' trackbar range.
        SetAutoXMinMax(uiGph, True)
        SetAutoYMinMax(uiGph, True)
        SetAutoY2MinMax(uiGph, True)
        ' Clearing also drops the cursor lines C1_1, C1_2, C2_1 and C2_2. FindCurve then returns
        ' Nothing for them, and InitCursor rebuilds them on the next scroll or cursor selection.
        uiGph.GraphPane.CurveList.Clear()
        For Each curveGroup In curves
            'gain
            ZGphUtils.Line.Show(uiGph, curveGroup.GainCurve.Points, curveGroup.GainCurve.LineColor, curveGroup.GainCurve.Id.ToString(), curveGroup.GainCurve.Name)
            'phase
            ZGphUtils.Line.Show(uiGph, NormalizePhase(curveGroup.PhaseCurve.Points), curveGroup.PhaseCurve.LineColor, curveGroup.PhaseCurve.Id.ToString(), curveGroup.PhaseCurve.Name).IsY2Axis = True
            If curveGroup.GainCurve.IsSelected AndAlso Options.IsTrue(GraphOption.HighlightSelected) Then
                ZGphUtils.Line.Bold(uiGph, curveGroup.GainCurve.Id.ToString())
            End If

            If Options.IsTrue(GraphOption.Symbols) Then
                ZGphUtils.Line.ShowSymbols(uiGph, True)
            End If

            ZGphUtils.Line.SetLineType(uiGph, curveGroup.GainCurve.Id.ToString(), CType(Options.ValueInteger(GraphOption.LineStyle, 1), ZGphUtils.Line.LineType))

            If curveGroup.PhaseCurve.IsSelected AndAlso Options.IsTrue(GraphOption.HighlightSelected) Then
                ZGphUtils.Line.Bold(uiGph, curveGroup.PhaseCurve.Id.ToString())
            End If
            ZGphUtils.Line.SetLineType(uiGph, curveGroup.PhaseCurve.Id.ToString(), CType(Options.ValueInteger(GraphOption.LineStyle, 1), ZGphUtils.Line.LineType))
        Next
        ZGphUtils.Refresh(uiGph)
        SetAutoXMinMax(uiGph, False)
        SetAutoYMinMax(uiGph, False)
        SetAutoY2MinMax(uiGph, False)

        ' The frequency range comes from the first group's gain points only. The guard checks the
        ' first graph curve, which is drawn from that gain curve, so Min and Max never run on an
        ' empty sequence.
        If uiGph.GraphPane.CurveList.Count > 0 AndAlso uiGph.GraphPane.CurveList(0).Points.Count > 0 Then
            Dim xAxisMin As Double = curves(0).GainCurve.Points.Select(Function(pt) pt.X).Min()
            Dim xAxisMax As Double = curves(0).GainCurve.Points.Select(Function(pt) pt.X).Max()
            xAxisMin = CalculateXAxisScaleMinBounds(xAxisMin)
            xAxisMax = CalculateXAxisScaleMaxBounds(xAxisMax)
            SetXMinMax(uiGph, xAxisMin, xAxisMax)
        End If

        SyncLinesWithLineInfo()
        CursorTrackBarInit()
    End Sub

    ''' <summary>
    ''' Normalizes the phase curve points to the -180 to 180 range.
    ''' </summary>
    ''' <param name="curve">Curve to normalize.</param>
    ''' <returns>The normalized curve.</returns>
    Private Function NormalizePhase(ByVal curve As List(Of ZGphPoint)) As List(Of ZGphPoint)
        'Use -180 to 180 instead of 0 - 360 (SEL-421 does it's phase angles between -180 and 180)
        curve.ForEach(Sub(pt)
                          ' With the option on, every positive angle loses a full turn, so 90
                          ' becomes -270 and all results lie at or below zero. With it off, only
                          ' angles below -180 gain a full turn, so -200 becomes 160. A point moves
                          ' by exactly 360 or not at all, so the angle it stands for is unchanged.
                          If Options.IsTrue(GraphOption.NormalizePhaseAngle) Then
                              If pt.Y > 0 Then pt.Y -= 360
                          Else
                              If pt.Y < -180 Then pt.Y += 360
                          End If
                      End Sub)
        Return curve
    End Function

    ''' <summary>
    ''' Changes the color of the graph's grid to the specified color.
    ''' </summary>
    ''' <param name="clr">The new color to use for the grid.</param>
    Private Sub SetGridColor(ByVal clr As Color)
        FormatGraph(uiGph, clr, AddressOf StyleGraph)
    End Sub

    Private Sub SetFrequencyScale(ByVal sender As Object, ByVal e As EventArgs)
        SetGraphScale(Axis.XAxis)
    End Sub

    Private Sub SetGainScale(ByVal sender As Object, ByVal e As EventArgs)
        SetGraphScale(Axis.YAxis)
    End Sub

    Private Sub SetPhaseScale(ByVal sender As Object, ByVal e As EventArgs)
        SetGraphScale(Axis.Y2Axis)
    End Sub

    Private Function StyleGraph(ByVal gphPane As GraphPane) As GraphPane
        Using log.VerboseCall
            Dim paneBackColor As Color = gphPane.Fill.Color

            With gphPane
                .Title.IsVisible = False
                .Chart.Fill.IsVisible = False

                .Y2Axis.IsVisible = True

                .Legend.IsVisible = True
                .Legend.Fill = New Fill(paneBackColor)
                .Legend.FontSpec.FontColor = InvertColor(paneBackColor)

                .XAxis.Title.IsVisible = True
                .YAxis.Title.IsVisible = True

                .XAxis.Title.Text = MLString.ml_string(181, "Frequency (Hz)")
                .XAxis.Title.FontSpec.FontColor = InvertColor(paneBackColor)
                .YAxis.Title.Text = MLString.ml_string(182, "Gain (DB)")
                .YAxis.Title.FontSpec.FontColor = InvertColor(paneBackColor)
                .Y2Axis.Title.Text = MLString.ml_string(183, "Phase (deg)")
                .Y2Axis.Title.FontSpec.FontColor = InvertColor(paneBackColor)

                .XAxis.Color = InvertColor(paneBackColor)
                .YAxis.Color = InvertColor(paneBackColor)
                .Y2Axis.Color = InvertColor(paneBackColor)

                .XAxis.Scale.IsPreventLabelOverlap = True

                .XAxis.Scale.FontSpec.FontColor = InvertColor(paneBackColor)
                .YAxis.Scale.FontSpec.FontColor = InvertColor(paneBackColor)
                .Y2Axis.Scale.FontSpec.FontColor = InvertColor(paneBackColor)

                .Chart.Border.Color = InvertColor(paneBackColor)

                .XAxis.Scale.FontSpec.Size = 12
                .IsFontsScaled = False

                'Grid
                'X Axis
                .XAxis.MajorGrid.IsVisible = True
                .XAxis.MinorGrid.IsVisible = True
                .XAxis.MajorGrid.Color = InvertColor(paneBackColor)
                .XAxis.MinorGrid.Color = InvertColor(paneBackColor)
                .XAxis.MinorTic.Color = InvertColor(paneBackColor)

                'GainAxis
                .YAxis.Scale.IsVisible = True
                .YAxis.MajorGrid.Color = InvertColor(paneBackColor)
                .YAxis.MinorGrid.Color = InvertColor(paneBackColor)
                .YAxis.MajorGrid.IsVisible = True
                .YAxis.MinorGrid.IsVisible = False
                ' Tick marks on both Y axes take the pane background colour so they do not show.
                ' All other axis parts use the inverted background colour for contrast.
                .YAxis.MajorTic.Color = paneBackColor
                .YAxis.MinorTic.Color = paneBackColor
                .YAxis.Scale.MagAuto = False
                .YAxis.Scale.FormatAuto = False
                .YAxis.Scale.Format = "g4" 'force exponential notation to match SEL ACSELERATOR PC SOFTWARE

                'Phase Axis
                .Y2Axis.Scale.IsVisible = True
                .Y2Axis.MajorGrid.Color = InvertColor(paneBackColor)
                .Y2Axis.MinorGrid.Color = InvertColor(paneBackColor)
                .Y2Axis.MajorGrid.IsVisible = True
                .Y2Axis.MinorGrid.IsVisible = False
                .Y2Axis.MajorTic.Color = paneBackColor
                .Y2Axis.MinorTic.Color = paneBackColor
                .Y2Axis.Scale.MagAuto = False
                .Y2Axis.Scale.FormatAuto = False
                .Y2Axis.Scale.Format = "g4" 'force exponential notation to match SEL ACSELERATOR PC SOFTWARE
                .Y2Axis.MajorGrid.IsZeroLine = False
                .YAxis.MajorGrid.IsZeroLine = False
                ' The X axis is logarithmic, and the bound functions keep both X limits positive
                ' for it.
                .XAxis.Type = AxisType.Log
                ' This lines up the gain and phase grid lines.
                .IsAlignGrids = True
            End With
            Return gphPane
        End Using
    End Function

    ''' <summary>
    ''' Aligns the edges of the cursor trackbar with the graph chart.
    ''' </summary>
    Private Sub AlignTBWithGraph()

        'This resize is done to match the cursors with the graph
        uiTBPanel.Left = uiGph.Left
        ' The panel copies the graph's left and width so that the chart rectangle, which is
        ' measured inside the graph, lines up with positions inside the panel.
        uiTBPanel.Width = uiGph.Width

        Dim lftOfChart As Single
        Dim chartWidth As Single
        Dim topOfChart As Single
        Dim chartHeight As Single
        With uiGph
            ' If the pane or chart is missing, the values stay 0 and the trackbars are placed at
            ' -10 with width 15.
            If Not (.GraphPane Is Nothing OrElse .GraphPane.Chart Is Nothing) Then
                lftOfChart = .GraphPane.Chart.Rect.Left
                chartWidth = .GraphPane.Chart.Rect.Width

                topOfChart = .Location.Y + .GraphPane.Chart.Rect.Top
                chartHeight = .GraphPane.Chart.Rect.Height
            End If
        End With

        Dim c1En As Boolean = uiTBCursor1.Enabled
        Dim c2En As Boolean = uiTBCursor2.Enabled
        ' The Finally restores each trackbar's own enabled state even if moving it throws.
        Try
            uiTBCursor1.Enabled = True
            uiTBCursor2.Enabled = True

            ' Each trackbar starts TBSTARTPAD pixels left of the chart and is TBENDPAD pixels
            ' wider than it, so it overhangs 10 pixels on the left and 5 on the right. For
            ' example, a chart at left 60 with width 400 gives a trackbar at x 50 with width 415,
            ' ending at 465 against a chart edge at 460.
            uiTBCursor1.Location = New Point(CInt(lftOfChart - TBSTARTPAD), uiTBCursor1.Location.Y)
            uiTBCursor1.Width = CInt(chartWidth + TBENDPAD)

            uiTBCursor2.Location = New Point(CInt(lftOfChart - TBSTARTPAD), uiTBCursor2.Location.Y)
            uiTBCursor2.Width = CInt(chartWidth + TBENDPAD)
        Finally
            uiTBCursor1.Enabled = c1En
            uiTBCursor2.Enabled = c2En
        End Try

        ' The selector buttons share the cursor panel with the trackbar panel. Raising them keeps
        ' the widened trackbars from covering them.
        uibtnC1Sel.BringToFront()
        uibtnC2Sel.BringToFront()
    End Sub

    Private Sub uiGph_ContextMenuBuilder(ByVal control As ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraphControl.ContextMenuObjectState) Handles uiGph.ContextMenuBuilder
        ' The menu strip is kept so it can be disposed together with the control.
        _gphContextMenu = menuStrip
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        ' ZedGraph's set-default, unzoom and undo-all items are removed. The items added below
        ' reset an axis through SetGraphScale instead.
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "unzoom")
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "undo_all")
        ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(187, "Set Gain Scale "), AddressOf SetGainScale, 0, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(184, "Set Phase Scale "), AddressOf SetPhaseScale, 1, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(185, "Set Frequency Scale "), AddressOf SetFrequencyScale, 2, False)
    End Sub

    ''' <summary>
    ''' Clears the cursor coordinates.
    ''' </summary>
    ''' <param name="cursorName">C1 or C2 indicating which cursor coordinates to clear.</param>
    Private Sub ClearCursorCoordinates(ByVal cursorName As String)
        Select Case cursorName
            Case C1NAME
                lblC1GainVal.Text = String.Empty
                lblC1PhaseVal.Text = String.Empty
                lblC1FreqVal.Text = String.Empty
                lblC1Name.Text = String.Empty
            Case C2NAME
                lblC2GainVal.Text = String.Empty
                lblC2PhaseVal.Text = String.Empty
                lblC2FreqVal.Text = String.Empty
                lblC2Name.Text = String.Empty
        End Select
    End Sub

    ''' <summary>
    ''' Shows the values of a cursor at the specified X value.
    ''' </summary>
    ''' <param name="cName">Name of the cursor to show cursor values for.</param>
    ''' <param name="x">The X value at which to calculate the gain and phase values.</param>
    ''' <remarks>
    ''' This method converts the specified <paramref name="x"/> value to Y values.
    ''' </remarks>
    Private Sub ShowCursorCoordinates(ByVal cName As String, ByVal x As Double)
        Try
            Dim curveGroup As SSECurveGroup = Nothing
            Dim gainControl As ToolStripStatusLabel, phaseControl As ToolStripStatusLabel, freqControl As ToolStripStatusLabel
            Select Case cName
                Case C1NAME
                    ' A cursor with no group returns here before any label is touched, so the
                    ' earlier values stay shown.
                    If Not CurveList.TryGetCursor1Group(curveGroup) Then Return
                    gainControl = uiTSC1GainVal
                    phaseControl = uiTSC1PhaseVal
                    freqControl = uiTSC1FreqVal
                Case C2NAME
                    If Not CurveList.TryGetCursor2Group(curveGroup) Then Return
                    gainControl = uiTSC2GainVal
                    phaseControl = uiTSC2PhaseVal
                    freqControl = uiTSC2FreqVal
                Case Else
                    Return
            End Select
            Dim gainCoord As String = String.Empty
            Dim phaseCoord As String = String.Empty
            Dim freqCoord As String = String.Empty
            Dim name As String = String.Empty

            If (curveGroup IsNot Nothing) Then
                GetCoordinates(x, curveGroup, gainCoord, phaseCoord, freqCoord)
                name = curveGroup.GetGroupName()
            End If
            gainControl.Text = gainCoord
            phaseControl.Text = phaseCoord
            freqControl.Text = freqCoord

            Select Case cName
                Case C1NAME
                    lblC1GainVal.Text = gainCoord
                    lblC1PhaseVal.Text = phaseCoord
                    lblC1FreqVal.Text = freqCoord
                    lblC1Name.Text = name
                Case C2NAME
                    lblC2GainVal.Text = gainCoord
                    lblC2PhaseVal.Text = phaseCoord
                    lblC2FreqVal.Text = freqCoord
                    lblC2Name.Text = name
            End Select
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the pass and fail coordinates for the specified freq.
    ''' </summary>
    ''' <param name="x">Freq to calculate gain and phase for.</param>
    ''' <param name="curveGroup">Curve group to get X/Y values from.</param>
    ''' <param name="gain">Calculated gain coordinate.</param>
    ''' <param name="phase">Calculated phase coordinate.</param>
    ''' <param name="freq">Calculated freq coordinate.</param>
    Private Shared Sub GetCoordinates(ByVal x As Double, ByVal curveGroup As SSECurveGroup, ByRef gain As String, ByRef phase As String, ByRef freq As String)
        ' The frequency is shown with four decimals, so 60 Hz reads "60.0000". An empty gain or
        ' phase curve leaves that string as passed in, and the caller passes it empty.
        freq = String.Format(YCOORDFORMAT, x)

        If (curveGroup.GainCurve.Points.Count <> 0) Then
            GetLineCoordinates(curveGroup.GainCurve, x, gain)
        End If

        If (curveGroup.PhaseCurve.Points.Count <> 0) Then
            GetLineCoordinates(curveGroup.PhaseCurve, x, phase)
        End If
    End Sub

    ''' <summary>
    ''' Populates the arguments with the gain or phase coordinates.
    ''' </summary>
    ''' <param name="crv">Curve containing the X/Y values to search.</param>
    ''' <param name="x">X value to search for. The curve list is assumed to be sorted 
    ''' by X value.</param>
    ''' <param name="yOut">The Y value found for the curve.</param>
    Private Shared Sub GetLineCoordinates(ByVal crv As Curve, ByVal x As Double, ByRef yOut As String)
        Dim tmpX As Single, coordX As Single
        'passInfo
        Dim curveLowPointIndex As Integer
        Dim curveHighPointIndex As Integer
        Dim xCompareCode As Integer
        Dim coordIndex As Integer = -1
        Dim coordY As Single

        If (crv.Points.Count <> 0) Then
            ' The curve points must be sorted by X. The search and interpolation work in Single,
            ' with about 7 significant digits. The 1e-9 tolerance is far below the Single spacing
            ' near 1000 Hz, which is about 6e-5.
            FindXInfo(crv.Points, CSng(x), tmpX, coordX, _
                curveLowPointIndex, curveHighPointIndex, xCompareCode, CSng(1 / 1000000000.0))

            ' A compare code of 0 means x matched the point at the low index. Any other code
            ' interpolates between the low and high indices.
            If (xCompareCode = 0) Then
                coordIndex = curveLowPointIndex
                yOut = String.Format(YCOORDFORMAT, crv.Points(coordIndex).Y)
            Else
                'interpolate freq
                InterpolateY( _
                    crv.Points, _
                    CSng(x), _
                    curveLowPointIndex, _
                    curveHighPointIndex, _
                    coordY)

                yOut = String.Format(YCOORDFORMAT, coordY)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Updates the visibility, color and name of the graph lines from the curve info.
    ''' </summary>
    Private Sub SyncLinesWithLineInfo()
        ' Each curve from GetCurves must already be drawn with its Id as the tag, because the
        ' lookup result is used directly.
        For Each c As Curve In CurveList.GetCurves()
            Dim crv As CurveItem = FindCurve(uiGph, c.Id.ToString())
            crv.IsVisible = c.IsVisible
            crv.Color = c.LineColor
            crv.Label.Text = c.Name
        Next
    End Sub

    ''' <summary>
    ''' Align the cursor motion to curve data points.
    ''' </summary>
    Private Sub SnapToDataPoints()
        CursorTrackBarInit()
    End Sub

    ''' <summary>
    ''' Moves the cursor trackbar and updates the coordinates in the toolbar for the specified
    ''' cursor.
    ''' </summary>
    ''' <param name="cName">Cursor name.</param>
    ''' <param name="x">x value to update cursor trackbar and coordinates to.</param>
    Private Sub MoveCursorAndShowCoordinates(ByVal cName As String, ByVal x As Double)
        Using log.VerboseCall
            'Get line info
            Dim l1 As CurveItem = FindCurve(uiGph, cName & "_1")
            Dim l2 As CurveItem = FindCurve(uiGph, cName & "_2")
            If l1 Is Nothing Or l2 Is Nothing Then Return

            ' A cursor is a vertical line drawn in two pieces. Every point of each piece gets the
            ' same X so the line stays vertical.
            For i As Integer = 0 To l1.Points.Count - 1
                l1.Points(i).X = x
            Next
            For i As Integer = 0 To l2.Points.Count - 1
                l2.Points(i).X = x
            Next
            ZGphUtils.Refresh(uiGph)
            ShowCursorCoordinates(cName, x)
        End Using
    End Sub

    ''' <summary>
    ''' Resets the position of the cursor lines.
    ''' </summary>
    Private Sub SyncCursorsWithLineInfo()
        Dim curveGroup As SSECurveGroup = Nothing

        If CurveList.TryGetCursor1Group(curveGroup) Then
            SetCursor1(curveGroup)
        Else
            RemoveCursor1()
        End If

        If CurveList.TryGetCursor2Group(curveGroup) Then
            SetCursor2(curveGroup)
        Else
            RemoveCursor2()
        End If
    End Sub

    ''' <summary>
    ''' Resets the position of the cursor trackbar.
    ''' </summary>
    ''' <param name="cursorName">Cursor name.</param>
    Private Sub SyncCursorTrackBar(ByVal cursorName As String)
        Using log.VerboseCall
            ' The cursor position is read from the X of its _1 piece.
            Dim xPosition As Single = GetCurveXStart(uiGph, cursorName & "_1")
            If IsXValueInView(uiGph, xPosition) Then
                Dim c As LogScaleTrackBar = GetCursorTrackBar(cursorName)
                c.Value = xPosition
            Else
                Dim c As LogScaleTrackBar = GetCursorTrackBar(cursorName)
                ' When the cursor is out of view, the trackbar is clamped to the nearer end. An
                ' enabled cursor line is moved there first so the shown values match the clamped
                ' position.
                If xPosition > uiGph.GraphPane.XAxis.Scale.Max Then
                    'if cursor is enabled, then show coordinates for next point and for the specified point
                    If c.Enabled Then MoveCursorAndShowCoordinates(cursorName, c.Maximum)
                    c.Value = c.Maximum
                ElseIf xPosition < uiGph.GraphPane.XAxis.Scale.Min Then
                    If c.Enabled Then MoveCursorAndShowCoordinates(cursorName, c.Minimum)
                    c.Value = c.Minimum
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Moves the specified cursor to the specified position.
    ''' </summary>
    ''' <param name="cName">The name of the cursor to move.</param>
    ''' <param name="cursorDirection">Indicates the direction the cursor is moving.</param>
    Private Sub MoveCursor(ByVal cName As String, Optional ByVal cursorDirection As Direction = Direction.Forward)
        Using log.VerboseCall
            Try
                Dim tb As LogScaleTrackBar = GetCursorTrackBar(cName)
                Dim xPosition As Double = tb.Value
                Dim curveGroup As SSECurveGroup = Nothing
                Select Case cName
                    Case C1NAME
                        CurveList.TryGetCursor1Group(curveGroup)
                    Case C2NAME
                        CurveList.TryGetCursor2Group(curveGroup)
                End Select

                If curveGroup IsNot Nothing Then
                    'Cursor name changed
                    If _prevCursorName <> cName Then
                        Select Case cName
                            Case C1NAME
                                SetCursor1(curveGroup)
                            Case C2NAME
                                SetCursor2(curveGroup)
                        End Select
                    End If
                    _prevCursorName = cName

                    If Not Options.IsTrue(GraphOption.SnapCursor) Then
                        MoveCursorAndShowCoordinates(cName, xPosition)
                    Else
                        ' Snapping picks a gain data X using the scroll direction and writes it
                        ' back into the trackbar, so the thumb jumps to that data point.
                        Dim compareX As Single = GetXSnapPoint(curveGroup.GainCurve.Points, CSng(xPosition), cursorDirection)
                        tb.Value = compareX
                        MoveCursorAndShowCoordinates(cName, compareX)
                    End If
                End If
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Moves cursor one and shows its coordinates on the toolbar.
    ''' </summary>
    Private Sub uiTBCursor1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTBCursor1.Scroll
        ' The cursor lines are created first so MoveCursor finds them. An unchanged value counts
        ' as forward. The previous value is stored after MoveCursor, so with snapping it holds the
        ' snapped X, not the raw drag position.
        InitCursor1()
        If uiTBCursor1.Value >= _prevCursor1Value Then
            MoveCursor(C1NAME, Direction.Forward)
        Else
            MoveCursor(C1NAME, Direction.Reverse)
        End If
        _prevCursor1Value = uiTBCursor1.Value
    End Sub

    ''' <summary>
    ''' Moves cursor two and shows its coordinates on the toolbar.
    ''' </summary>
    Private Sub uiTBCursor2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTBCursor2.Scroll
        InitCursor2()
        If uiTBCursor2.Value >= _prevCursor2Value Then
            MoveCursor(C2NAME, Direction.Forward)
        Else
            MoveCursor(C2NAME, Direction.Reverse)
        End If
        _prevCursor2Value = uiTBCursor2.Value
    End Sub

    ''' <summary>
    ''' Resets the cursor trackbars min/max value and position.
    ''' </summary>
    Private Sub CursorTrackBarInit()
        For Each tb As LogScaleTrackBar In {uiTBCursor1, uiTBCursor2}
            With tb
                ' Rounding through Decimal keeps at most 15 significant digits of each scale
                ' bound. A NaN or infinite bound raises an OverflowException here.
                .Minimum = CDbl(CDec(uiGph.GraphPane.XAxis.Scale.Min))
                .Maximum = CDbl(CDec(uiGph.GraphPane.XAxis.Scale.Max))
                .SmallChange = 1
                .LargeChange = TBSTARTPAD
                ' Only the trackbars move to the minimum; the cursor lines keep their X until the
                ' next scroll or sync.
                .Value = .Minimum
            End With
        Next
    End Sub

    ''' <summary>
    ''' Removes cursor one and its coordinates.
    ''' </summary>
    Private Sub RemoveCursor1()
        ' Removal undoes what SetCursor1 set: the selection, trackbar, tooltip, tag, both line
        ' pieces and the header labels.
        CurveList.ClearCursor1()
        uiTBCursor1.Enabled = False
        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor1.Value = 0
        uiTBCursor1.Enabled = False
        uiToolTip.SetToolTip(uiC1Label, String.Empty)
        uiC1Label.Tag = String.Empty
        RemoveCurve(uiGph, "C1_1")
        RemoveCurve(uiGph, "C1_2")
        ClearCursorCoordinates(C1NAME)
    End Sub

    ''' <summary>
    ''' Removes cursor two and its coordinates
    ''' </summary>
    Private Sub RemoveCursor2()
        CurveList.ClearCursor2()
        uiTBCursor2.Enabled = False
        uiTBCursor2.BackColor = Color.DarkGray
        uiTBCursor2.Value = 0
        uiTBCursor2.Enabled = False
        uiToolTip.SetToolTip(uiC2Label, String.Empty)
        uiC2Label.Tag = String.Empty
        RemoveCurve(uiGph, "C2_1")
        RemoveCurve(uiGph, "C2_2")
        ClearCursorCoordinates(C2NAME)
    End Sub

    ''' <summary>
    ''' Display a dropbox populated with cursor names when user clicks the dropbox for cursor one.
    ''' </summary>
    Private Sub uiBtnC1Sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnC1Sel.Click
        Using selector As New SelectListItem()
            Dim list As New List(Of String)
            list.AddRange(CurveList.GetCursorNames())
            selector.SetList(list, CurveList.GetCursor1Name())
            ' The list opens just below the button, in screen coordinates.
            Dim panelLocation As Point = uiCursorPanel.PointToScreen(uibtnC1Sel.Location)
            selector.Left = panelLocation.X
            selector.Top = panelLocation.Y + uibtnC1Sel.Height
            If selector.ShowDialog(Me) = DialogResult.OK Then
                ' A blank entry removes the cursor. Any other entry applies the named group and
                ' moves the cursor to the current trackbar value. A name with no group does
                ' nothing.
                If selector.GetSelItem().Trim() = String.Empty Then
                    RemoveCursor1()
                Else
                    Dim curveGroup As SSECurveGroup = Nothing
                    If CurveList.TryGetGroupByName(selector.GetSelItem(), curveGroup) Then
                        SetCursor1(curveGroup)
                        MoveCursor(C1NAME)
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Display a dropbox populated with cursor names when user clicks the dropbox for cursor two.
    ''' </summary>
    Private Sub uiBtnC2Sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnC2Sel.Click
        Using selector As New SelectListItem()
            Dim list As New List(Of String)
            list.AddRange(CurveList.GetCursorNames())

            selector.SetList(list, CurveList.GetCursor2Name())
            Dim panelLocation As Point = uiCursorPanel.PointToScreen(uibtnC2Sel.Location)
            selector.Left = panelLocation.X
            selector.Top = panelLocation.Y + uibtnC1Sel.Height
            If selector.ShowDialog(Me) = DialogResult.OK Then
                If String.IsNullOrEmpty(selector.GetSelItem().Trim()) Then
                    RemoveCursor2()
                Else
                    Dim curveGroup As SSECurveGroup = Nothing
                    If CurveList.TryGetGroupByName(selector.GetSelItem(), curveGroup) Then
                        SetCursor2(curveGroup)
                        MoveCursor(C2NAME)
                    End If
                End If
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Adds a cursor on the Freq vs Gain and Freq vs Phase coordinate systems at the initial 
    ''' zoom/pan level.
    ''' </summary>
    ''' <param name="curveGroup">Curve group to use for the cursor.</param>
    ''' <param name="cursorName">Cursor name.</param>
    Private Sub InitCursor(ByVal curveGroup As SSECurveGroup, ByVal cursorName As String)
        Using log.VerboseCall
            Dim cName As String = cursorName
            Dim cursor1 As CurveItem = FindCurve(uiGph, cName & "_1")
            If cursor1 Is Nothing Then
                Dim xSPos As Single = CSng(uiGph.GraphPane.XAxis.Scale.Min)
                ' Only the _1 piece is checked above, so both pieces are removed before rebuilding
                ' and a leftover _2 piece cannot remain beside the new one.
                RemoveCurve(uiGph, cName & "_1")
                RemoveCurve(uiGph, cName & "_2")

                'Gain Axis
                Dim cursor1Coord As New List(Of ZGphPoint)
                ' Both pieces are plotted against the gain scale and together span it. With a
                ' scale of -40 to 20 the midpoint is -10, so _1 runs from -40 to -10 in the gain
                ' colour and _2 from -10 to 20 in the phase colour. The line starts at the X scale
                ' minimum.
                Dim ySmin As Double = uiGph.GraphPane.YAxis.Scale.Min
                Dim ySmax As Double = uiGph.GraphPane.YAxis.Scale.Max
                Dim ySmid As Double = (ySmin + ySmax) / 2
                cursor1Coord.Add(New ZGphPoint(xSPos, ySmin))
                cursor1Coord.Add(New ZGphPoint(xSPos, ySmid))
                ZGphUtils.Line.Show(uiGph, cursor1Coord, curveGroup.GainCurve.LineColor, cName & "_1", "")

                'Phase Axis
                cursor1Coord.Clear()
                cursor1Coord.Add(New ZGphPoint(xSPos, ySmid))
                cursor1Coord.Add(New ZGphPoint(xSPos, ySmax))
                ZGphUtils.Line.Show(uiGph, cursor1Coord, curveGroup.PhaseCurve.LineColor, cName & "_2", "")

                ZGphUtils.Line.Refresh(uiGph)
                ZGphUtils.Refresh(uiGph)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Adds cursor 1 to the graph.
    ''' </summary>
    Private Sub InitCursor1()
        Dim curveGroup As SSECurveGroup = Nothing
        If CurveList.TryGetCursor1Group(curveGroup) Then
            InitCursor(curveGroup, C1NAME)
        End If
    End Sub

    ''' <summary>
    ''' Adds cursor 2 to the graph.
    ''' </summary>
    Private Sub InitCursor2()
        Dim curveGroup As SSECurveGroup = Nothing
        If CurveList.TryGetCursor2Group(curveGroup) Then
            InitCursor(curveGroup, C2NAME)
        End If
    End Sub

    ''' <summary>
    ''' Sets the curve group to be used by the cursor one on the gain/phase lines.
    ''' </summary>
    ''' <param name="curveGroup">Curve group for whose lines to activate cursors on.</param>
    Private Sub SetCursor1(ByVal curveGroup As SSECurveGroup)
        ReferenceExtensions.ThrowIfNull(curveGroup, "curveGroup")

        ' The selection is stored before the lines are looked up, because InitCursor1 finds the
        ' group through TryGetCursor1Group and would draw nothing otherwise.
        CurveList.SetCursor1(curveGroup)

        uiToolTip.SetToolTip(uiC1Label, curveGroup.GetGroupName())

        Dim c1_1 As CurveItem = FindCurve(uiGph, "C1_1")
        Dim c1_2 As CurveItem = FindCurve(uiGph, "C1_2")

        ' The _1 and _2 pieces are added and removed together, so c1_2 is taken to exist whenever
        ' c1_1 does.
        If c1_1 Is Nothing Then
            InitCursor1()
        Else
            c1_1.Color = curveGroup.GainCurve.LineColor
            c1_2.Color = curveGroup.PhaseCurve.LineColor
        End If

        ZGphUtils.Line.Bold(uiGph, curveGroup.GainCurve.Id.ToString())
        ZGphUtils.Line.Bold(uiGph, curveGroup.PhaseCurve.Id.ToString())

        ZGphUtils.Line.Refresh(uiGph)

        uiTBCursor1.Enabled = True
        lblC1Name.Text = curveGroup.GetGroupName()
        ' The tag holds the gain and phase curve ids joined by a comma, for example "3,4".
        uiC1Label.Tag = String.Format("{0},{1}", curveGroup.GainCurve.Id, curveGroup.PhaseCurve.Id)
    End Sub

    ''' <summary>
    ''' Sets the curve group to be used by the cursor two.
    ''' </summary>
    ''' <param name="curveGroup">Curve group for whose lines to activate cursors on.</param>
    Private Sub SetCursor2(ByVal curveGroup As SSECurveGroup)
        ReferenceExtensions.ThrowIfNull(curveGroup, "curveGroup")

        ' As for cursor one, the selection must be stored before InitCursor2 can find the group.
        CurveList.SetCursor2(curveGroup)

        uiToolTip.SetToolTip(uiC2Label, curveGroup.GetGroupName())

        Dim c2_1 As CurveItem = FindCurve(uiGph, "C2_1")
        Dim c2_2 As CurveItem = FindCurve(uiGph, "C2_2")

        If c2_1 Is Nothing Then
            InitCursor2()
        Else
            c2_1.Color = curveGroup.GainCurve.LineColor
            c2_2.Color = curveGroup.PhaseCurve.LineColor
        End If

        ZGphUtils.Line.Bold(uiGph, curveGroup.GainCurve.Id.ToString())
        ZGphUtils.Line.Bold(uiGph, curveGroup.PhaseCurve.Id.ToString())

        ZGphUtils.Line.Refresh(uiGph)

        uiTBCursor2.Enabled = True
        lblC2Name.Text = curveGroup.GetGroupName()
        uiC2Label.Tag = String.Format("{0},{1}", curveGroup.GainCurve.Id, curveGroup.PhaseCurve.Id)
    End Sub
    ''' <summary>
    ''' Gets a reference to the trackbar associated with the specified cursor name.
    ''' </summary>
    ''' <param name="sName">Name of the cursor trackbar to retrieve. Should be C1 or C2.</param>
    ''' <returns>The trackbar control if 'sName' is valid, otherwise Nothing.</returns>
    Private Function GetCursorTrackBar(ByVal sName As String) As LogScaleTrackBar
        Select Case sName
            Case C1NAME
                Return uiTBCursor1
            Case C2NAME
                Return uiTBCursor2
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Gets the position of the control relative to the parent form.
    ''' </summary>
    ''' <param name="ctrl">Control whose position to calculate.</param>
    ''' <returns>The position of the control in the parent form.</returns>
    ''' <remarks>
    ''' We put context menus on the parent form using screen coordinates because then they
    ''' will be "on top" no matter where they are (i.e. if out of bounds for parent form.)
    ''' </remarks>
    Private Shared Function GetPositionInForm(ByVal ctrl As Control) As Point
        Dim p As Point = ctrl.Location
        Dim pCtrl As Control = ctrl.Parent

        ' The control must be hosted on a Form, because the walk follows Parent until it meets
        ' one. For example, a control at (5,5) in a panel at (10,20) on the form yields (15,25).
        While Not TypeOf pCtrl Is Form
            p.Offset(pCtrl.Location.X, pCtrl.Location.Y)
            pCtrl = pCtrl.Parent
        End While

        Return p
    End Function

    ''' <summary>
    ''' Disposes of the graph context menu.
    ''' </summary>
    Private Sub SSEControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If _gphContextMenu IsNot Nothing Then
            _gphContextMenu.Dispose()
            _gphContextMenu = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enables the timer when the size of the graph changes.
    ''' </summary>
    Private Sub uiGph_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiGph.Resize
        ' Alignment runs on the timer tick, at the 500 ms interval set in the designer, instead of
        ' inside each resize event.
        uiGphTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Disables the timer and aligns the trackbars when the user stops resizing the form.
    ''' </summary>
    Private Sub uiGphTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiGphTimer.Tick
        ' The timer turns itself off, so each enable leads to one alignment.
        uiGphTimer.Enabled = False
        AlignTBWithGraph()
    End Sub

    ''' <summary>
    ''' Shows the line options dialog box when a user clicks on the line options picture box.
    ''' </summary>
    Private Sub uiLineOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiLineOptions.Click
        Dim p As Point = GetPositionInForm(uiLineOptions)
        Dim formPos As Point = uiTopPanel.PointToScreen(p)

        Dim dt As New DataTable()
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Visible", GetType(Boolean))
        ' Colours pass through the table as ARGB integers and come back through Color.FromArgb;
        ' opaque red is -65536.
        dt.Columns.Add("Color", GetType(Integer))
        dt.Columns.Add("ID", GetType(String))

        For Each curve As Curve In CurveList.GetCurves()
            Dim r As DataRow = dt.NewRow()
            r("ID") = curve.Id
            r("Name") = curve.Name
            r("Visible") = curve.IsVisible
            r("Color") = curve.LineColor.ToArgb()
            dt.Rows.Add(r)
        Next

        Using selEditUI As New SelEdit()
            selEditUI.Left = formPos.X
            selEditUI.Top = formPos.Y + uiLineOptions.Height

            Dim controller As SelEditSSEController = New SelEditSSEController(dt)
            selEditUI.Initialize(controller)

            selEditUI.ShowDialog(Me)

            If selEditUI.DialogResult = DialogResult.OK Then
                For Each row As DataRow In controller.GetDataTable().Rows
                    For Each pass As Curve In CurveList.GetCurves()
                        ' The ID column holds text and is parsed back with CInt for matching, so
                        ' it must stay numeric. Rows whose ID matches no curve are ignored.
                        If pass.Id = CInt(row("ID")) Then
                            pass.Name = CStr(row("Name"))
                            pass.IsVisible = CBool(row("Visible"))
                            pass.LineColor = Color.FromArgb(CInt(row("Color")))
                        End If
                    Next
                Next

                SyncLinesWithLineInfo()
                'When a line is unselected, then the cursor should disappear from not only
                'the graph, but also the toolbar
                SyncCursorsWithLineInfo()
                ZGphUtils.Refresh(uiGph)
            End If
        End Using
    End Sub

    Private Sub _options_OptionChanged(ByVal sender As Object, ByVal optionType As GraphOption) Handles _options.OptionChanged
        log.VerboseFormat("OptionsChanged: {0}", optionType)
        Select Case optionType
            Case GraphOption.BackgroundColor
                Dim bkgClr As Color = Color.Black
                ' A value that is not a Color throws and leaves the colour black. Nothing converts
                ' to an empty Color instead, because unboxing Nothing to a structure gives its
                ' default value.
                Dim clrValue As Object = _options.GetItemValue(optionType)
                Try
                    bkgClr = CType(clrValue, Color)
                Catch ex As Exception
                    log.Error(ex)
                End Try
                SetGridColor(bkgClr)

            Case GraphOption.SnapCursor
                ' SnapToDataPoints only resets the trackbars to the X scale minimum.
                SnapToDataPoints()
            Case GraphOption.NormalizePhaseAngle
                ' Phase normalization is applied only while curves are added, so changing the
                ' option redraws every curve.
                If CurveList IsNot Nothing Then
                    AddCurves(CurveList)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rounds up to the nearest power of 10
    ''' </summary>
    ''' <param name="max">value to round up</param>
    ''' <returns>nearest power of 10</returns>
    Private Shared Function CalculateXAxisScaleMaxBounds(ByVal max As Double) As Double
        ' A log X axis cannot show zero or negative values, so a non-positive maximum falls back
        ' to a fixed positive bound of 100.
        If max <= 0 Then
            Return 100 'minimal visible bounds
        End If
        Dim absMax As Double = max
        Dim logMax As Double = Math.Log10(max)
        Dim maxExp As Integer = CInt(Math.Floor(logMax))

        ' An exact power of ten grows by one step of its own size, so 100 gives 200. Any other
        ' value goes up to the next multiple of its leading decade: 350 has exponent 2, so the
        ' loop stops at 4 and returns 400, and 950 returns 1000. The loop always assigns, because
        ' 10 times 10^exponent is above any value in that decade.
        If logMax Mod 1 = 0 Then
            absMax = max + (10.0 ^ logMax)
        Else
            For x As Integer = 2 To 10
                If x * (10.0 ^ maxExp) > max Then
                    absMax = x * (10.0 ^ maxExp)
                    Exit For
                End If
            Next
        End If

        Return absMax
    End Function

    ''' <summary>
    ''' Rounds down to the nearest power of 10
    ''' </summary>
    ''' <param name="min">value to round down</param>
    ''' <returns>nearest power of 10</returns>
    Private Shared Function CalculateXAxisScaleMinBounds(ByVal min As Double) As Double
        ' As for the maximum, a non-positive minimum falls back to 0.01 so the log X axis keeps a
        ' positive lower bound.
        If min <= 0 Then
            Return 0.01 'minimal visible bounds
        End If
        Dim absMin As Double = min
        Dim logMin As Double = Math.Log10(min)
        Dim minExp As Integer = CInt(Math.Floor(logMin))

        ' An exact power of ten drops by a tenth of itself, so 100 gives 90 and 1 gives 0.9. Any
        ' other value goes down to the previous multiple of its leading decade: 350 returns 300
        ' and 105 returns 100. The loop always assigns, because 1 times 10^exponent is below any
        ' value that is not an exact power.
        If logMin Mod 1 = 0 Then
            absMin = min - 10.0 ^ (minExp - 1)
        Else
            For x As Integer = 9 To 1 Step -1
                If x * (10.0 ^ minExp) < min Then
                    absMin = x * (10.0 ^ minExp)
                    Exit For
                End If
            Next
        End If

        Return absMin
    End Function

#End Region 'Methods 

End Class
