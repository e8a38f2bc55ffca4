' A user control that wraps a ZedGraph chart (uiGph) and adds two vertical cursor lines driven by
' track bars, an X zoom slider, coordinate labels and a rebuilt right-click menu. Each cursor is a
' two-point curve named C1 or C2 that sits at one X value and runs from the Y scale minimum to its
' maximum. A track bar's value divided by its maximum gives a ratio across the chart rectangle,
' and that ratio is turned into the cursor's X; scrolling or zooming the graph turns each cursor's
' X back into a track bar position. Real-time mode, held in _realTimeMode, disables the track bars
' and makes the sync and goto routines return early. Init must run before anything else, and the
' Load handler calls it.
Imports Basler.BESTCOMSPro.Utilities
Public Class ZGraph
    ''' <summary>
    ''' The handled flag is passed ByRef, so a handler that sets it to True stops the built-in
    ''' save-file export from running.
    ''' </summary>
    Public Event ExportData(ByVal sender As Object, ByRef handled As Boolean)
    Public Event GraphScrolled(ByVal e As System.Windows.Forms.ScrollEventArgs)

    ''' <summary>
    ''' Set only by RealTimeMode; while it is True, SyncCursorTrackBar, GotoCursor and
    ''' MoveCursorIntoView do nothing.
    ''' </summary>
    Private _realTimeMode As Boolean = False

    Public Event MenuBackgroundColorChanged()
    Public Event XZoomChanged()
    Public Event ShowCursorStateChanged()

    ''' <summary>
    ''' Used as the LargeChange of both cursor track bars in Init.
    ''' </summary>
    Private Const _TBSTARTPAD As Integer = 10
    Private Const _TBENDPAD As Integer = 15
    ''' <summary>
    ''' Maximum of each cursor track bar, so a cursor has 10000 steps across the chart width; a
    ''' value of 5000 is a ratio of 0.5.
    ''' </summary>
    Private Const _CURSORSIZE As Integer = 10000
    ''' <summary>
    ''' Names of the cursor curves in the ZedGraph curve list; GetCursorTrackBar maps C1 to
    ''' uiCursor1 and any other name to uiCursor2.
    ''' </summary>
    Private Const _CURSOR1NAME As String = "C1"
    Private Const _CURSOR2NAME As String = "C2"
    ''' <summary>
    ''' Name of the data curve used by GetDefaultCurve, by export and as the default
    ''' ActiveCurveName.
    ''' </summary>
    Private Const _CURVENAME As String = "curve"
    ''' <summary>
    ''' Set by MoveCursor while it writes a snapped track bar value, so that any nested MoveCursor
    ''' call returns at once instead of running again.
    ''' </summary>
    Private _suspendEventProcessing As Boolean
    ''' <summary>
    ''' The last context menu strip ZedGraph built; its added items are removed when the menu is
    ''' rebuilt, and the strip is disposed in Destroy.
    ''' </summary>
    Private _menuStrip As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Tracks which cursor's coordinates the labels show; uiChangeCursorDisplay flips it between 1
    ''' and 2.
    ''' </summary>
    Private _cursorDisplayNum As Integer = 1

    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("CustomControls.ZGraph")

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public Properties"
    Public Property MenuSetYScaleEnabled As Boolean = False
    Public Property MenuSetXScaleEnabled As Boolean = True
    Public Property MenuAllowGraphFomatting As Boolean = True
    Public Property ActiveCurveName As String = _CURVENAME
    Public Property ExportXfmt As String = String.Empty
    Public Property ExportYfmt As String = String.Empty
    ''' <summary>
    ''' Sets the same value as the ZoomXMax property, which UpdateZoom uses as the X span when the
    ''' zoom slider is at 100.
    ''' </summary>
    Public Sub SetZoomXMax(ByVal val As Integer)
        ZoomXMax = val
    End Sub
    ''' <summary>
    ''' With the slider at v (1 to 100), the X axis shows 0 to ZoomXMax*v/100; with 1000 and v = 25,
    ''' it shows 0 to 250.
    ''' </summary>
    Public Property ZoomXMax As Integer = 1000
    ''' <summary>
    ''' X span shown when the zoom slider is at 0 and when the zoom reset button is clicked.
    ''' </summary>
    Public Property DefaultWindowSize As Single = 100

    Private _ShowPointValues As Boolean
    Private _displayDataPoints As Boolean = False
    Private _showGridLines As Boolean = True
    Private _showCursors As Boolean = True
    Private _cursor1Color As Color = Color.Blue
    Private _cursor2Color As Color = Color.OrangeRed

    ''' <summary>
    ''' The setter pushes the value straight into ZedGraph's IsShowPointValues, so hover values
    ''' switch on or off at once.
    ''' </summary>
    Public Property ShowPointValues As Boolean
        Get
            Return _ShowPointValues
        End Get
        Set(value As Boolean)
            _ShowPointValues = value
            uiGph.IsShowPointValues = _ShowPointValues
        End Set
    End Property
    ''' <summary>
    ''' The setter adds or removes symbols on every curve at once, not just at the next draw.
    ''' </summary>
    Public Property DisplayDataPoints As Boolean
        Get
            Return _displayDataPoints
        End Get
        Set(value As Boolean)
            _displayDataPoints = value
            DisplayDataPointsOnGraph(_displayDataPoints)
        End Set
    End Property
    Public Property ShowGridLines As Boolean
        Get
            Return _showGridLines
        End Get
        Set(value As Boolean)
            _showGridLines = value
            ShowGridLinesOnGraph(_showGridLines)
        End Set
    End Property
    ''' <summary>
    ''' Setting False removes both cursor curves and hides their labels; setting True rebuilds the
    ''' cursors at the X axis minimum through InitCursors.
    ''' </summary>
    Public Property ShowCursors As Boolean
        Get
            Return _showCursors
        End Get
        Set(value As Boolean)
            _showCursors = value
            ShowCursorsOnControl(_showCursors)
        End Set
    End Property
    ''' <summary>
    ''' Recolors the live cursor curve. RefreshCursor only reaches C2 when C1 exists.
    ''' </summary>
    Public Property Cursor1Color As Color
        Get
            Return _cursor1Color
        End Get
        Set(value As Color)
            _cursor1Color = value
            RefreshCursor()
        End Set
    End Property
    Public Property Cursor2Color As Color
        Get
            Return _cursor2Color
        End Get
        Set(value As Color)
            _cursor2Color = value
            RefreshCursor()
        End Set
    End Property
    ''' <summary>
    ''' Current line style. The Lines menu takes its check marks from this value, and each menu
    ''' choice sets it and then applies it to every curve.
    ''' </summary>
    Public Property LineType As Utilities.ZGphUtils.Line.LineType = Utilities.ZGphUtils.Line.LineType.Interpolated
    ''' <summary>
    ''' When True, MoveCursor replaces the computed X with the value from GetXSnapPoint and moves
    ''' the track bar to match.
    ''' </summary>
    Public Property SnapToDataPoint As Boolean = False
    ''' <summary>
    ''' String.Format patterns for the cursor labels; a bad X pattern is caught in FormatXNum and
    ''' yields an empty string.
    ''' </summary>
    Public Property YCURSORFORMAT As String = "{0:0.000}"
    Public Property XCURSORFORMAT As String = "{0:0.000}"
    Public Property DELTACURSORFORMAT As String = "{0:0.0000}"
    Public Property MinXValidation As Double = Double.MinValue
    Public Property MaxXValidation As Double = Double.MaxValue
    Public Property MinYValidation As Double = Double.MinValue
    Public Property MaxYValidation As Double = Double.MaxValue
