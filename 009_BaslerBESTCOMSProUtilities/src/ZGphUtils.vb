Imports System.Globalization
Imports System.IO
Imports ZedGraph

''' <summary>
''' BESTCOMS helpers for ZedGraphControl. A curve is known by its name, kept in its Tag; its
''' legend text is the label it was shown with. Axis numbers are 0 = X, 1 = Y, 2 = Y2.
''' </summary>
Public NotInheritable Class ZGphUtils

    Private Const DEFAULT_CURVE_NAME As String = "curve"

    Private Sub New()
    End Sub

#Region "Curves"

    Public Shared Function FindCurve(ByVal gph As ZedGraphControl, ByVal name As String) As CurveItem
        For Each c As CurveItem In gph.GraphPane.CurveList
            If String.Equals(CStr(c.Tag), name) Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>The graph's curves; hidden ones only when includeHidden is set.</summary>
    Public Shared Function GetCurveList(ByVal gph As ZedGraphControl, ByVal includeHidden As Boolean) As List(Of CurveItem)
        Return gph.GraphPane.CurveList.Where(Function(c) includeHidden OrElse c.IsVisible).ToList()
    End Function

    Public Shared Function GetCurveNames(ByVal gph As ZedGraphControl, ByVal includeHidden As Boolean) As List(Of String)
        Return GetCurveList(gph, includeHidden).Select(Function(c) CStr(c.Tag)).ToList()
    End Function

    Public Shared Sub RemoveCurve(ByVal gph As ZedGraphControl, ByVal name As String)
        Dim c As CurveItem = FindCurve(gph, name)
        If c IsNot Nothing Then gph.GraphPane.CurveList.Remove(c)
    End Sub

    Public Shared Sub ClearAll(ByVal gph As ZedGraphControl)
        gph.GraphPane.CurveList.Clear()
        gph.GraphPane.GraphObjList.Clear()
        Refresh(gph)
    End Sub

    ''' <summary>Empties every curve (pointsOnly) or removes them all; redraws if asked.</summary>
    Public Shared Sub Clear(ByVal gph As ZedGraphControl, ByVal pointsOnly As Boolean, ByVal refreshGraph As Boolean)
        If pointsOnly Then
            For Each c As CurveItem In gph.GraphPane.CurveList
                c.Clear()
            Next
        Else
            gph.GraphPane.CurveList.Clear()
        End If
        If refreshGraph Then Refresh(gph)
    End Sub

    Public Shared Function GetPointCount(ByVal gph As ZedGraphControl, ByVal name As String) As Integer
        Dim c As CurveItem = FindCurve(gph, name)
        Return If(c Is Nothing, 0, c.Points.Count)
    End Function

    ''' <summary>Copies of a curve's points from startIndex on (none if there is no such curve).</summary>
    Public Shared Function GetPoints(ByVal gph As ZedGraphControl, ByVal name As String, ByVal startIndex As Integer) As List(Of ZGphPoint)
        Dim c As CurveItem = FindCurve(gph, name)
        If c Is Nothing Then Return New List(Of ZGphPoint)
        Return ConvertPoints(c.Points).Skip(startIndex).ToList()
    End Function

    Public Shared Function ConvertPoints(ByVal points As IPointList) As List(Of ZGphPoint)
        Dim lst As New List(Of ZGphPoint)(points.Count)
        For i As Integer = 0 To points.Count - 1
            lst.Add(New ZGphPoint(points(i).X, points(i).Y))
        Next
        Return lst
    End Function

    Public Shared Function GetCurveXStart(ByVal gph As ZedGraphControl, ByVal name As String) As Single
        Dim c As CurveItem = FindCurve(gph, name)
        If c Is Nothing OrElse c.Points.Count = 0 Then Return 0
        Return CSng(c.Points(0).X)
    End Function

    Public Shared Function GetCurveYStart(ByVal gph As ZedGraphControl, ByVal name As String) As Single
        Dim c As CurveItem = FindCurve(gph, name)
        If c Is Nothing OrElse c.Points.Count = 0 Then Return 0
        Return CSng(c.Points(0).Y)
    End Function

    ''' <summary>A point at X = xIndex * sampleRate with the value as Y.</summary>
    Public Shared Function Parse(ByVal value As Single, ByVal xIndex As Integer, ByVal sampleRate As Single) As ZGphPoint
        Return New ZGphPoint(xIndex * sampleRate, value)
    End Function

    Public Shared Sub Sort(ByVal pts As List(Of ZGphPoint))
        pts.Sort(Function(a, b) a.X.CompareTo(b.X))
    End Sub

#End Region

#Region "Point search"

    ''' <summary>
    ''' Finds where x falls among points sorted by X. status 0: the point p1 is at x (within
    ''' tolerance); 1: x lies between p1 and p2; 2: x is outside the points and p1 = p2 is the
    ''' nearest end; -1: there are no points. x1 and x2 are the X values at p1 and p2.
    ''' </summary>
    Public Shared Sub FindXInfo(ByVal pts As List(Of ZGphPoint), ByVal x As Single, ByRef x1 As Single, ByRef x2 As Single,
                                ByRef p1 As Integer, ByRef p2 As Integer, ByRef status As Integer, ByVal tolerance As Single)
        p1 = -1 : p2 = -1 : x1 = 0 : x2 = 0 : status = -1
        If pts Is Nothing OrElse pts.Count = 0 Then Return
        For i As Integer = 0 To pts.Count - 1
            If Math.Abs(pts(i).X - x) <= tolerance Then
                p1 = i : p2 = i : status = 0
                Exit For
            ElseIf pts(i).X > x Then
                If i = 0 Then
                    p1 = 0 : p2 = 0 : status = 2
                Else
                    p1 = i - 1 : p2 = i : status = 1
                End If
                Exit For
            End If
        Next
        If status = -1 Then
            p1 = pts.Count - 1 : p2 = p1 : status = 2
        End If
        x1 = pts(p1).X
        x2 = pts(p2).X
    End Sub

    ''' <summary>Y at x on the straight line through the points p1 and p2.</summary>
    Public Shared Sub InterpolateY(ByVal pts As List(Of ZGphPoint), ByVal x As Single, ByVal p1 As Integer, ByVal p2 As Integer, ByRef y As Single)
        y = 0
        If p1 < 0 OrElse p2 < 0 OrElse p1 >= pts.Count OrElse p2 >= pts.Count Then Return
        Dim a As ZGphPoint = pts(p1), b As ZGphPoint = pts(p2)
        If b.X = a.X Then
            y = a.Y
        Else
            y = a.Y + (b.Y - a.Y) * (x - a.X) / (b.X - a.X)
        End If
    End Sub

    ''' <summary>The X of the point nearest to x, searching from startIndex; x itself if there is none.</summary>
    Public Shared Function GetXSnapPoint(ByVal pts As List(Of ZGphPoint), ByVal x As Single, ByVal startIndex As Integer) As Single
        Dim best As Single = x
        Dim bestDist As Single = Single.MaxValue
        For i As Integer = Math.Max(0, startIndex) To pts.Count - 1
            Dim d As Single = Math.Abs(pts(i).X - x)
            If d < bestDist Then
                bestDist = d
                best = pts(i).X
            End If
        Next
        Return best
    End Function

