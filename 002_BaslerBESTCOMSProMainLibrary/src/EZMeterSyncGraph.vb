' Plots live frequency-difference and voltage-difference pairs as points on a ZedGraph chart, with
' a black rectangle marking the tolerable window. Init reads the window limits from the meter
' properties, sizes the axes and draws the rectangle. SetValue then gathers a frequency and a
' voltage reading, turns each completed pair into a point and passes it to AddPoint. Points are
' held in a circular buffer sized by NumPoints, and DisplayPoints rebuilds the whole curve from
' that buffer on every new point, using ShowCurve and ShowLabels to decide how the points are
' drawn.
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph

''' <summary>
'''   EZMeterSyncGraph class is a graph that plots the frequency and voltage differences against their tolerable ranges
''' </summary>
Public Class EZMeterSyncGraph
    Inherits EZMeterControl

#Region "Declarations"

    ''' <summary>
    ''' Context keys under which the base class stores the two readings; they must match the Context
    ''' values in the property list for Init to pick up the limits and for SetValue to read the
    ''' values.
    ''' </summary>
    Const Context_Frequency As String = "FREQ"
    Const Context_Voltage As String = "VOLT"

    ''' <summary>
    ''' Default frequency window, used when the property list holds no FREQ range; the X axis spans
    ''' twice this, so -200..200 Hz.
    ''' </summary>
    Private Min_Freq As Double = -100
    Private Max_Freq As Double = 100

    ''' <summary>
    ''' Default voltage window in per-unit, used when no VOLT range is given; both Y axes then span
    ''' -4..4.
    ''' </summary>
    Private Min_Volt As Double = -2
    Private Max_Volt As Double = 2

    Const LINENAME As String = "curve"
    ''' <summary>
    ''' Point buffer; it starts with 50 slots and is replaced by a copy with NumPoints slots when
    ''' that property is set to a positive value. Slots that return Nothing are skipped by
    ''' DisplayPoints.
    ''' </summary>
    Private aryPts As New CircularArray(Of ZGphPoint)(50)
    Private _numPoints As Integer
    Private _showCurve As Boolean
    Private _showLabels As Boolean

#End Region

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        '--------------------------------------------------------------------   
        'Draw a border on the perimeter of the graph
        Call ZGphUtils.FormatGraph(uiGph, Color.White, AddressOf StyleGraph)

    End Sub

    ''' <summary>
    ''' Limits must be read before SetGraphRange runs, so the axes and rectangle use the configured
    ''' window and not the defaults. Only VT properties are examined, and if the same context
    ''' appears twice the later one wins.
    ''' </summary>
    Public Overrides Sub Init(ByVal iapp As IApplication, ByVal proplst As List(Of DXMeterProperty))
        MyBase.Init(iapp, proplst)
        '-----------------------------------------------------------------------
        'Set the meters caption, i.e. load it from xml
        If Me.Prop_TextDecoration IsNot Nothing AndAlso Me.Prop_TextDecoration.Initialized Then
            Me.uiGph.GraphPane.Title.Text = Me.Prop_TextDecoration.Caption
        End If

        '-----------------------------------------------------------------------
        'Get the tolerable Hz and V thresholds from the property list
        For Each prp As DXMeterProperty In proplst
            Select Case prp.PropertyType
                Case DXMeterPropertyTypes.VT
                    Select Case prp.Context
                        Case Context_Frequency
                            Dim prop As New DXPropertyNumericRange(prp.Value)
                            Min_Freq = prop.Min
                            Max_Freq = prop.Max
                        Case Context_Voltage
                            Dim prop As New DXPropertyNumericRange(prp.Value)
                            Min_Volt = prop.Min
                            Max_Volt = prop.Max
                    End Select
                Case Else
                    Continue For
            End Select
        Next

        '----------------------------------------------------------
        'Setup Graph constants
        SetGraphRange(Min_Freq, Max_Freq, Min_Volt, Max_Volt)

        ' Re-assigning the property runs its setter, which clears graph objects and resizes the
        ' buffer to the designer-set count; with the default of 0 the 50-slot buffer is kept.
        Me.NumPoints = _numPoints


    End Sub

    Public Property NumPoints() As Integer
        Get
            Return _numPoints
        End Get
        Set(ByVal value As Integer)


            ' Graph objects are cleared before the size changes; Copy builds a buffer of the new
            ' size from the current one, and zero or negative counts leave the current buffer in
            ' place.
            Call ResetGraph()
            _numPoints = value
            If (_numPoints > 0) Then
                aryPts = aryPts.Copy(_numPoints)
            End If

        End Set
    End Property

    Public Property ShowCurve() As Boolean
        Get
            Return _showCurve
        End Get
        Set(ByVal value As Boolean)
            ' The setter only clears graph objects; the new setting shows on the next
            ' DisplayPoints call.
            Call ResetGraph()
            _showCurve = value
        End Set
    End Property

    Public Property ShowLabels() As Boolean
        Get
            Return _showLabels
        End Get
        Set(ByVal value As Boolean)

            Call ResetGraph()
            _showLabels = value
        End Set
    End Property

    ''' <summary>
    ''' The base call stores the reading under its context. A point is plotted only once two values
    ''' are held, and the store is then cleared so the next pair starts fresh; a lone reading waits
    ''' for its partner. Any error is logged as a warning, and the stored values are not cleared.
    ''' </summary>
    Public Overrides Sub SetValue(ByVal val As String, Optional ByVal context As String = "")
        MyBase.SetValue(val, context)
        Try
            If (Me.CurrentValues.Count = 2) Then
                Dim frequency As Single = Me.GetCurrentValue(Context_Frequency)
                Dim rms As Single = Me.GetCurrentValue(Context_Voltage)
                Dim zpt As New ZGphPoint(frequency, rms)
                Call Me.AddPoint(zpt)

                Me.CurrentValues.Clear()
            End If
        Catch ex As Exception
            EventUtils.AddWarning(String.Format("EZMeterSyncGraph.DXSetValue: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' With the defaults of ±100 Hz and ±2 pu, the X axis runs -200..200 and both Y axes -4..4,
    ''' while the four segments join the corners (-100,2), (100,2), (100,-2) and (-100,-2) into a
    ''' closed box.
    ''' </summary>
    Private Sub SetGraphRange(ByVal minTolerableHz As Double, ByVal maxTolerableHz As Double, ByVal minTolerableV As Double, ByVal maxTolerableV As Double)
        '----------------------------------------------
        'Let's get some room, create a zoomed graph
        '   double the tolerable values for the axis ranges
        ZGphUtils.SetXMinMax(uiGph, minTolerableHz * 2, maxTolerableHz * 2)
        ZGphUtils.SetYMinMax(uiGph, minTolerableV * 2, maxTolerableV * 2)
        ZGphUtils.SetY2MinMax(uiGph, minTolerableV * 2, maxTolerableV * 2)

        Dim lstLow As New List(Of ZGphPoint)
        Dim lstRight As New List(Of ZGphPoint)
        Dim lstHigh As New List(Of ZGphPoint)
        Dim lstLeft As New List(Of ZGphPoint)
        lstLow.Add(New ZGphPoint(minTolerableHz, maxTolerableV))
        lstLow.Add(New ZGphPoint(maxTolerableHz, maxTolerableV))
        lstRight.Add(New ZGphPoint(maxTolerableHz, maxTolerableV))
        lstRight.Add(New ZGphPoint(maxTolerableHz, minTolerableV))
        lstHigh.Add(New ZGphPoint(maxTolerableHz, minTolerableV))
        lstHigh.Add(New ZGphPoint(minTolerableHz, minTolerableV))
        lstLeft.Add(New ZGphPoint(minTolerableHz, minTolerableV))
        lstLeft.Add(New ZGphPoint(minTolerableHz, maxTolerableV))

        ' Each edge is drawn as its own named curve.
        ZGphUtils.Line.Show(uiGph, lstLow, Color.Black, "top", "")
        ZGphUtils.Line.Show(uiGph, lstRight, Color.Black, "right", "")
        ZGphUtils.Line.Show(uiGph, lstHigh, Color.Black, "bottom", "")
        ZGphUtils.Line.Show(uiGph, lstLeft, Color.Black, "left", "")

    End Sub

    '--------------------------------
    'Graph layout and control 
    Private Function StyleGraph(ByVal gphPane As GraphPane) As GraphPane

        Dim myPane As GraphPane = gphPane
        myPane.Title.IsVisible = False
        myPane.Legend.IsVisible = False


        '------------------------------------------------------------
        'set axes titles
        With myPane
            .XAxis.Title.Text = "ΔF(Hz)"
            .YAxis.Title.Text = "ΔV(pu)"

            'Enable Grid Lines
            .XAxis.MajorGrid.IsVisible = True
            .YAxis.MajorGrid.IsVisible = True

            '------------------------------------------------------------
            'show or hide right side Y axis lines by setting it's visiblity
            '   this visibility should be adjusted with user zoom
            .Y2Axis.IsVisible = True
            .Y2Axis.Title.IsVisible = False
            .Y2Axis.Scale.IsVisible = False

            ' With its scale, title and tics hidden and its position pinned at X = 0, the Y2 axis
            ' draws only a vertical line at zero frequency difference.
            .Y2Axis.Cross = 0 ' where the X Axis crosses the y2 axis
            .Y2Axis.CrossAuto = False
            .Y2Axis.MinorTic.Size = 0
            .Y2Axis.MajorTic.Size = 0
        End With
        Return gphPane
    End Function

    ''' <summary>
    ''' Clears only the pane's graph objects, such as text items; curves, including the point curve,
    ''' remain until DisplayPoints replaces them.
    ''' </summary>
    Private Sub ResetGraph()
        uiGph.GraphPane.GraphObjList.Clear()

    End Sub

    Public Sub AddPoint(ByVal zpt As ZGphPoint)
        aryPts.Push(zpt)
        DisplayPoints()

    End Sub

    Public Sub DisplayPoints()

        Dim lstPts As New List(Of ZGphPoint)
        Dim labelType As ZedGraph.SymbolType = ZedGraph.SymbolType.Default

        'Reset Curve using aryPts
        uiGph.GraphPane.GraphObjList.Clear()
        Dim lineType As ZGphUtils.Line.LineType = ZGphUtils.Line.LineType.simplist
        If Not ShowCurve Then lineType = ZGphUtils.Line.LineType.none
        ' When no line joins the points, square symbols keep them visible; showing labels also
        ' forces squares.
        If ShowLabels Or lineType = ZGphUtils.Line.LineType.none Then labelType = ZedGraph.SymbolType.Square


        ' Walks every buffer slot in index order, so a partly filled buffer plots only its stored
        ' points. Each point is labelled "X , Y" from its own values.
        For n As Integer = 0 To aryPts.Size - 1
            Dim pt As ZGphPoint = aryPts.Get(n)
            If pt IsNot Nothing Then
                pt.Label = pt.X.ToString() & " , " & pt.Y.ToString()
                lstPts.Add(pt)
            End If
        Next

        ' The old curve is removed by name and rebuilt so the chart always matches the buffer. The
        ' styling calls that follow look the curve up by the same name, so they must come after
        ' AddPoints.
        ZGphUtils.RemoveCurve(uiGph, LINENAME)
        ZGphUtils.Line.AddPoints(uiGph, lstPts, LINENAME, Color.SteelBlue, labelType, 0)
        ZGphUtils.Line.Bold(uiGph, LINENAME)
        Dim curve As CurveItem = ZGphUtils.FindCurve(uiGph, LINENAME)
        Call ZGphUtils.Line.SetType(uiGph, curve, lineType)

        If (ShowLabels) Then
            ZGphUtils.Line.SetLabels(uiGph, LINENAME)
        End If

        ZGphUtils.Refresh(uiGph)

    End Sub

    ''' <summary>
    ''' Translates the ZedGraph right-click menu each time it is built.
    ''' </summary>
    Private Sub uiGph_ContextMenuBuilder(ByVal sender As ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraphControl.ContextMenuObjectState) Handles uiGph.ContextMenuBuilder
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
    End Sub


End Class