#End Region

#Region "Public Functions"
    ''call this before any other function
    Public Sub Init()
        'configure track bars for cursors
        InitTrackBar(uiCursor2, 0, _CURSORSIZE, 5, _TBSTARTPAD)
        ' Both cursor bars get the range 0 to 10000, small change 5 and large change 10; the tick
        ' frequency falls back to (10000 - 0) / 100 = 100.
        InitTrackBar(uiCursor1, 0, _CURSORSIZE, 5, _TBSTARTPAD)

        'initially set the tbar controls disabled
        EnableZoomAndCursors(False)

        ' Turns on horizontal pan and zoom only, then aligns the track bars to the plotted area
        ' through the resize routine.
        InitGraph()
        'reposition graph and track bar
        uiGph_Resize(Nothing, Nothing)
    End Sub

    ''released the objects
    Public Sub Destroy()
        ' Removes the custom menu items, empties every curve and then the curve list, disposes the
        ' chart and forces a collection. uiGph.GraphPane is left as Nothing, so members that
        ' dereference it cannot be used afterwards.
        Using log.VerboseCall()
            Utilities.ZGphUtils.Menu.RemoveContextMenu(_menuStrip)
            If _menuStrip IsNot Nothing Then _menuStrip.Dispose()

            ' The loop and list clearing run only when a pane and a curve list still exist, so a
            ' second call does not dereference Nothing there.
            If uiGph.GraphPane IsNot Nothing AndAlso uiGph.GraphPane.CurveList IsNot Nothing Then
                For Each cp As ZedGraph.CurveItem In uiGph.GraphPane.CurveList
                    cp.Clear()
                Next
                uiGph.GraphPane.CurveList.Clear()
                uiGph.GraphPane.CurveList = Nothing
            End If

            uiGph.Dispose()
            uiGph.GraphPane = Nothing

            GC.Collect()
        End Using
    End Sub

    ''' <summary>
    ''' Redraws the chart, then realigns the cursor panel to the chart rectangle and re-syncs and
    ''' restretches both cursors.
    ''' </summary>
    Public Sub RefreshGraph()
        ZGphUtils.Refresh(uiGph)
        uiGph_Resize(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' First moves each track bar to match its cursor's X, then stretches both cursor lines to the
    ''' current Y scale.
    ''' </summary>
    Public Sub RefreshCursors()
        SyncCursors()
        ResizeCursor1()
        ResizeCursor2()
    End Sub
    ''' <summary>
    ''' Removes every curve named by GetCurveNames(uiGph, True), disables the slider and cursor
    ''' bars, and puts the zoom slider back to 0, which shows X from 0 to DefaultWindowSize.
    ''' </summary>
    Public Sub ClearGraph()
        Using log.VerboseCall()
            For Each nm As String In ZGphUtils.GetCurveNames(uiGph, True)
                ZGphUtils.RemoveCurve(uiGph, nm)
            Next
            EnableZoomAndCursors(False)
            InitZoom()
            UpdateZoom()
        End Using
    End Sub
    ''' <summary>
    ''' Unlike ClearGraph, this rebuilds the cursors at the X minimum (when ShowCursors is set) and
    ''' leaves the slider and cursor bars in their current enabled state.
    ''' </summary>
    Public Sub ResetGraph()
        Using log.VerboseCall()
            ZGphUtils.ClearAll(uiGph)
            InitCursors()
            InitZoom()
            UpdateZoom()
        End Using
    End Sub
    'prepare real time mode from subscriber or load file if it is not real time mode
    Public Sub RealTimeMode(ByVal modeOn As Boolean, Optional ByVal autoscaleYMinMax As Boolean = True, Optional ByVal clearAll As Boolean = True)
        ' Turning the mode on disables the slider and cursor bars, optionally clears the chart,
        ' resets the zoom, optionally autoscales Y and parks both bars at their minimum. Turning
        ' it off rebuilds the cursors and syncs them.
        Using log.VerboseCall()
            _realTimeMode = modeOn
            EnableZoomAndCursors(Not modeOn)
            If modeOn Then
                If clearAll Then
                    ZGphUtils.ClearAll(uiGph)
                End If
                InitZoom()
                UpdateZoom()
                If autoscaleYMinMax Then
                    ZGphUtils.SetAutoYMinMax(uiGph, True)
                End If
                'set cursors to start
                uiCursor1.Value = uiCursor1.Minimum
                ' A Value set in code does not raise TrackBar.Scroll, so the cursor curves are not
                ' moved here.
                uiCursor2.Value = uiCursor2.Minimum
            Else
                InitCursors()
                RefreshCursors()
            End If

        End Using
    End Sub
    'fills the background
    Public Sub FillRefresh()
        ' Growing the control by one pixel and shrinking it back forces two resizes and redraws,
        ' so the new background fill covers the whole area; any exception is ignored.
        Try
            Me.Height = Me.Height + 1
            ZGphUtils.Refresh(uiGph)
            Me.Height = Me.Height - 1
            ZGphUtils.Refresh(uiGph)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any fill color other than exactly white counts as dark; the background toggle uses the same
    ''' test.
    ''' </summary>
    Public Function IsBackgroundDark() As Boolean
        Return Not (uiGph.GraphPane.Fill.Color = Color.White)
    End Function
    Public Function IsGraphEmpty() As Boolean
        ' Counts the curves returned by GetCurveList(uiGph, True).
        Return ZGphUtils.GetCurveList(uiGph, True).Count = 0
    End Function
    'used to resize cursors if the user has made changes to the graph, 
    'such as changing the x or y scale
    'these could be canged by other cntrls but for now this is sufficent
    Public Sub ResizeCursor1()
        ResizeCursor(_CURSOR1NAME)
    End Sub
    Public Sub ResizeCursor2()
        ResizeCursor(_CURSOR2NAME)
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Expects the cursor curve to have at least two points, which InitCursors always creates.
    ''' Point 0 goes to the Y minimum and point 1 to the Y maximum, so the line spans the full
    ''' height after a Y scale change.
    ''' </summary>
    Public Sub ResizeCursor(ByVal name As String)
        Dim c As ZedGraph.CurveItem = ZGphUtils.FindCurve(uiGph, name)
        If c IsNot Nothing Then
            Dim y1 As Single = uiGph.GraphPane.YAxis.Scale.Min
            Dim y2 As Single = uiGph.GraphPane.YAxis.Scale.Max
            c.Points(0).Y = y1
            c.Points(1).Y = y2
            ZGphUtils.Refresh(uiGph)
        End If
    End Sub
    ''' <summary>
    ''' Re-syncs both cursor track bars from the X of their cursor curves.
    ''' </summary>
    Public Sub SyncCursors()
        SyncCursorTrackBar(_CURSOR1NAME)
        SyncCursorTrackBar(_CURSOR2NAME)
    End Sub
    ''' <summary>
    ''' Only changes the Enabled state; it neither checks ShowCursors nor creates cursor curves.
    ''' </summary>
    Public Sub EnableZoomAndCursors(ByVal enable As Boolean)
        uiXZoom.Enabled = enable
        uiCursor2.Enabled = enable
        uiCursor1.Enabled = enable
    End Sub
    ''' <summary>
    ''' Copies the titles and both axis ranges into the pane without redrawing; the caller must
    ''' refresh.
    ''' </summary>
    Public Sub UpdateZGraphInfo(ByVal zgphinfo As ZGraphInfo)
        With zgphinfo
            uiGph.GraphPane.Title.Text = .Title
            uiGph.GraphPane.XAxis.Title.Text = .XAxisLabel
            uiGph.GraphPane.YAxis.Title.Text = .YAxisLabel
            uiGph.GraphPane.XAxis.Scale.Min = .Xmin
            uiGph.GraphPane.XAxis.Scale.Max = .XMax
            uiGph.GraphPane.YAxis.Scale.Min = .Ymin
            uiGph.GraphPane.YAxis.Scale.Max = .YMax
        End With
    End Sub
    Public Sub AutoSizeYAxis()
        ZGphUtils.AutoSizeYAxis(uiGph, 0, False)
    End Sub
    Public Sub ShowDataPoints(ByVal show As Boolean)
        ZGphUtils.Line.ShowSymbols(uiGph, show)
    End Sub
    Public Sub SetBackgroundColorDark()
        ' Formats the pane black and draws the default curve in GreenYellow, then uses FillRefresh
        ' so the new fill is painted before listeners hear of the change.
        ZGphUtils.FormatGraph(uiGph, Color.Black)
        ZGphUtils.Line.SetColor(uiGph, ZGphUtils.Line.GetDefaultCurveName(), Color.GreenYellow)
        FillRefresh()
        RaiseEvent MenuBackgroundColorChanged()
    End Sub
    Public Sub SetBackgroundColorLight()
        ZGphUtils.FormatGraph(uiGph, Color.White)
        ZGphUtils.Line.SetColor(uiGph, ZGphUtils.Line.GetDefaultCurveName(), Color.Black)
        FillRefresh()
        RaiseEvent MenuBackgroundColorChanged()
    End Sub

    ''' <summary>
    ''' uiBottomPanel takes this visibility into account only the next time ShowCursorsOnControl
    ''' runs.
    ''' </summary>
    Public Sub ShowZoomPanel(ByVal show As Boolean)
        uiXZoomPanel.Visible = show
    End Sub

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Vertical pan and zoom are off, so only the X range changes through the mouse and the scroll
    ''' bar; this keeps the cursors' Y span steady.
    ''' </summary>
    Private Sub InitGraph()
        With uiGph
            .IsShowHScrollBar = True
            .IsAutoScrollRange = True
            .IsEnableHPan = True
            .IsEnableHZoom = True

            .IsEnableVPan = False
            .IsEnableVZoom = False
        End With
    End Sub
    ''' <summary>
    ''' Makes the cursor panel as wide as the plotted chart rectangle, so track bar position 0 to
    ''' Maximum lines up with the ratio mapping used by MoveCursor and SyncCursorTrackBar.
    ''' </summary>
    Private Sub AlignCursorTrackBarWithGraph()
        Dim w As Single = uiGph.GraphPane.Chart.Rect.Width
        uiPanelCursor.Width = w
        'aligns the bottom track bar with the top on the control
        uiCursor1.Width = uiPanelCursor.Width - uiCursor1.Left - uiPanelCursor.Margin.Right - uiPanelCursor.Margin.Left
        uiCursor2.Width = uiPanelCursor.Width - uiCursor2.Left - uiPanelCursor.Margin.Right - uiPanelCursor.Margin.Left
    End Sub
    ''' <summary>
    ''' Because Load calls Init, the host does not need to call it when the control is placed on a
    ''' form.
    ''' </summary>
    Private Sub RTMGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub
    ''' <summary>
    ''' No Handles clause; Init, RefreshGraph and ResizeCtrl call it directly with Nothing
    ''' arguments.
    ''' </summary>
    Private Sub uiGph_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        AlignCursorTrackBarWithGraph()
        RefreshCursors()
    End Sub


    'this is done so we can catch form resize events
    Private Sub uiGphTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiGphTimer.Tick
        ' The timer turns itself off first, so each enabling gives exactly one realignment.
        uiGphTimer.Enabled = False
        AlignCursorTrackBarWithGraph()
        RefreshCursors()
    End Sub

    ''' <summary>
    ''' Raised only by user movement of the bar; it carries the bar's new value to the cursor curve.
    ''' </summary>
    Private Sub uiCursor1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCursor1.Scroll
        MoveCursor(_CURSOR1NAME, uiCursor1.Value)
    End Sub
    Private Sub uiCursor2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCursor2.Scroll
        MoveCursor(_CURSOR2NAME, uiCursor2.Value)
    End Sub
    Private Sub uiGph_ScrollDoneEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal scrollBar As System.Windows.Forms.ScrollBar,
                                      ByVal oldState As ZedGraph.ZoomState, ByVal newState As ZedGraph.ZoomState)
        ' After the chart's scroll bar settles, each track bar is moved to match its cursor's X in
        ' the new view.
        GraphScrollDone()
    End Sub
    Private Function FormatXNum(ByVal x As Single) As String
        Try
            ' _XCURSORFORMAT is the backing field of the XCURSORFORMAT auto property.
            Return String.Format(_XCURSORFORMAT, x)
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function
    Public Function GetZedGraphControl() As ZedGraph.ZedGraphControl
        Return uiGph
    End Function
    ''' <summary>
    ''' Slider value 0 makes UpdateZoom use DefaultWindowSize as the X span.
    ''' </summary>
    Public Sub ResetZoom()
        uiXZoom.Value = 0
        UpdateZoom()
    End Sub

    Public Sub SetZoom(ByVal val As Integer)
        Try
            ' The TrackBar throws for a value outside its range; the exception is swallowed and
            ' the zoom stays as it was.
            uiXZoom.Value = val
            UpdateZoom()
        Catch ex As Exception

        End Try
    End Sub
    Public Function GetZoom() As Integer
        Return uiXZoom.Value
    End Function
    ''' <summary>
    ''' Runs every time ZedGraph builds the right-click menu. It removes the items added last time,
    ''' localizes the built-in items, drops the set_default and show_val entries, then adds Export,
    ''' Cursors, Lines and Format entries whose check marks come from the current fields.
    ''' </summary>
    Private Sub uiGph_ContextMenuBuilder(ByVal control As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles uiGph.ContextMenuBuilder
        control.IsShowCopyMessage = False
        ZGphUtils.Menu.RemoveContextMenu(_menuStrip)

        'localize zedgraph menus
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)

        _menuStrip = menuStrip

        'remove the broken set_default menu
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")

        'remove zedgraph show value toggle
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "show_val")

        Dim mnuCursors, mnuLines, mnuFormat As ToolStripMenuItem

        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(340, "Export Data"), AddressOf uiZGphContextMenuExportData_Click, 6, False)

        mnuCursors = ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(342, "Cursors"), Nothing, 100, False)
        ZGphUtils.Menu.AddContextMenu(mnuCursors, _
                                      MLString.ml_string(339, "Show Cursors"), AddressOf uiZGphContextMenuShowCursors_Click, 101, _showCursors)
        ZGphUtils.Menu.AddContextMenuSeparator(mnuCursors)
        ZGphUtils.Menu.AddContextMenu(mnuCursors, _
                  MLString.ml_string(335, "Goto Cursor 1"), AddressOf uiZGphContextMenuGotoCursor1_Click, 102, False)
        ZGphUtils.Menu.AddContextMenu(mnuCursors, _
                  MLString.ml_string(336, "Move Cursor 1 Into View"), AddressOf uiZGphContextMenuMoveCursor1IntoView_Click, 103, False)
        ZGphUtils.Menu.AddContextMenu(mnuCursors, _
                  MLString.ml_string(337, "Goto Cursor 2"), AddressOf uiZGphContextMenuGotoCursor2_Click, 104, False)
        ZGphUtils.Menu.AddContextMenu(mnuCursors, _
                  MLString.ml_string(338, "Move Cursor 2 Into View"), AddressOf uiZGphContextMenuMoveCursor2IntoView_Click, 105, False)
        menuStrip.Items.Add(mnuCursors)

        mnuLines = ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(343, "Lines"), Nothing, 200, False)
        ZGphUtils.Menu.AddContextMenu(mnuLines, _
             MLString.ml_string(326, "Display Data Points"), AddressOf uiZGphContextMenuDisplayDataPoints_Click, 201, _displayDataPoints)
        ZGphUtils.Menu.AddContextMenu(mnuLines, _
                      MLString.ml_string(344, "Show Point Values"), AddressOf uiZGphContextMenuShowPointValues_Click, 202, _ShowPointValues)
        ZGphUtils.Menu.AddContextMenuSeparator(mnuLines)
        ZGphUtils.Menu.AddContextMenu(mnuLines, _
                                      MLString.ml_string(345, "Interpolated"), AddressOf uiZGphContextMenuSetLineTypeInterpolated_Click, 203, LineType = ZGphUtils.Line.LineType.Interpolated)
        ZGphUtils.Menu.AddContextMenu(mnuLines, _
                                      MLString.ml_string(346, "Smooth"), AddressOf uiZGphContextMenuSetLineTypeSmooth_Click, 204, LineType = ZGphUtils.Line.LineType.Smooth)
        ZGphUtils.Menu.AddContextMenu(mnuLines, _
                                      MLString.ml_string(347, "Step"), AddressOf uiZGphContextMenuSetLineTypeStep_Click, 205, LineType = ZGphUtils.Line.LineType.Step)
        menuStrip.Items.Add(mnuLines)

        mnuFormat = ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(348, "Format"), Nothing, 300, False)
        ' The background toggle appears only when MenuAllowGraphFomatting is True.
        If MenuAllowGraphFomatting Then
            ZGphUtils.Menu.AddContextMenu(mnuFormat, _
                                          MLString.ml_string(331, "Toggle Background Color"), AddressOf uiZGphContextMenuToggleDarkBackgound_Click, 301, False)
        End If
        ZGphUtils.Menu.AddContextMenu(mnuFormat, _
                                    MLString.ml_string(327, "Show Grid Lines"), AddressOf uiZGphContextMenuShowGridLines_Click, 302, _showGridLines)
        ZGphUtils.Menu.AddContextMenu(mnuFormat, _
                                     MLString.ml_string(328, "X Axis Autofit"), AddressOf uiZGphContextMenuXAxisAutoFit_Click, 303, False)
        If MenuSetXScaleEnabled Then
            ' Set X Scale and Set Y Scale go on the top level of the menu, not under Format, and
            ' each appears only when its flag is set.
            ZGphUtils.Menu.AddContextMenu(menuStrip, _
           MLString.ml_string(329, "Set X Scale"), AddressOf uiZGphContextMenuSetXScale_Click, 304, False)
        End If

        If MenuSetYScaleEnabled Then
            ZGphUtils.Menu.AddContextMenu(menuStrip, _
           MLString.ml_string(330, "Set Y Scale"), AddressOf uiZGphContextMenuSetYScale_Click, 305, False)
        End If
    End Sub
    Private Sub uiZGphContextMenuSetLineTypeInterpolated_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LineType = Utilities.ZGphUtils.Line.LineType.Interpolated
        SetLineType(LineType)
    End Sub
    Private Sub uiZGphContextMenuSetLineTypeSmooth_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LineType = Utilities.ZGphUtils.Line.LineType.Smooth
        SetLineType(LineType)
    End Sub
    Private Sub uiZGphContextMenuSetLineTypeStep_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LineType = Utilities.ZGphUtils.Line.LineType.Step
        SetLineType(LineType)
    End Sub
    ''' <summary>
    ''' Applies the style to every curve from GetCurveList(uiGph, True), then redraws once.
    ''' </summary>
    Private Sub SetLineType(ByVal ltype As Utilities.ZGphUtils.Line.LineType)
        For Each c As ZedGraph.CurveItem In Utilities.ZGphUtils.GetCurveList(uiGph, True)
            Utilities.ZGphUtils.Line.SetType(uiGph, c, ltype)
        Next
        Utilities.ZGphUtils.Refresh(uiGph)
    End Sub
    Private Sub uiZGphContextMenuShowCursors_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Flips the field directly instead of going through the ShowCursors setter, updates the
        ' check mark and applies the change before raising ShowCursorStateChanged.
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        _showCursors = Not _showCursors
        item.Checked = _showCursors

        ShowCursorsOnControl(item.Checked)
        RaiseEvent ShowCursorStateChanged()
    End Sub
    Private Sub uiZGphContextMenuToggleDarkBackgound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' White switches to dark, and any other fill switches to light.
        If uiGph.GraphPane.Fill.Color = Color.White Then
            SetBackgroundColorDark()
        Else
            SetBackgroundColorLight()
        End If
    End Sub
    Private Sub uiZGphContextMenuGotoCursor1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GotoCursor(_CURSOR1NAME)
    End Sub

    Private Sub uiZGphContextMenuGotoCursor2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GotoCursor(_CURSOR2NAME)
    End Sub

    Private Sub uiZGphContextMenuMoveCursor1IntoView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveCursorIntoView(_CURSOR1NAME)
    End Sub

    Private Sub uiZGphContextMenuMoveCursor2IntoView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveCursorIntoView(_CURSOR2NAME)
    End Sub
    Private Sub uiZGphContextMenuDisplayDataPoints_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        _displayDataPoints = Not _displayDataPoints
        item.Checked = _displayDataPoints

        DisplayDataPointsOnGraph(item.Checked)
    End Sub
    Private Sub uiZGphContextMenuShowGridLines_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        _showGridLines = Not _showGridLines
        item.Checked = _showGridLines
        ShowGridLinesOnGraph(item.Checked)
    End Sub
    Private Sub uiZGphContextMenuExportData_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim handled As Boolean = False
        ' Listeners get the first chance to export; the dialog runs only if none of them set
        ' handled.
        RaiseEvent ExportData(Me, handled)
        If handled = False Then
            Using sdf As New System.Windows.Forms.SaveFileDialog
                With sdf
                    ' The filter is built from two localized strings joined together; the first
                    ' ends with a bar so the pair forms one valid filter list.
                    .Filter = MLString.ml_string(332, "Text files (*.txt)|*.txt|") & MLString.ml_string(341, "All files|*.*")
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Only the curve named curve is written, using the ExportXfmt and
                        ' ExportYfmt patterns.
                        Utilities.ZGphUtils.ExportPoints(uiGph, .FileName, Me.ExportXfmt, ExportYfmt, _CURVENAME)
                    End If
                End With
            End Using
        End If
    End Sub
    Private Sub uiZGphContextMenuShowPointValues_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Flips the field and pushes it into ZedGraph.
        _ShowPointValues = Not _ShowPointValues
        uiGph.IsShowPointValues = _ShowPointValues

    End Sub

    Private Sub uiZGphContextMenuXAxisAutoFit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        XAxisAutoFit()
    End Sub

    Private Sub uiZGphContextMenuSetXScale_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The X and Y menu entries differ only in the second argument (0 here, 1 for Y); the
        ' cursors are then restretched in case the Y range changed.
        Utilities.ZGphUtils.SetGraphScale(uiGph, 0, 0, 0, 0)
        ResizeCursor1()
        ResizeCursor2()

    End Sub

    Private Sub uiZGphContextMenuSetYScale_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Utilities.ZGphUtils.SetGraphScale(uiGph, 1, 0, 0, 0)
        ResizeCursor1()
        ResizeCursor2()

    End Sub

    Private Sub XAxisAutoFit()
        ' Sets the X axis from 0 to the largest final X found on any curve.
        Dim xmax As Single = GetMaxScrollX()
        Utilities.ZGphUtils.SetXMinMax(uiGph, 0, xmax)

    End Sub
    ''' <summary>
    ''' Reads only each curve's last point, so it gives the true maximum only when points are in
    ''' ascending X. Empty curves are skipped and 0 is returned if none have points; curves ending
    ''' at 12.5 and 40 give 40.
    ''' </summary>
    Private Function GetMaxScrollX() As Single
        Dim colc As List(Of ZedGraph.CurveItem) = Utilities.ZGphUtils.GetCurveList(uiGph, True)
        Dim retVal As Single = 0
        For Each c As ZedGraph.CurveItem In colc

            If c.Points.Count > 0 AndAlso CSng(c.Points(c.Points.Count - 1).X) > retVal Then
                retVal = CSng(c.Points(c.Points.Count - 1).X)
            End If

        Next

        Return retVal

    End Function

    ''' <summary>
    ''' Scrolls the X view to the cursor's X and then syncs its track bar; does nothing in real-time
    ''' mode.
    ''' </summary>
    Private Sub GotoCursor(ByVal cName As String)
        If _realTimeMode Then
            Exit Sub
        End If
        Dim xstart As Single = Utilities.ZGphUtils.GetCurveXStart(uiGph, cName)

        ZGphUtils.ScrollXIntoView(uiGph, xstart, 50)

        'this is called because if the user was currently out of range 
        'and had moved the cursor trackbar into range the sync function would have disabled it
        GetCursorTrackBar(cName).Enabled = True
        SyncCursorTrackBar(cName)
    End Sub
    ''' <summary>
    ''' Acts only when the cursor is out of view: the bar goes to half its maximum (5000 of 10000)
    ''' and the cursor is moved there, which puts it in the middle of the visible X range.
    ''' </summary>
    Private Sub MoveCursorIntoView(ByVal cName As String)
        If _realTimeMode Then
            Exit Sub
        End If
        Dim xstart As Single = Utilities.ZGphUtils.GetCurveXStart(uiGph, cName)
        If Not Utilities.ZGphUtils.IsXValueInView(uiGph, xstart) Then
            'set cursor to half way if not in view
            Dim xval As Single = GetCursorTrackBar(cName).Maximum * 0.5

            'set cursor
            GetCursorTrackBar(cName).Value = xval
            'this is called because if the user was currently out of range 
            'and had moved the cursor trackbar into range the sync function would have disabled it

            GetCursorTrackBar(cName).Enabled = True
            MoveCursor(cName, GetCursorTrackBar(cName).Value)
        End If
    End Sub
    ''' <summary>
    ''' Symbols are set per curve, with each curve's Tag used as its name. Hiding calls
    ''' HideAllSymbols on each pass through the loop.
    ''' </summary>
    Private Sub DisplayDataPointsOnGraph(ByVal display As Boolean)
        Dim colc As List(Of ZedGraph.CurveItem) = Utilities.ZGphUtils.GetCurveList(uiGph, True)
        For Each c As ZedGraph.CurveItem In colc
            If display Then
                Utilities.ZGphUtils.Line.SetSymbol(uiGph, CStr(c.Tag), ZedGraph.SymbolType.Circle)
            Else
                Utilities.ZGphUtils.Line.HideAllSymbols(uiGph)
            End If
            Utilities.ZGphUtils.Line.Refresh(uiGph)
        Next
    End Sub
    Private Sub uiZoomReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiZoomReset.Click
        ' Sets X to 0 to DefaultWindowSize but leaves the zoom slider's value where it was.
        ZGphUtils.SetXMinMax(uiGph, 0, DefaultWindowSize)
        SyncCursors()
    End Sub
    Private Sub ShowGridLinesOnGraph(ByVal show As Boolean)
        Utilities.ZGphUtils.Line.ShowGridLines(uiGph, show)
    End Sub
    Private Sub ShowCursorsOnControl(ByVal show As Boolean)
        uiPanelCursor.Visible = show
        uiChangeCursorDisplay.Visible = show
        uiXCoord.Visible = show
        uiYCoord.Visible = show
        uidxCoord.Visible = show
        uidYCoord.Visible = show
        ' The bottom panel stays visible while the zoom panel is shown, even when the cursors are
        ' hidden.
        uiBottomPanel.Visible = show Or uiXZoomPanel.Visible

        If show = False Then
            RemoveCursors()

        Else
            InitCursors()
        End If
    End Sub
    ''' <summary>
    ''' Removes both cursor curves, parks and disables both bars, and hides every coordinate label.
    ''' </summary>
    Private Sub RemoveCursors()
        Utilities.ZGphUtils.RemoveCurve(uiGph, _CURSOR1NAME)
        Utilities.ZGphUtils.RemoveCurve(uiGph, _CURSOR2NAME)
        uiCursor1.Value = 0
        uiCursor2.Value = 0
        uiCursor1.Enabled = False
        uiCursor2.Enabled = False
        Utilities.ZGphUtils.Refresh(uiGph)
        uiChangeCursorDisplay.Visible = False
        'sets coordinates invisible
        uiXCoord.Visible = False
        uiYCoord.Visible = False
        uidxCoord.Visible = False
        uidYCoord.Visible = False

    End Sub
    ''' <summary>
    ''' Clamps a value into the inclusive range; 10400 with a range of 0 to 10000 gives 10000.
    ''' </summary>
    Private Function LimitValToRange(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        If val > max Then
            Return max
        ElseIf val < min Then
            Return min
        Else
            Return val
        End If
    End Function
    ''' <summary>
    ''' Returns False only in real-time mode. When the cursor's X is in view, the bar's value
    ''' becomes Maximum times the X ratio from GetXRectRatio (a ratio of 0.25 gives 2500). Otherwise
    ''' the bar is pinned to the end on the cursor's side.
    ''' </summary>
    Private Function SyncCursorTrackBar(ByVal cname As String) As Boolean
        'sync trackbar to cursor if within viewing range
        If _realTimeMode Then
            Return False
        End If

        Dim xstart As Single = Utilities.ZGphUtils.GetCurveXStart(uiGph, cname)

        If Utilities.ZGphUtils.IsXValueInView(uiGph, xstart) Then
            GetCursorTrackBar(cname).Enabled = True
            Dim rr As Single = Utilities.ZGphUtils.GetXRectRatio(uiGph, xstart)
            With GetCursorTrackBar(cname)
                ' The Single product is converted implicitly to the Integer Value, which rounds
                ' it.
                GetCursorTrackBar(cname).Value = .Maximum * rr
            End With
        Else
            With uiGph.GraphPane.XAxis.Scale
                'if out of range set the cursor trackbar
                'to the end of the track bar
                If xstart > .Max Then
                    GetCursorTrackBar(cname).Value = GetCursorTrackBar(cname).Maximum
                ElseIf xstart < .Min Then
                    GetCursorTrackBar(cname).Value = GetCursorTrackBar(cname).Minimum
                End If
            End With
        End If

        Return True
    End Function
    Private Function GetCursorTrackBar(ByVal sName As String) As TrackBar
        If sName = _CURSOR1NAME Then
            Return uiCursor1
        Else
            Return uiCursor2
        End If
    End Function
    ''' <summary>
    ''' Without a tick frequency, ticks are spaced at one hundredth of the range.
    ''' </summary>
    Private Sub InitTrackBar(ByVal tbCur As TrackBar, ByVal min As Integer, ByVal max As Integer, _
                             ByVal smallChange As Integer, ByVal largeChange As Integer, Optional ByVal tickFrequency As Integer = -1)
        With tbCur
            .Minimum = min
            .Maximum = max
            .SmallChange = smallChange
            .LargeChange = largeChange
            If tickFrequency < 0 Then
                .TickFrequency = CInt((.Maximum - .Minimum) / 100)
            Else
                .TickFrequency = tickFrequency
            End If
        End With
    End Sub
    Private Sub GraphScrollDone()
        SyncCursorTrackBar(_CURSOR1NAME)
        SyncCursorTrackBar(_CURSOR2NAME)
    End Sub
    ''' <summary>
    ''' Turns a bar position into a cursor X. The value over the maximum gives a ratio (2500 of
    ''' 10000 is 0.25), GetXBasedOnRectRatio maps the ratio to X, an optional snap follows, then
    ''' every point of the cursor curve moves to that X and the labels are updated. Errors are
    ''' logged.
    ''' </summary>
    Private Sub MoveCursor(ByVal cName As String, ByVal val As Integer)
        If _suspendEventProcessing Then Exit Sub
        Try
            Dim tb As TrackBar = GetCursorTrackBar(cName)
            Dim c As ZedGraph.CurveItem = GetCursorCurve(cName)
            If c Is Nothing Then Exit Sub
            Dim x As Single = 0
            ' VB's / operator divides as floating point, so the ratio is not truncated to 0.
            Dim rr As Single = tb.Value / tb.Maximum
            ' If the mapping returns False, x keeps its starting value of 0 and the cursor is
            ' drawn at X = 0.
            If Utilities.ZGphUtils.GetXBasedOnRectRatio(uiGph, rr, x) Then

                If SnapToDataPoint Then
                    x = Utilities.ZGphUtils.GetXSnapPoint(Utilities.ZGphUtils.ConvertPoints(c.Points), x, 0)

                    'suspend event processing in case more events are raised from setting the tb.value
                    Dim xrr As Single = ZGphUtils.GetXRectRatio(uiGph, x)
                    ' The flag brackets the write to tb.Value so that any MoveCursor call it
                    ' triggers returns at once.
                    _suspendEventProcessing = True
                    tb.Value = LimitValToRange(xrr * tb.Maximum, tb.Minimum, tb.Maximum)
                    _suspendEventProcessing = False
                End If

            End If

            ' Both points get the same X, so the cursor stays vertical.
            For i As Integer = 0 To c.Points.Count - 1
                c.Points(i).X = x
            Next
            Utilities.ZGphUtils.Refresh(uiGph)

            ShowCursorCoordinates(ActiveCurveName, cName, x)

        Catch ex As Exception
            log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the X and Y labels for the given cursor, tagged 1 or 2 by its name, then the dx and dy
    ''' labels from both cursors.
    ''' </summary>
    Private Sub ShowCursorCoordinates(ByVal curveName As String, ByVal cName As String, ByVal x As Single)
        Try
            Dim dxval As String, dyval As String, xval As String, yval As String
            dxval = String.Empty
            dyval = String.Empty
            xval = String.Empty
            yval = String.Empty
            ' IIf returns Object, which is implicitly converted to String here.
            Dim [cstr] As String = IIf(cName = _CURSOR1NAME, "1", "2")
            GetDataCoordinates(curveName, x, xval, yval)
            uiXCoord.Text = String.Format("X{0}:{1} ", [cstr], xval)
            uiYCoord.Text = String.Format("Y{0}:{1} ", [cstr], yval)
            GetDeltaCoordinates(dxval, dyval)
            uidxCoord.Text = "dx: " + dxval
            uidYCoord.Text = "dy: " + dyval
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    Private Function GetDefaultCurve() As ZedGraph.CurveItem
        Return Utilities.ZGphUtils.FindCurve(uiGph, _CURVENAME)

    End Function
    Private Function GetCursorCurve(ByVal name As String) As ZedGraph.CurveItem
        Return Utilities.ZGphUtils.FindCurve(uiGph, name)

    End Function

    ''' <summary>
    ''' Uses the named curve, or the default curve when the name is empty; if no curve is found, the
    ''' output strings keep whatever values they came in with.
    ''' </summary>
    Private Sub GetDataCoordinates(ByVal curveName As String, ByVal x As Single, ByRef xOut As String, ByRef yOut As String)
        Dim y As Single, xsub As Single, ysub As Single
        Dim index1 As Integer, index2 As Integer, indexout As Integer, iStatus As Integer
        indexout = -1
        Dim c As ZedGraph.CurveItem
        If curveName <> String.Empty Then
            c = Utilities.ZGphUtils.FindCurve(uiGph, curveName)
        Else
            c = GetDefaultCurve()
        End If
        If c IsNot Nothing Then
            xOut = FormatXNum(x)
            ' A status of 0 means x matched a point within a tolerance of 1e-9, and that point's Y
            ' is shown. Any other status interpolates Y between index1 and index2.
            Utilities.ZGphUtils.FindXInfo(Utilities.ZGphUtils.ConvertPoints(c.Points), x, _
                                xsub, ysub, index1, index2, iStatus, 0.000000001F)

            If iStatus = 0 Then
                indexout = index1
                yOut = String.Format(_YCURSORFORMAT, c.Points(indexout).Y)
            Else
                Utilities.ZGphUtils.InterpolateY(Utilities.ZGphUtils.ConvertPoints(c.Points), x, index1, index2, y)
                yOut = String.Format(_YCURSORFORMAT, y)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Each cursor's X comes from its first point, and its label strings are converted back to
    ''' Single. The deltas therefore use the rounded label values: with the pattern {0:0.000}, X
    ''' values 1.2344 and 1.2346 read as 1.234 and 1.235, so dx shows 0.0010.
    ''' </summary>
    Private Sub GetDeltaCoordinates(ByRef dxOut As String, ByRef dyOut As String)
        Dim x1 As Single = 0.0, x2 As Single = 0.0, y1 As Single = 0.0, y2 As Single = 0.0
        Dim xstrout As String = "0"
        Dim ystrout As String = "0"
        Dim c As ZedGraph.CurveItem = GetCursorCurve(_CURSOR1NAME)
        If c IsNot Nothing Then
            ' The output strings are reused for cursor 2, so when the active curve is missing both
            ' cursors keep the same values and both deltas are 0.
            GetDataCoordinates(ActiveCurveName, c.Points(0).X, xstrout, ystrout)
            x1 = xstrout
            y1 = ystrout
        End If

        c = GetCursorCurve(_CURSOR2NAME)
        If c IsNot Nothing Then
            GetDataCoordinates(ActiveCurveName, c.Points(0).X, xstrout, ystrout)
            x2 = xstrout
            y2 = ystrout
        End If

        ' Absolute differences make the deltas independent of which cursor is to the right.
        dxOut = String.Format(_DELTACURSORFORMAT, CSng(Math.Abs(x1 - x2)))
        dyOut = String.Format(_DELTACURSORFORMAT, CSng(Math.Abs(y1 - y2)))

    End Sub
    ''' <summary>
    ''' Both cursors are rebuilt from the same two points, at the X axis minimum and spanning the Y
    ''' scale, whatever the track bar positions are; SyncCursors is needed afterwards to line the
    ''' bars up.
    ''' </summary>
    Private Sub InitCursors()
        Utilities.ZGphUtils.RemoveCurve(uiGph, _CURSOR1NAME)
        Utilities.ZGphUtils.RemoveCurve(uiGph, _CURSOR2NAME)

        If ShowCursors Then
            Dim pl As New List(Of Utilities.ZGphPoint)
            pl.Add(New Utilities.ZGphPoint(uiGph.GraphPane.XAxis.Scale.Min, uiGph.GraphPane.YAxis.Scale.Min))
            pl.Add(New Utilities.ZGphPoint(uiGph.GraphPane.XAxis.Scale.Min, uiGph.GraphPane.YAxis.Scale.Max))

            Utilities.ZGphUtils.Line.Show(uiGph, pl, Cursor1Color, _CURSOR1NAME, "")
            Utilities.ZGphUtils.Line.Show(uiGph, pl, Cursor2Color, _CURSOR2NAME, "")
            'enable track bars
            uiCursor1.Enabled = True
            uiCursor2.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Recolors C1, and C2 only when C1 exists.
    ''' </summary>
    Private Sub RefreshCursor()
        Dim c As ZedGraph.CurveItem = Utilities.ZGphUtils.FindCurve(uiGph, _CURSOR1NAME)
        If c IsNot Nothing Then
            c.Color = Cursor1Color

            c = Utilities.ZGphUtils.FindCurve(uiGph, _CURSOR2NAME)
            If c IsNot Nothing Then
                c.Color = Cursor2Color
            End If
        End If
    End Sub
    ''' <summary>
    ''' The value is set to 0 before the range is set; 0 lies inside both the old and the new range,
    ''' so this does not throw.
    ''' </summary>
    Private Sub InitZoom()
        uiXZoom.Value = 0
        uiXZoom.Minimum = 0
        uiXZoom.Maximum = 100
    End Sub
    ''' <summary>
    ''' With slider value v, ratio is v/100. Only v = 0 gives a ratio times 100 below 1, which
    ''' selects DefaultWindowSize; v = 50 with ZoomXMax 1000 shows 0 to 500. The view is then
    ''' redrawn, the cursors are re-synced and XZoomChanged is raised.
    ''' </summary>
    Private Sub UpdateZoom()
        Dim ratio As Single = uiXZoom.Value / 100

        If ratio * 100 < 1 Then
            Utilities.ZGphUtils.SetXMinMax(uiGph, 0, DefaultWindowSize)
        Else
            Utilities.ZGphUtils.SetXMinMax(uiGph, 0, ZoomXMax * ratio)
        End If
        Utilities.ZGphUtils.Refresh(uiGph)
        SyncCursors()
        RaiseEvent XZoomChanged()
    End Sub
    Private Sub uiXZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiXZoom.Scroll
        UpdateZoom()
    End Sub
    ''' <summary>
    ''' A mouse zoom changes the X range, so both bars are re-synced to their cursors.
    ''' </summary>
    Private Sub ZoomEvents(sender As ZedGraph.ZedGraphControl, oldstate As ZedGraph.ZoomState, newstate As ZedGraph.ZoomState) Handles uiGph.ZoomEvent
        SyncCursors()
    End Sub
    Private Sub ResizeCtrl(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Every resize of the control realigns the cursor panel and re-syncs and restretches the
        ' cursors.
        uiGph_Resize(Nothing, Nothing)
    End Sub
    Private Sub uiChangeCursorDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiChangeCursorDisplay.Click
        ' Moving the other cursor to its current bar value rewrites the coordinate labels for that
        ' cursor before the display number is switched.
        If _cursorDisplayNum = 1 Then
            'switch to cursor 2
            MoveCursor(_CURSOR2NAME, uiCursor2.Value)
            _cursorDisplayNum = 2
        Else
            'switch to cursor 1
            MoveCursor(_CURSOR1NAME, uiCursor1.Value)
            _cursorDisplayNum = 1
        End If
    End Sub
    Private Sub uiGph_ScrollEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles uiGph.ScrollEvent
        ' Forwards the chart's scroll events to the host unchanged.
        RaiseEvent GraphScrolled(e)
    End Sub
#End Region

End Class