#End Region

#Region "Scales and scrolling"

    Private Shared Function GetAxis(ByVal gph As ZedGraphControl, ByVal axis As Integer) As Axis
        Select Case axis
            Case 0 : Return gph.GraphPane.XAxis
            Case 2 : Return gph.GraphPane.Y2Axis
            Case Else : Return gph.GraphPane.YAxis
        End Select
    End Function

    Public Shared Sub SetXMinMax(ByVal gph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        SetMinMax(gph.GraphPane.XAxis, min, max)
    End Sub

    Public Shared Sub SetYMinMax(ByVal gph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        SetMinMax(gph.GraphPane.YAxis, min, max)
    End Sub

    Public Shared Sub SetY2MinMax(ByVal gph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        SetMinMax(gph.GraphPane.Y2Axis, min, max)
    End Sub

    Private Shared Sub SetMinMax(ByVal ax As Axis, ByVal min As Double, ByVal max As Double)
        ax.Scale.MinAuto = False
        ax.Scale.MaxAuto = False
        ax.Scale.Min = min
        ax.Scale.Max = max
    End Sub

    Public Shared Sub SetAutoXMinMax(ByVal gph As ZedGraphControl, ByVal auto As Boolean)
        gph.GraphPane.XAxis.Scale.MinAuto = auto
        gph.GraphPane.XAxis.Scale.MaxAuto = auto
    End Sub

    Public Shared Sub SetAutoYMinMax(ByVal gph As ZedGraphControl, ByVal auto As Boolean)
        gph.GraphPane.YAxis.Scale.MinAuto = auto
        gph.GraphPane.YAxis.Scale.MaxAuto = auto
    End Sub

    Public Shared Sub SetAutoY2MinMax(ByVal gph As ZedGraphControl, ByVal auto As Boolean)
        gph.GraphPane.Y2Axis.Scale.MinAuto = auto
        gph.GraphPane.Y2Axis.Scale.MaxAuto = auto
    End Sub

    ''' <summary>Every axis back to automatic scaling.</summary>
    Public Shared Sub SetScaleToDefault(ByVal gph As ZedGraphControl)
        For Each ax As Axis In {gph.GraphPane.XAxis, gph.GraphPane.YAxis, gph.GraphPane.Y2Axis}
            ax.Scale.MinAuto = True
            ax.Scale.MaxAuto = True
        Next
        Refresh(gph)
    End Sub

    ''' <summary>
    ''' Fits the Y axis to the curves' values. scaleType 0 fits to the values with a margin of a
    ''' tenth of their span; any other type fits exactly.
    ''' </summary>
    Public Shared Sub AutoSizeYAxis(ByVal gph As ZedGraphControl, ByVal scaleType As Integer, Optional ByVal refreshGraph As Boolean = True)
        Dim ys = gph.GraphPane.CurveList.Where(Function(c) c.IsVisible).SelectMany(Function(c) ConvertPoints(c.Points)).Select(Function(p) CDbl(p.Y)).ToList()
        If ys.Count = 0 Then Return
        Dim min As Double = ys.Min(), max As Double = ys.Max()
        If max = min Then
            min -= 1
            max += 1
        ElseIf scaleType = 0 Then
            Dim margin As Double = (max - min) / 10
            min -= margin
            max += margin
        End If
        SetYMinMax(gph, min, max)
        If refreshGraph Then Refresh(gph)
    End Sub

    ''' <summary>Whether an axis scales itself, and its current range.</summary>
    Public Shared Function GetGraphScaleSettings(ByVal gph As ZedGraphControl, ByVal axis As Integer) As Tuple(Of Boolean, Single, Single)
        Dim ax As Axis = GetAxis(gph, axis)
        Return Tuple.Create(ax.Scale.MinAuto AndAlso ax.Scale.MaxAuto, CSng(ax.Scale.Min), CSng(ax.Scale.Max))
    End Function

    Public Shared Sub SetGraphScaleSettings(ByVal gph As ZedGraphControl, ByVal axis As Integer, ByVal settings As Tuple(Of Boolean, Single, Single))
        Dim ax As Axis = GetAxis(gph, axis)
        If settings.Item1 Then
            ax.Scale.MinAuto = True
            ax.Scale.MaxAuto = True
        Else
            SetMinMax(ax, settings.Item2, settings.Item3)
        End If
        Refresh(gph)
    End Sub

    ''' <summary>
    ''' Asks the user for an axis's scaling, automatic or a manual range, and applies it. A range
    ''' is checked against validMin..validMax unless the two are equal.
    ''' </summary>
    Public Shared Sub SetGraphScale(ByVal gph As ZedGraphControl, ByVal axis As Integer, ByVal initialOption As Integer, ByVal validMin As Double, ByVal validMax As Double)
        Dim ax As Axis = GetAxis(gph, axis)
        Using dlg As New ZGphAxisScale()
            If dlg.ShowDialog(CType(initialOption, ScalingOption), ax.Scale.Min.ToString("g"), ax.Scale.Max.ToString("g"), validMin, validMax) <> DialogResult.OK Then Return
            If dlg.ScalingOptionResult = ScalingOption.Automatic Then
                ax.Scale.MinAuto = True
                ax.Scale.MaxAuto = True
            Else
                SetMinMax(ax, CDbl(dlg.MinResult), CDbl(dlg.MaxResult))
            End If
        End Using
        Refresh(gph)
    End Sub

    Public Shared Function IsXValueInView(ByVal gph As ZedGraphControl, ByVal x As Double) As Boolean
        With gph.GraphPane.XAxis.Scale
            Return x >= .Min AndAlso x <= .Max
        End With
    End Function

    Public Shared Function IsYValueInView(ByVal gph As ZedGraphControl, ByVal y As Double) As Boolean
        With gph.GraphPane.YAxis.Scale
            Return y >= .Min AndAlso y <= .Max
        End With
    End Function

    ''' <summary>Where x lies across the visible X range, 0 at the left edge and 1 at the right.</summary>
    Public Shared Function GetXRectRatio(ByVal gph As ZedGraphControl, ByVal x As Double) As Single
        With gph.GraphPane.XAxis.Scale
            If .Max = .Min Then Return 0
            Return CSng((x - .Min) / (.Max - .Min))
        End With
    End Function

    ''' <summary>The X at a fraction of the visible X range; False if the range is empty.</summary>
    Public Shared Function GetXBasedOnRectRatio(ByVal gph As ZedGraphControl, ByVal ratio As Single, ByRef x As Single) As Boolean
        With gph.GraphPane.XAxis.Scale
            If .Max <= .Min Then Return False
            x = CSng(.Min + ratio * (.Max - .Min))
        End With
        Return True
    End Function

    ''' <summary>Sets the range the horizontal scroll bar covers and shows it.</summary>
    Public Shared Sub InitHScroll(ByVal gph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        gph.IsAutoScrollRange = False
        gph.ScrollMinX = min
        gph.ScrollMaxX = max
        gph.IsShowHScrollBar = True
        gph.AxisChange()
    End Sub

    Public Shared Sub InitVScroll(ByVal gph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        gph.IsAutoScrollRange = False
        gph.ScrollMinY = min
        gph.ScrollMaxY = max
        gph.IsShowVScrollBar = True
        gph.AxisChange()
    End Sub

    ''' <summary>Moves the X window, keeping its width, so that x shows at percent of it from the left.</summary>
    Public Shared Sub ScrollXIntoView(ByVal gph As ZedGraphControl, ByVal x As Double, ByVal percent As Integer)
        With gph.GraphPane.XAxis.Scale
            Dim width As Double = .Max - .Min
            SetXMinMax(gph, x - width * percent / 100, x + width * (100 - percent) / 100)
        End With
        Refresh(gph)
    End Sub

    ''' <summary>Shows a Y window of windowSize around y, not below minimum.</summary>
    Public Shared Sub ScrollYIntoView(ByVal gph As ZedGraphControl, ByVal y As Double, ByVal minimum As Double, ByVal windowSize As Double)
        Dim low As Double = Math.Max(minimum, y - windowSize / 2)
        SetYMinMax(gph, low, low + windowSize)
        Refresh(gph)
    End Sub

    ''' <summary>Moves the X window right, keeping its width, when x has passed its end.</summary>
    Public Shared Sub AutoScrollX(ByVal gph As ZedGraphControl, ByVal x As Double)
        With gph.GraphPane.XAxis.Scale
            If x > .Max Then SetXMinMax(gph, x - (.Max - .Min), x)
        End With
        If Not gph.IsAutoScrollRange AndAlso x > gph.ScrollMaxX Then gph.ScrollMaxX = x
        Refresh(gph)
    End Sub

    ''' <summary>
    ''' Gives the other graphs the X window of source (or one of windowSize from its start, if that
    ''' is not negative). syncFlag keeps the graphs' own scroll events from echoing back.
    ''' </summary>
    Public Shared Sub SyncHScrollBars(ByRef syncFlag As Boolean, ByVal source As ZedGraphControl, ByVal windowSize As Double, ByVal ParamArray others() As ZedGraphControl)
        If syncFlag Then Return
        syncFlag = True
        Try
            Dim min As Double = source.GraphPane.XAxis.Scale.Min
            Dim max As Double = If(windowSize >= 0, min + windowSize, source.GraphPane.XAxis.Scale.Max)
            For Each g As ZedGraphControl In others
                SetXMinMax(g, min, max)
                Refresh(g)
            Next
        Finally
            syncFlag = False
        End Try
    End Sub

    Public Shared Sub EnableHVZoomAndPan(ByVal gph As ZedGraphControl, ByVal enable As Boolean)
        gph.IsEnableHZoom = enable
        gph.IsEnableVZoom = enable
        gph.IsEnableHPan = enable
        gph.IsEnableVPan = enable
    End Sub

#End Region

#Region "Look"

    Public Shared Sub Refresh(ByVal gph As ZedGraphControl)
        gph.AxisChange()
        gph.Invalidate()
    End Sub

    Public Shared Sub SetTitle(ByVal gph As ZedGraphControl, ByVal title As String)
        gph.GraphPane.Title.Text = title
        gph.GraphPane.Title.IsVisible = True
    End Sub

    Public Shared Sub SetGraphFontSize(ByVal gph As ZedGraphControl, ByVal size As Single)
        With gph.GraphPane
            For Each f As FontSpec In {.Title.FontSpec, .Legend.FontSpec, .XAxis.Title.FontSpec, .XAxis.Scale.FontSpec,
                                       .YAxis.Title.FontSpec, .YAxis.Scale.FontSpec, .Y2Axis.Title.FontSpec, .Y2Axis.Scale.FontSpec}
                f.Size = size
            Next
        End With
    End Sub

    Public Shared Function InvertColor(ByVal clr As Color) As Color
        Return Color.FromArgb(clr.A, 255 - clr.R, 255 - clr.G, 255 - clr.B)
    End Function

    ''' <summary>
    ''' Fills the pane and chart with the background color, draws axes, grid and text in its
    ''' inverse so they stay readable, then lets style adjust the pane.
    ''' </summary>
    Public Shared Sub FormatGraph(ByVal gph As ZedGraphControl, ByVal background As Color, Optional ByVal style As Func(Of GraphPane, GraphPane) = Nothing)
        Dim fore As Color = InvertColor(background)
        With gph.GraphPane
            .Fill = New Fill(background)
            .Chart.Fill = New Fill(background)
            .Title.FontSpec.FontColor = fore
            .Legend.Fill = New Fill(background)
            .Legend.FontSpec.FontColor = fore
            For Each ax As Axis In {.XAxis, .YAxis, .Y2Axis}
                ax.Color = fore
                ax.Title.FontSpec.FontColor = fore
                ax.Scale.FontSpec.FontColor = fore
                ax.MajorGrid.Color = fore
            Next
        End With
        If style IsNot Nothing Then gph.GraphPane = style(gph.GraphPane)
        Refresh(gph)
    End Sub

    ''' <summary>Fills the pane (and the chart too if fillChart) and lets style adjust the pane.</summary>
    Public Shared Sub FormatGraph(ByVal gph As ZedGraphControl, ByVal background As Fill, ByVal style As Func(Of GraphPane, GraphPane), ByVal fillChart As Boolean)
        gph.GraphPane.Fill = background
        If fillChart Then gph.GraphPane.Chart.Fill = background
        If style IsNot Nothing Then gph.GraphPane = style(gph.GraphPane)
        Refresh(gph)
    End Sub

#End Region

#Region "Files"

    ''' <summary>
    ''' Writes a curve's points as "x&lt;tab&gt;y" lines, each number in its .NET format (plain when
    ''' the format is empty).
    ''' </summary>
    Public Shared Sub ExportPoints(ByVal gph As ZedGraphControl, ByVal fileName As String, ByVal xFormat As String, ByVal yFormat As String, ByVal curveName As String)
        Dim c As CurveItem = FindCurve(gph, curveName)
        Using w As New StreamWriter(fileName, False)
            If c Is Nothing Then Return
            For i As Integer = 0 To c.Points.Count - 1
                w.WriteLine(c.Points(i).X.ToString(xFormat, CultureInfo.InvariantCulture) & vbTab & c.Points(i).Y.ToString(yFormat, CultureInfo.InvariantCulture))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Reads "x y" lines (tab, comma, semicolon or space between) into the default curve,
    ''' replacing its points; lines that are not two numbers are skipped. The formats are those
    ''' the file was written with and need not be known to read it.
    ''' </summary>
    Public Shared Sub ImportPoints(ByVal gph As ZedGraphControl, ByVal fileName As String, ByVal xFormat As String, ByVal yFormat As String)
        Dim pts As New List(Of ZGphPoint)
        For Each text As String In File.ReadAllLines(fileName)
            Dim parts() As String = text.Split({ControlChars.Tab, ","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim x, y As Double
            If parts.Length >= 2 AndAlso Double.TryParse(parts(0), NumberStyles.Float, CultureInfo.InvariantCulture, x) AndAlso
               Double.TryParse(parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, y) Then
                pts.Add(New ZGphPoint(x, y))
            End If
        Next
        Dim c As CurveItem = FindCurve(gph, DEFAULT_CURVE_NAME)
        Line.Show(gph, pts, If(c Is Nothing, Color.Black, c.Color), DEFAULT_CURVE_NAME, If(c Is Nothing, String.Empty, c.Label.Text))
        Refresh(gph)
    End Sub

#End Region

    ''' <summary>
    ''' Curves drawn as lines through points.
    ''' </summary>
    Public NotInheritable Class Line

        ''' <summary>How points are joined.</summary>
        Public Enum LineType
            None = 0
            [Step] = 1
            Interpolated = 2
            Smooth = 3
            Interpolate = Interpolated
            Normal = Interpolated
            Linear = Interpolated
            simplist = Interpolated
        End Enum

        Private Sub New()
        End Sub

        Public Shared Function GetDefaultCurveName() As String
            Return DEFAULT_CURVE_NAME
        End Function

        Private Shared Function Edit(ByVal gph As ZedGraphControl, ByVal name As String) As IPointListEdit
            Dim c As CurveItem = FindCurve(gph, name)
            Return If(c Is Nothing, Nothing, TryCast(c.Points, IPointListEdit))
        End Function

        Private Shared Function NewCurve(ByVal gph As ZedGraphControl, ByVal name As String, ByVal label As String, ByVal clr As Color, ByVal symbol As SymbolType) As LineItem
            Dim li As LineItem = gph.GraphPane.AddCurve(label, New PointPairList(), clr, symbol)
            ' The default symbol is the plain line: points show only when a symbol is asked for.
            li.Symbol.IsVisible = symbol <> SymbolType.Default
            li.Tag = name
            Return li
        End Function

        ''' <summary>Shows the points as the curve name (replacing it if it exists), with a legend label.</summary>
        Public Shared Function Show(ByVal gph As ZedGraphControl, ByVal pts As List(Of ZGphPoint), ByVal clr As Color, ByVal name As String, ByVal label As String) As LineItem
            RemoveCurve(gph, name)
            Dim li As LineItem = NewCurve(gph, name, label, clr, SymbolType.None)
            UpdatePointValues(gph, name, pts)
            Return li
        End Function

        ''' <summary>
        ''' Appends points to the curve name, making it first if needed. With maxPoints above 0 the
        ''' curve keeps its newest maxPoints points only (the real-time monitor's capture buffer).
        ''' </summary>
        Public Shared Sub AddPoints(ByVal gph As ZedGraphControl, ByVal pts As List(Of ZGphPoint), ByVal name As String, ByVal clr As Color, ByVal symbol As SymbolType, ByVal maxPoints As Integer)
            If FindCurve(gph, name) Is Nothing Then NewCurve(gph, name, String.Empty, clr, symbol)
            Dim c As LineItem = CType(FindCurve(gph, name), LineItem)
            Dim e As IPointListEdit = CType(c.Points, IPointListEdit)
            For Each p As ZGphPoint In pts
                e.Add(New PointPair(p.X, p.Y, PointPair.Missing, p.Label))
            Next
            Dim list As PointPairList = TryCast(c.Points, PointPairList)
            If maxPoints > 0 AndAlso list IsNot Nothing AndAlso list.Count > maxPoints Then list.RemoveRange(0, list.Count - maxPoints)
        End Sub

        Public Shared Sub AddPoints(ByVal gph As ZedGraphControl, ByVal pts As List(Of ZGphPoint), ByVal name As String, ByVal maxPoints As Integer)
            Dim c As CurveItem = FindCurve(gph, name)
            AddPoints(gph, pts, name, If(c Is Nothing, Color.Black, c.Color), SymbolType.None, maxPoints)
        End Sub

        ''' <summary>Appends values as points from X = xpos on, xstep apart.</summary>
        Public Shared Sub AddPoints(ByVal gph As ZedGraphControl, ByVal values As IEnumerable(Of Single), ByVal xpos As Single, ByVal xstep As Single,
                                    ByVal name As String, ByVal clr As Color, ByVal symbol As SymbolType, ByVal maxPoints As Integer)
            Dim pts As New List(Of ZGphPoint)
            For Each v As Single In values
                xpos += xstep
                pts.Add(New ZGphPoint(xpos, v))
            Next
            AddPoints(gph, pts, name, clr, symbol, maxPoints)
        End Sub

        ''' <summary>Replaces the points of the curve name with pts.</summary>
        Public Shared Sub UpdatePointValues(ByVal gph As ZedGraphControl, ByVal name As String, ByVal pts As List(Of ZGphPoint))
            Dim e As IPointListEdit = Edit(gph, name)
            If e Is Nothing Then Return
            e.Clear()
            For Each p As ZGphPoint In pts
                e.Add(New PointPair(p.X, p.Y, PointPair.Missing, p.Label))
            Next
        End Sub

        Public Shared Sub TrimPointsBeginning(ByVal gph As ZedGraphControl, ByVal name As String, ByVal count As Integer)
            Dim e As IPointListEdit = Edit(gph, name)
            If e Is Nothing Then Return
            For i As Integer = 1 To Math.Min(count, e.Count)
                e.RemoveAt(0)
            Next
        End Sub

        ''' <summary>Shifts the curve along X so that its first point is at 0.</summary>
        Public Shared Sub NormalizePointsToZero(ByVal gph As ZedGraphControl, ByVal name As String)
            Dim e As IPointListEdit = Edit(gph, name)
            If e Is Nothing OrElse e.Count = 0 Then Return
            Dim x0 As Double = e(0).X
            For i As Integer = 0 To e.Count - 1
                e(i).X -= x0
            Next
        End Sub

        ''' <summary>Shifts the curve along Y so that its first point is at y.</summary>
        Public Shared Sub MoveVertical(ByVal gph As ZedGraphControl, ByVal name As String, ByVal y As Double)
            Dim e As IPointListEdit = Edit(gph, name)
            If e Is Nothing OrElse e.Count = 0 Then Return
            Dim dy As Double = y - e(0).Y
            For i As Integer = 0 To e.Count - 1
                e(i).Y += dy
            Next
        End Sub

        ''' <summary>The gain that makes the points' Y span equal lineSize (1 for a flat line).</summary>
        Public Shared Function GetScaleFactor(ByVal pts As List(Of ZGphPoint), ByVal lineSize As Double) As Double
            If pts Is Nothing OrElse pts.Count = 0 Then Return 1
            Dim span As Double = pts.Max(Function(p) p.Y) - pts.Min(Function(p) p.Y)
            Return If(span = 0, 1, lineSize / span)
        End Function

        ''' <summary>
        ''' Scales the curve's Y around its first point by gain and moves that point to yOffset. A
        ''' negative gain is replaced by the one that fits the curve to lineSize and handed back.
        ''' </summary>
        Public Shared Sub MoveAndScaleVertical(ByVal gph As ZedGraphControl, ByVal name As String, ByVal yOffset As Double, ByVal lineSize As Double, ByRef gain As Double)
            Dim c As CurveItem = FindCurve(gph, name)
            Dim e As IPointListEdit = Edit(gph, name)
            If e Is Nothing OrElse e.Count = 0 Then Return
            If gain < 0 Then gain = GetScaleFactor(ConvertPoints(c.Points), lineSize)
            Dim y0 As Double = e(0).Y
            For i As Integer = 0 To e.Count - 1
                e(i).Y = yOffset + (e(i).Y - y0) * gain
            Next
        End Sub

        ''' <summary>
        ''' The smallest and largest Y of a curve (of its last xRange of X, if xRange is above 0),
        ''' and the Y of its last point. Nothing changes for a missing or empty curve.
        ''' </summary>
        Public Shared Sub GetYMinMax(ByVal curve As CurveItem, ByVal xRange As Integer, ByRef ymin As Single, ByRef ymax As Single, ByRef ydefault As Single)
            If curve Is Nothing OrElse curve.Points.Count = 0 Then Return
            Dim pts As List(Of ZGphPoint) = ConvertPoints(curve.Points)
            Dim lastX As Single = pts(pts.Count - 1).X
            If xRange > 0 Then pts = pts.Where(Function(p) p.X >= lastX - xRange).ToList()
            ymin = pts.Min(Function(p) p.Y)
            ymax = pts.Max(Function(p) p.Y)
            ydefault = pts(pts.Count - 1).Y
        End Sub

        Public Shared Sub GetYMinMax(ByVal curve As CurveItem, ByRef ymin As Single, ByRef ymax As Single, ByRef ydefault As Single)
            GetYMinMax(curve, 0, ymin, ymax, ydefault)
        End Sub

        Public Shared Sub SetColor(ByVal gph As ZedGraphControl, ByVal name As String, ByVal clr As Color)
            Dim c As CurveItem = FindCurve(gph, name)
            If c Is Nothing Then Return
            c.Color = clr
            If TypeOf c Is LineItem Then CType(c, LineItem).Symbol.Fill = New Fill(clr)
        End Sub

        Public Shared Sub SetLineVisible(ByVal gph As ZedGraphControl, ByVal name As String, ByVal visible As Boolean)
            Dim c As CurveItem = FindCurve(gph, name)
            If c IsNot Nothing Then c.IsVisible = visible
        End Sub

        Public Shared Sub SetType(ByVal gph As ZedGraphControl, ByVal curve As CurveItem, ByVal lineType As LineType)
            Dim li As LineItem = TryCast(curve, LineItem)
            If li Is Nothing Then Return
            li.Line.IsVisible = lineType <> LineType.None
            li.Line.StepType = If(lineType = LineType.Step, StepType.ForwardStep, StepType.NonStep)
            li.Line.IsSmooth = lineType = LineType.Smooth
            li.Line.SmoothTension = 0.5F
        End Sub

        Public Shared Sub SetLineType(ByVal gph As ZedGraphControl, ByVal name As String, ByVal lineType As LineType)
            SetType(gph, FindCurve(gph, name), lineType)
        End Sub

        Public Shared Sub Bold(ByVal gph As ZedGraphControl, ByVal name As String)
            Dim li As LineItem = TryCast(FindCurve(gph, name), LineItem)
            If li IsNot Nothing Then li.Line.Width = 2.5F
        End Sub

        Public Shared Sub UnBoldAllLines(ByVal gph As ZedGraphControl)
            For Each li As LineItem In gph.GraphPane.CurveList.OfType(Of LineItem)()
                li.Line.Width = 1
            Next
        End Sub

        Public Shared Sub SetSymbol(ByVal gph As ZedGraphControl, ByVal name As String, ByVal symbol As SymbolType)
            Dim li As LineItem = TryCast(FindCurve(gph, name), LineItem)
            If li Is Nothing Then Return
            li.Symbol.Type = symbol
            li.Symbol.IsVisible = symbol <> SymbolType.None
            li.Symbol.Fill = New Fill(li.Color)
        End Sub

        Public Shared Sub HideAllSymbols(ByVal gph As ZedGraphControl)
            For Each li As LineItem In gph.GraphPane.CurveList.OfType(Of LineItem)()
                li.Symbol.IsVisible = False
            Next
        End Sub

        ''' <summary>Shows (as circles) or hides the points of every curve.</summary>
        Public Shared Sub ShowSymbols(ByVal gph As ZedGraphControl, ByVal show As Boolean)
            If Not show Then
                HideAllSymbols(gph)
                Return
            End If
            For Each li As LineItem In gph.GraphPane.CurveList.OfType(Of LineItem)()
                SetSymbol(gph, CStr(li.Tag), SymbolType.Circle)
            Next
        End Sub

        ''' <summary>Writes each point's label next to it.</summary>
        Public Shared Sub SetLabels(ByVal gph As ZedGraphControl, ByVal name As String)
            Dim c As CurveItem = FindCurve(gph, name)
            If c Is Nothing Then Return
            For i As Integer = 0 To c.Points.Count - 1
                Dim p As PointPair = c.Points(i)
                If String.IsNullOrEmpty(p.Tag?.ToString()) Then Continue For
                Dim t As New TextObj(p.Tag.ToString(), p.X, p.Y, CoordType.AxisXYScale, AlignH.Left, AlignV.Bottom)
                t.FontSpec.Border.IsVisible = False
                t.FontSpec.Fill.IsVisible = False
                gph.GraphPane.GraphObjList.Add(t)
            Next
        End Sub

        Public Shared Function GridLinesVisible(ByVal gph As ZedGraphControl) As Boolean
            Return gph.GraphPane.XAxis.MajorGrid.IsVisible OrElse gph.GraphPane.YAxis.MajorGrid.IsVisible
        End Function

        Public Shared Sub ShowGridLines(ByVal gph As ZedGraphControl, ByVal show As Boolean)
            gph.GraphPane.XAxis.MajorGrid.IsVisible = show
            gph.GraphPane.YAxis.MajorGrid.IsVisible = show
        End Sub

        ''' <summary>Redraws the lines at once.</summary>
        Public Shared Sub Refresh(ByVal gph As ZedGraphControl)
            gph.Refresh()
        End Sub

    End Class

    ''' <summary>
    ''' Items of a graph's context menu. Items added here are marked, so that they can be taken
    ''' off again before the menu is rebuilt.
    ''' </summary>
    Public NotInheritable Class Menu

        Private Const ADDED_ITEM As String = "ZGphUtils.Menu.Item"

        Private Sub New()
        End Sub

        ''' <summary>Adds an item calling handler (a submenu when handler is Nothing).</summary>
        Public Shared Function AddContextMenu(ByVal menu As ContextMenuStrip, ByVal text As String, ByVal handler As EventHandler, ByVal imageIndex As Integer, ByVal checked As Boolean) As ToolStripMenuItem
            Return Add(menu.Items, text, handler, imageIndex, checked)
        End Function

        Public Shared Function AddContextMenu(ByVal parent As ToolStripMenuItem, ByVal text As String, ByVal handler As EventHandler, ByVal imageIndex As Integer, ByVal checked As Boolean) As ToolStripMenuItem
            Return Add(parent.DropDownItems, text, handler, imageIndex, checked)
        End Function

        Private Shared Function Add(ByVal items As ToolStripItemCollection, ByVal text As String, ByVal handler As EventHandler, ByVal imageIndex As Integer, ByVal checked As Boolean) As ToolStripMenuItem
            Dim item As New ToolStripMenuItem(text) With {.Name = ADDED_ITEM, .Checked = checked, .ImageIndex = imageIndex}
            If handler IsNot Nothing Then AddHandler item.Click, handler
            items.Add(item)
            Return item
        End Function

        Public Shared Sub AddContextMenuSeparator(ByVal menu As ContextMenuStrip)
            menu.Items.Add(New ToolStripSeparator() With {.Name = ADDED_ITEM})
        End Sub

        Public Shared Sub AddContextMenuSeparator(ByVal parent As ToolStripMenuItem)
            parent.DropDownItems.Add(New ToolStripSeparator() With {.Name = ADDED_ITEM})
        End Sub

        ''' <summary>Takes off the items added by AddContextMenu and AddContextMenuSeparator.</summary>
        Public Shared Sub RemoveContextMenu(ByVal menu As ContextMenuStrip)
            If menu Is Nothing Then Return
            For Each item As ToolStripItem In menu.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Name = ADDED_ITEM).ToList()
                menu.Items.Remove(item)
                item.Dispose()
            Next
        End Sub

        ''' <summary>Takes off one of ZedGraph's own items, known by its tag (e.g. "unzoom").</summary>
        Public Shared Sub RemoveZedGraphMenu(ByVal menu As ContextMenuStrip, ByVal tag As String)
            For Each item As ToolStripItem In menu.Items.Cast(Of ToolStripItem)().Where(Function(i) String.Equals(CStr(i.Tag), tag)).ToList()
                menu.Items.Remove(item)
            Next
        End Sub

        ''' <summary>Gives ZedGraph's own items the program's (translated) texts.</summary>
        Public Shared Sub LocalizeZedGraphMenus(ByVal menu As ContextMenuStrip)
            For Each item As ToolStripItem In menu.Items
                Select Case CStr(item.Tag)
                    Case "copy" : item.Text = ml_string(300, "Copy")
                    Case "save_as" : item.Text = ml_string(301, "Save Image As...")
                    Case "page_setup" : item.Text = ml_string(302, "Page Setup...")
                    Case "print" : item.Text = ml_string(303, "Print...")
                    Case "show_val" : item.Text = ml_string(304, "Show Point Values")
                    Case "unzoom" : item.Text = ml_string(305, "Undo Last Zoom")
                    Case "undo_all" : item.Text = ml_string(306, "Undo All Zoom")
                    Case "set_default" : item.Text = ml_string(307, "Default Scale")
                End Select
            Next
        End Sub

    End Class

End Class
