' Draws several data channels stacked vertically on one ZedGraph chart. Each channel has a label
' beside it, and the control also provides two vertical cursor lines moved by horizontal track
' bars, a selected line moved by a vertical track bar, and an optional trigger marker. Callers
' call Initialize, add data with AddLine and AddPts, then call ShowData; LoadInitialDataSet then
' lays the channels out once, scales them, creates labels and picks an initial selection and
' cursors. After a scroll, a resize or an option change, the Sync methods move the track bars and
' labels to match the chart's current axis range. GraphOptions changes arrive through
' OptionChanged and are routed to the matching update. Cleanup may run twice, once from
' FormClosing and once from Disposed; the GraphPane check at its start makes the second call
' return at once.
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraEditors

Partial Friend Class GphChannelUC
    Inherits System.Windows.Forms.UserControl
    Implements IGphChannel

#Region "Local Declarations"

    ''' <summary>
    ''' Vertical layout in Y-axis units. The first channel starts InitOffset below the top, later
    ''' channels sit LineSpacing apart and each is scaled to about LineSize tall. WindowSize is the
    ''' visible Y span and MaxSize is the full scrollable height.
    ''' </summary>
    Private Class YAxisSettings
        Public InitOffset As Integer = 10
        Public LineSpacing As Integer = 20
        ''' <summary>
        ''' Field initializers run in order, so this is 20 / 2 = 10. A later change to LineSpacing
        ''' does not update it.
        ''' </summary>
        Public LineSize As Integer = CInt(LineSpacing / 2)
        Public WindowSize As Integer = 200
        Public MaxSize As Integer = WindowSize
        Public DefaultYFormat As String = "{0:0.0000##}"

        ''' <summary>
        ''' Works out the height that all channels need and stores it in MaxSize as a side effect.
        ''' With 3 lines: 10 + 60 + 30 = 100, which is below 200, so MaxSize stays 200. With 15
        ''' lines: 10 + 300 + 150 = 460.
        ''' </summary>
        Public Function GetMaxSize(ByVal lineCount As Integer) As Integer

            Dim yMax As Integer = Me.InitOffset + (Me.LineSpacing * lineCount) + (Me.LineSize * lineCount)

            If yMax < Me.WindowSize Then
                MaxSize = WindowSize
            Else
                MaxSize = yMax
            End If

            Return MaxSize
        End Function
    End Class

    ''' <summary>
    ''' MaxSize is replaced in Initialize by the WindowSize option and becomes the range of the
    ''' cursor track bars and of the horizontal scroll. MinWindowSize is the smallest visible X
    ''' width, in milliseconds, that SetWindowSize and XAxisAutoFit allow.
    ''' </summary>
    Private Class XAxisSettings
        Public MaxSize As Integer = 9999
        Public MinWindowSize As Integer = 1

    End Class

    ''' <summary>
    ''' Labels are placed 16 px from the left of the label panel and stop 10 px short of its right
    ''' edge. ResizeLabels stops resizing once the panel is narrower than Left + 12.
    ''' </summary>
    Private Const _LBLPANELLEFTMARGIN As Integer = 16
    Private Const _LBLPANELRIGHTMARGIN As Integer = 10
    Private Const _MINLBLWIDTH As Integer = 12

    ''' <summary>
    ''' The label panel is switched between these two widths by the collapse and expand buttons.
    ''' </summary>
    Private Const _LABELPANELSMALLWIDTH As Integer = 16

    Private Const _LABELPANELLARGEWIDTH As Integer = 100

    ''' <summary>
    ''' Tags of the cursor curves inside the graph. FindCurve and IsLine match on them, and
    ''' CursorNameToInt reads the digit after the "C".
    ''' </summary>
    Private Const _C1NAME As String = "C1"
    Private Const _C2NAME As String = "C2"
    ''' <summary>
    ''' Tag of the trigger line and of its text markers. IsLine leaves curves with this tag out of
    ''' the channel lines.
    ''' </summary>
    Private Const TRIGGER_POSITION_NAME As String = "Trigger1"
    Private Const TRIGGER_POSITION_NAME2 As String = "Trigger1"

    ''' <summary>
    ''' AlignTBWithGraph uses these pads so the track bar thumbs line up with the chart rectangle.
    ''' Each bar starts 10 px before the chart edge and is 15 px longer than the chart.
    ''' </summary>
    Private Const _TBSTARTPAD As Integer = 10
    Private Const _TBENDPAD As Integer = 15

    ''' <summary>
    ''' When the splitter is at or left of this X, the cursor names are shortened. SetCursor1 and
    ''' SetCursor2 reset it to the wider of the two cursor labels.
    ''' </summary>
    Private splitterSwitchX As Integer = 105

    ''' <summary>
    ''' Holds the data model for every channel. Cleanup sets this field to Nothing, so after Cleanup
    ''' CurveList returns Nothing.
    ''' </summary>
    Private _curveList As New CurveCollection

    ''' <summary>
    ''' Declared WithEvents so that _options_OptionChanged receives each option change.
    ''' </summary>
    Private WithEvents _options As New GraphOptions

    Private _startDate As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' Sample interval in milliseconds, read from the SampleRate option in Initialize. It is used
    ''' for the data end date and for the trigger line's X position.
    ''' </summary>
    Private _sampleRate As Single = 1
    ''' <summary>
    ''' Last point worked out for each cursor by ShowCursorCoordinates. CalcDeltaCoordinates
    ''' subtracts these to get the cursor deltas.
    ''' </summary>
    Private _c1Point As New ZGphPoint(0, 0)
    Private _c2Point As New ZGphPoint(0, 0)

    Private ReadOnly _ySettings As New YAxisSettings
    Private ReadOnly _xSettings As New XAxisSettings

#End Region

#Region "Class Interface And Dereference"


#Region "Construction and Destruction"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Cleanup can also run from FormClosing; a second pass finds the pane gone and does nothing.
    ''' </summary>
    Private Sub GphChannelUC_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Using log.VerboseCall()
            Cleanup()
        End Using 'log
    End Sub
    Private Sub Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Added here when the control loads and removed in Cleanup, so the menu is rebuilt each
        ' time it opens while the control is alive.
        AddHandler uiGph.ContextMenuBuilder, AddressOf uiGph_ContextMenuBuilder
    End Sub

#End Region
    Public Sub Initialize()
        ' Must run before data is shown. It formats the pane, turns off automatic axis ranges so
        ' the layout code owns both scales, and sets the X range to the WindowSize option.
        Using log.VerboseCall()
            ZGphUtils.FormatGraph(uiGph, CType(Options.Value(GraphOption.BackgroundColor, Nothing), Color), AddressOf StyleGraph)
            ZGphUtils.SetAutoXMinMax(uiGph, False)
            ZGphUtils.SetAutoYMinMax(uiGph, False)
            ' Before any data is loaded MaxSize still equals WindowSize, so this sets Y max to Y
            ' min + 200.
            SetGridHeight(_ySettings.MaxSize.ToString)
            ZGphUtils.SetXMinMax(uiGph, 0, Options.ValueInteger(GraphOption.WindowSize, 0))
            _sampleRate = CSng(CType(Options.Value(GraphOption.SampleRate, Nothing), TimeSpan).TotalMilliseconds)
            ' The window size, taken as an integer, sets the cursor track bar range and, in
            ' LoadInitialDataSet, the horizontal scroll range.
            _xSettings.MaxSize = Options.ValueInteger(GraphOption.WindowSize, 0)

            'Hides the selected label which should not be visible at initialization
            uiSelLabel.Top = -50
            ' ProcessAllOptions applies options that were set before the graph existed.
            ' InitializeWindowSize adds menu items and handlers, so a second call to Initialize
            ' would add duplicates.
            ProcessAllOptions()
            InitializeWindowSize()
        End Using 'log
    End Sub

#Region "Dispose"
    Private Sub ClearLabels()
        ' Walks the panel's children from last to first and collects the channel labels, unhooking
        ' each double-click handler. Removal and disposal happen in a second loop, so the Controls
        ' collection is not changed while it is being indexed. Controls that are not labels stay
        ' in the panel.
        Dim ctlsToRemove As New List(Of Control)
        Dim ctlIdx As Integer
        Dim ctl As Control
        Dim id As Integer

        'Dispose labels
        For ctlIdx = uiLabels.Controls.Count - 1 To 0 Step -1
            ctl = uiLabels.Controls.Item(ctlIdx)

            If IsLabel(ctl, id) Then
                Dim lbl As GphChannelLabel = CType(ctl, GphChannelLabel)
                ctlsToRemove.Add(lbl)
                RemoveHandler lbl.LabelDblClick, AddressOf Label_DoubleClick
            End If
        Next

        Dim c As Control
        For Each c In ctlsToRemove
            uiLabels.Controls.Remove(c)
            c.Dispose()
        Next
        ctlsToRemove.Clear()
    End Sub

    Private Sub Cleanup()
        ' Order matters here: labels and the menu handler go first, then the graph data, the
        ' model, the menus and the pane. Exceptions are logged rather than thrown, because this
        ' also runs during Disposed.
        Using log.VerboseCall()
            Try
                ' A first pass (FormClosing) already emptied the graph and set GraphPane to Nothing.
                If uiGph.GraphPane Is Nothing Then Return
                ClearLabels()
                RemoveHandler uiGph.ContextMenuBuilder, AddressOf uiGph_ContextMenuBuilder

                ZGphUtils.Clear(uiGph, False, False)
                CurveList.ClearData()
                ' From here on CurveList is Nothing, so methods that use the model must not run
                ' after Cleanup.
                _curveList = Nothing

                'Clear/dispose of menus
                ZGphUtils.Menu.RemoveContextMenu(_gphContextMenu)
                If _labelContextMenu IsNot Nothing Then
                    _labelContextMenu.Dispose()
                    _labelContextMenu = Nothing
                End If
                If _gphContextMenu IsNot Nothing Then
                    _gphContextMenu.Dispose()
                    _gphContextMenu = Nothing
                End If
                'Clean out zedgraph manually because we seem to be holding a
                'reference to some of the objects.
                If uiGph.GraphPane IsNot Nothing Then
                    uiGph.GraphPane.CurveList.Clear()
                    uiGph.GraphPane.CurveList = Nothing
                    uiGph.Dispose()
                    uiGph.GraphPane = Nothing
                    GC.Collect()
                End If

                'remove event handlers
                For Each wszItem As ToolStripItem In uiWindowSize.DropDownItems
                    RemoveHandler wszItem.Click, AddressOf WindowSize_Click
                Next

            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using 'log
    End Sub
#End Region

#End Region

    Public ReadOnly Property CurveList() As CurveCollection
        Get
            Return _curveList
        End Get
    End Property

    ''' <summary>
    ''' Exposes the same collection to callers of IGphChannel through the IGphLines view.
    ''' </summary>
    Private Function Lines() As IGphLines Implements IGphChannel.Lines
        Return CurveList
    End Function

#Region "Properties"
    Public Property RealTimeMode() As Boolean
        Get
            Return _RealTimeMode
        End Get
        Set(ByVal value As Boolean)
            _RealTimeMode = value
        End Set
    End Property
    Private _RealTimeMode As Boolean = False

    Public Property RealTimeSampleSize() As Integer
        Get
            Return _RealTimeSampleSize
        End Get
        Set(ByVal value As Integer)
            _RealTimeSampleSize = value
        End Set
    End Property
    Private _RealTimeSampleSize As Integer = 1

    ''' <summary>
    ''' MoveCursor returns at once while this is True. MoveCursor also sets it itself around its own
    ''' track bar update.
    ''' </summary>
    Public Property SuspendEventProcessing() As Boolean
        Get
            Return _SuspendEventProcessing
        End Get
        Set(ByVal value As Boolean)
            _SuspendEventProcessing = value
        End Set
    End Property
    Private _SuspendEventProcessing As Boolean = False

#End Region 'Properties

#Region "Child Control Properites"
    Public ReadOnly Property GraphControl() As ZedGraphControl
        Get
            Return uiGph
        End Get
    End Property

    Friend ReadOnly Property Options() As GraphOptions
        Get
            Return _options
        End Get
    End Property
#End Region 'Child Control Properites

#Region "Events"
    Public Event Close()
    Public Event StartEndDateChanged(ByVal dtStart As DateTime, ByVal dtEnd As DateTime)
    Public Event XAxisChanged(ByVal min As Single, ByVal max As Single)
    Public Event GridHeightChanged(ByVal hgt As Integer)
    Public Event SelLineChanged(ByVal idx As Integer, ByVal id As Integer, ByVal name As String)
    Public Event RefreshGraph()
    Public Event GraphCleared()
    Public Event ZoomAllStateChanged(ByVal chk As Boolean)
    Public Event ScaleChannelsIndependentlyChanged(ByVal chk As Boolean)
#End Region
#Region "Event Declarations"
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.GphChannelUC")

#End Region

    ''' <summary>
    ''' When True, a resize of the graph does not raise RefreshGraph.
    ''' </summary>
    Public Property IgnoreResize() As Boolean
        Get
            Return _IgnoreResize
        End Get
        Set(ByVal value As Boolean)
            _IgnoreResize = value
        End Set
    End Property
    Private _IgnoreResize As Boolean

#Region "Group Of Reasonable Methods"
#Region "Control Event Handlers"

    Private Sub uiGph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiGph.Resize
        ' The host is asked to redraw because the chart rectangle, and with it the track bar
        ' alignment and the label pixel positions, changes with the size.
        If Not IgnoreResize Then RaiseEvent RefreshGraph()
    End Sub

    Private Sub uiC1Label_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiC1Label.DoubleClick
        ' Double-clicking a cursor's name label brings that cursor back into view if it has
        ' scrolled off.
        MoveCursorIntoView(_C1NAME)
    End Sub

    Private Sub uiC2Label_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiC2Label.DoubleClick
        MoveCursorIntoView(_C2NAME)
    End Sub
#End Region
#Region "Methods"

    'When changing to a theme other than the default the axis color comes up invisible on
    'mouseover because its set to the font color.  I think this is a known problem
    'with ZG.  
    Private Function StyleGraph(ByVal gphPane As GraphPane) As GraphPane

        ' Every axis, tick, grid line and border takes the inverse of the pane fill color, so they
        ' contrast with whatever background FormatGraph applied. Y scale labels are hidden because
        ' Y values here are layout offsets, not data. The grid lines on both axes follow the
        ' XAxisGridVisible option.
        With gphPane
            Dim clrBack As Color = gphPane.Fill.Color

            .Title.IsVisible = False
            .Legend.IsVisible = False
            .Chart.Fill.IsVisible = False
            .XAxis.Title.IsVisible = False
            .YAxis.Title.IsVisible = False
            .YAxis.Scale.IsVisible = False
            .XAxis.Color = ZGphUtils.InvertColor(clrBack)
            .YAxis.Color = ZGphUtils.InvertColor(clrBack)
            .XAxis.Scale.IsPreventLabelOverlap = True
            .XAxis.Scale.FontSpec.FontColor = ZGphUtils.InvertColor(clrBack)
            .YAxis.Scale.FontSpec.FontColor = ZGphUtils.InvertColor(clrBack)
            .Chart.Border.Color = ZGphUtils.InvertColor(clrBack)
            ' Tick text uses a fixed 12-point size, and IsFontsScaled is False, so the text does
            ' not grow or shrink with the pane.
            .XAxis.Scale.FontSpec.Size = 12
            .IsFontsScaled = False


            .XAxis.MajorGrid.IsVisible = Convert.ToBoolean(Options.ValueInteger(GraphOption.XAxisGridVisible, 0))
            .XAxis.MinorGrid.IsVisible = Convert.ToBoolean(Options.ValueInteger(GraphOption.XAxisGridVisible, 0))

            .XAxis.MajorGrid.Color = ZGphUtils.InvertColor(clrBack)
            .XAxis.MinorGrid.Color = ZGphUtils.InvertColor(clrBack)
            .XAxis.MinorTic.Color = ZGphUtils.InvertColor(clrBack)
            .YAxis.MajorGrid.Color = ZGphUtils.InvertColor(clrBack)
            .YAxis.MinorGrid.Color = ZGphUtils.InvertColor(clrBack)

            .YAxis.MajorGrid.IsVisible = Convert.ToBoolean(Options.ValueInteger(GraphOption.XAxisGridVisible, 0))
            .YAxis.MinorGrid.IsVisible = Convert.ToBoolean(Options.ValueInteger(GraphOption.XAxisGridVisible, 0))

            .YAxis.MajorTic.Color = ZGphUtils.InvertColor(clrBack)
            .YAxis.MinorTic.Color = ZGphUtils.InvertColor(clrBack)

        End With 'gphPane

        Return gphPane
    End Function
    Private Sub uiGph_ScrollDoneEvent(ByVal sender As ZedGraphControl, ByVal scrollBar As ScrollBar, ByVal oldState As ZoomState, ByVal newState As ZoomState) Handles uiGph.ScrollDoneEvent
        ' The scroll changes which values are in view, so the track bars and labels are brought
        ' back in line before the host is told the new X range.
        GraphScrollDone()
        RaiseEvent XAxisChanged(CType(uiGph.GraphPane.XAxis.Scale.Min, Single), CType(uiGph.GraphPane.XAxis.Scale.Max, Single))
    End Sub
    ''' <summary>
    ''' Each track bar and label position depends on the current axis range. Running this after a
    ''' scroll keeps them over the lines they belong to.
    ''' </summary>
    Private Sub GraphScrollDone()
        'Keeps the slider bar control in sync with the selection line
        SyncSelItemTrackBar()
        'Keeps the labels in sync with the selection lines
        SyncAllLabelPositionsWithLines()

        SyncCursorTrackBar(_C1NAME)
        SyncCursorTrackBar(_C2NAME)
    End Sub
    'Used to determine where the cursor timeline actually is
    Private Sub AlignTBWithGraph()
        ' The track bar panel first takes the graph's left edge and width. Then the cursor bars
        ' are stretched across the chart rectangle horizontally and the vertical bar across it
        ' vertically. For example, a chart rectangle with left 60 and width 500 puts each cursor
        ' bar at X 50 with width 515.
        uiTBPanel.Left = uiGph.Left
        uiTBPanel.Width = uiGph.Width

        Dim x As Single
        Dim w As Single
        Dim y As Single
        Dim h As Single

        With uiGph
            x = .GraphPane.Chart.Rect.Left
            w = .GraphPane.Chart.Rect.Width
            ' The vertical bar is placed in the parent's coordinates while the chart rectangle is
            ' relative to uiGph, so the graph's own Y location is added.
            y = .Location.Y + .GraphPane.Chart.Rect.Top
            h = .GraphPane.Chart.Rect.Height
        End With 'uiGph

        ' The Begin and End calls save each bar's Enabled state, enable the bar while it is moved
        ' and sized, then put the saved state back.
        Me.BeginCursorAction()
        Me.BeginVScrollAction()

        uiTBCursor1.Location = New Point(CType(x - _TBSTARTPAD, Integer), uiTBCursor1.Location.Y)
        uiTBCursor1.Width = CType(w + _TBENDPAD, Integer)

        uiTBCursor2.Location = New Point(CType(x - _TBSTARTPAD, Integer), uiTBCursor2.Location.Y)
        uiTBCursor2.Width = CType(w + _TBENDPAD, Integer)

        uiTBVScroll.Location = New Point(uiTBVScroll.Location.X, CType(y - _TBSTARTPAD, Integer))
        uiTBVScroll.Height = CType(h + _TBENDPAD, Integer)


        Me.EndCursorAction()
        Me.EndVScrollAction()
    End Sub
    Private _gphContextMenu As ContextMenuStrip
    Private Sub uiGph_ContextMenuBuilder(ByVal control As ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraphControl.ContextMenuObjectState)

        ' ZedGraph builds a new strip every time the menu opens. The latest one is kept so Cleanup
        ' can remove and dispose it.
        _gphContextMenu = menuStrip

        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)

        ' Three of ZedGraph's built-in entries are removed before the control's own cursor,
        ' selection and scaling commands are added.
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "unzoom")
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "undo_all")


        ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(160, "Goto Cursor 1"), AddressOf evtGotoCursor1, 0, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(161, "Goto Cursor 2"), AddressOf evtGotoCursor2, 1, False)
        ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(162, "Move Cursor 1 Into View"), AddressOf evtMoveCursor1IntoView, 2, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(163, "Move Cursor 2 Into View"), AddressOf evtMoveCursor2IntoView, 3, False)
        ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(164, "Goto Selected Item"), AddressOf evtGotoSelectedItem, 4, False)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(165, "Move Selected Item Into View"), AddressOf evtMoveSelectedItemIntoView, 5, False)

        ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(254, "Set All Channels To Default Vertical Scale"), AddressOf evtSetAllChannelsDefaultVerticalScale, 6, False)

        ' The checked state of the last two entries is read from the options each time the menu is
        ' built, so it follows any change made elsewhere.
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(32, "Zoom All Channels"), AddressOf evtSetZoomAllChannelsOption, 7, Options.IsTrue(GraphOption.ZoomAllChannels, False))
        ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(33, "Scale Channels Independently"), AddressOf evtScaleAllChannelsIndependently, 8, Options.IsTrue(GraphOption.ScaleLinesIndependently, False))


    End Sub
    Private Sub ShowCursorCoordinates(ByVal cName As String, ByVal x As Single)
        ' Finds the line bound to the named cursor; -1 means no line is bound and nothing is
        ' shown. The worked-out point is stored in _c1Point or _c2Point, and the delta fields are
        ' then refreshed from both stored points.
        Try

            Dim lblX As ToolStripStatusLabel
            Dim lblY As ToolStripStatusLabel
            Dim xOut As String = String.Empty
            Dim yOut As String = String.Empty
            Dim id As Integer

            Select Case cName
                Case _C1NAME
                    lblX = uiTSC1XVal
                    lblY = uiTSC1YVal
                    id = CurveList.GetCursor1Id()
                    If id = -1 Then Exit Sub
                    _c1Point = GetCoordinates(x, id, xOut, yOut)
                Case _C2NAME
                    lblX = uiTSC2XVal
                    lblY = uiTSC2YVal
                    id = CurveList.GetCursor2Id()
                    If id = -1 Then Exit Sub
                    _c2Point = GetCoordinates(x, id, xOut, yOut)
                Case Else
                    Exit Sub
            End Select

            If id = -1 Then Exit Sub

            lblX.Text = xOut
            lblY.Text = yOut

            Dim dxOut As String = String.Empty
            Dim dyOut As String = String.Empty

            CalcDeltaCoordinates(dxOut, dyOut)
            uiTSdXVal.Text = dxOut
            uiTSdYVal.Text = dyOut
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    'Returns the actual values from the curve by ID, finds the point at X
    Private Function GetCoordinates(ByVal x As Single, ByVal lineID As Integer, ByRef xOut As String, ByRef yOut As String) As ZGphPoint
        ' Formats X as a date (start time plus x milliseconds) or as a number. It then finds the
        ' bound curve's points around x within a tolerance of 1e-9. An exact hit reads Y from that
        ' point; otherwise Y is interpolated between the two neighbours p1 and p2. lineID is used
        ' as the index into CurveList.
        Dim dtStartDate As DateTime
        Try
            ' If the stored start time cannot be cast to DateTime, the current time is used
            ' instead.
            dtStartDate = CType(Options.Value(GraphOption.DataStartDateTime, DateTime.Now), DateTime)
        Catch ex As Exception
            dtStartDate = DateTime.Now
        End Try


        If Options.IsTrue(GraphOption.XAxisShowDates, False) Then
            xOut = dtStartDate.AddMilliseconds(x).ToString("G")
        Else
            xOut = FormatXNum(x)
        End If

        Dim crv As Curve = CurveList.ElementAtOrDefault(lineID)

        Dim y1 As Single
        Dim x1 As Single
        Dim x2 As Single
        Dim p1 As Integer
        Dim p2 As Integer
        Dim nPtAction As Integer
        Dim iPtAction As Integer = -1
        Call ZGphUtils.FindXInfo(crv.Points, x, x1, x2, p1, p2, nPtAction, 1.0E-09F)
        If (nPtAction = 0) Then ' value is exact
            iPtAction = p1
            yOut = crv.Points.Item(iPtAction).Y.ToString()
            Return New ZGphPoint(x, crv.Points.Item(iPtAction).Y)
        Else
            Call ZGphUtils.InterpolateY(crv.Points, x, p1, p2, y1)
            yOut = y1.ToString
            Return New ZGphPoint(x1, y1)
        End If
    End Function
    'Calcs the delta between c1 and c2
    Private Sub CalcDeltaCoordinates(ByRef dxOut As String, ByRef dyOut As String)

        ' Fills the outputs only when both cursors are bound; otherwise they keep the values the
        ' caller passed in. And, not AndAlso, is used so both ids are looked up. The inputs are
        ' the points last stored by ShowCursorCoordinates. In date mode, cursors 1500 ms apart
        ' give "00:00:01.5000000"; otherwise FormatXNum gives "1.50 s".
        Dim c1Id As Integer
        Dim c2Id As Integer
        Dim dtStartDate As DateTime

        If CurveList.HasCursor1(c1Id) And CurveList.HasCursor2(c2Id) Then

            If Options.IsTrue(GraphOption.XAxisShowDates, False) = True Then
                dtStartDate = CType(Options.Value(GraphOption.DataStartDateTime, DateTime.Now), DateTime)
                Dim c1Time As DateTime = dtStartDate.AddMilliseconds(_c1Point.X)
                Dim c2Time As DateTime = dtStartDate.AddMilliseconds(_c2Point.X)
                Dim dt As TimeSpan = (c1Time - c2Time).Duration

                dxOut = dt.ToString

            Else
                dxOut = FormatXNum(Math.Abs(_c1Point.X - _c2Point.X))

            End If

            dyOut = Math.Abs(_c1Point.Y - _c2Point.Y).ToString

        End If

    End Sub
    Private Sub SetGridScrollHeight(ByVal shgt As String, Optional ByVal refreshGph As Boolean = False)

        If shgt.Trim <> String.Empty AndAlso IsNumeric(shgt) Then
            Dim hgt As Integer
            If Integer.TryParse(shgt, hgt) Then

                If hgt <= _ySettings.WindowSize Then
                    RaiseEvent GridHeightChanged(_ySettings.WindowSize)
                    Return
                End If

                Options.SetOption(GraphOption.GridHeight, hgt)

                'Setup the Vscroll for a windowsize and maxheight
                ZGphUtils.InitVScroll(uiGph, 0, hgt)
                InitTrackBar(uiTBVScroll, 0, _ySettings.WindowSize, 1, 5, 10)

                If uiTBCursor1.Enabled Then SetCursorHeight(_C1NAME, hgt)
                If uiTBCursor2.Enabled Then SetCursorHeight(_C2NAME, hgt)

                Dim maxCurveValue As Single
                ' Picks the visible window. With the first line at 450, the value is 440 and the
                ' view becomes 240..440. With the first line at 150, 140 − 200 is below zero, so
                ' for a height of 500 the view becomes 300..500.
                maxCurveValue = CurveList.FindFirstLineYValue - 10

                ' Either show the maxCurveValue - _ySettings.WindowSize or the grid height - _ySettings.WindowSize. We need to show the maxCurveValue
                ' if the lines are too high.
                If maxCurveValue - _ySettings.WindowSize > 0 Then
                    ZGphUtils.SetYMinMax(uiGph, maxCurveValue - _ySettings.WindowSize, maxCurveValue)
                Else
                    ZGphUtils.SetYMinMax(uiGph, hgt - _ySettings.WindowSize, hgt)
                End If

                ZGphUtils.Line.Refresh(uiGph)
                'Resets all the line elements in case they have moved out of view
                ZGphUtils.Refresh(uiGph)

                RaiseEvent GridHeightChanged(hgt)

                If refreshGph Then
                    RaiseEvent RefreshGraph()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only moves Y max to Y min + hgt and redraws the enabled cursors. Unlike SetGridScrollHeight,
    ''' it leaves the scroll range and the stored option alone.
    ''' </summary>
    Private Sub SetGridHeight(ByVal hgt As String)
        Dim ghgt As Integer
        If hgt <> String.Empty AndAlso Integer.TryParse(hgt, ghgt) Then
            uiGph.GraphPane.YAxis.Scale.Max = uiGph.GraphPane.YAxis.Scale.Min + ghgt

            If uiTBCursor1.Enabled Then SetCursorHeight(_C1NAME, ghgt)
            If uiTBCursor2.Enabled Then SetCursorHeight(_C2NAME, ghgt)

        End If
    End Sub
    Private Function SetWindowSize(ByVal sz As TimeSpan) As Long

        ' Keeps the current X min and moves X max; widths at or below MinWindowSize become
        ' MinWindowSize. For example, min 2000 with a 5 s size gives max 7000. The cursor bars are
        ' synced inside a cursor action because syncing may disable a bar whose cursor falls
        ' outside the new range.
        Me.BeginCursorAction()

        Dim xScale As Scale = uiGph.GraphPane.XAxis.Scale
        Dim minMaxDurationMS As Long
        minMaxDurationMS = Convert.ToInt64(sz.TotalMilliseconds)
        If minMaxDurationMS <= _xSettings.MinWindowSize Then
            minMaxDurationMS = _xSettings.MinWindowSize
        End If
        xScale.Max = xScale.Min + minMaxDurationMS

        ZGphUtils.SetXMinMax(uiGph, xScale.Min, xScale.Max)
        SyncCursorTrackBar(_C1NAME)
        SyncCursorTrackBar(_C2NAME)

        ZGphUtils.Refresh(uiGph)
        Me.EndCursorAction()

        ' The first menu item whose TimeSpan is at least sz becomes the shown size, so the menu's
        ' order decides which item is picked when several are large enough.
        For Each menuItem As ToolStripItem In uiWindowSize.DropDownItems
            If menuItem IsNot Nothing AndAlso menuItem.Tag IsNot Nothing Then
                Dim dVal As TimeSpan = CType(menuItem.Tag, TimeSpan)
                If dVal.TotalMilliseconds >= sz.TotalMilliseconds Then
                    menuItem.Select()
                    uiWindowSize.Text = menuItem.Text
                    Exit For
                End If
            End If
        Next
        RaiseEvent XAxisChanged(CType(xScale.Min, Single), CType(xScale.Max, Single))

        Return minMaxDurationMS
    End Function
    Private Function uiGph_PointValueEvent(ByVal sender As ZedGraphControl, ByVal pane As GraphPane, ByVal curve As CurveItem, ByVal iPt As Integer) As String Handles uiGph.PointValueEvent
        ' Builds the hover text for a point. Cursor and trigger curves, and curves with no tag,
        ' give an empty string. A line's tag is its id, which GetCoordinates uses as the CurveList
        ' index.
        If curve.Tag Is Nothing OrElse Not IsLine(curve) Then

            Return String.Empty
        Else

            Dim x As String = String.Empty
            Dim y As String = String.Empty
            GetCoordinates(CType(curve.Item(iPt).X, Single), CInt(curve.Tag), x, y)

            If curve.Label IsNot Nothing Then
                Return String.Format("{0}" & ControlChars.NewLine & "X:{1} Y:{2}", curve.Label.Text, x, y)
            Else
                Return String.Format("{0}" & ControlChars.NewLine & "X:{1} Y:{2}", curve.Tag, x, y)
            End If
        End If

    End Function

    Private Function XScaleFormatEvent(ByVal pane As GraphPane, ByVal axis As Axis, ByVal val As Double, ByVal index As Integer) As String
        ' Axis tick text. Date mode shows date and time on two lines; the other modes read the
        ' tick as milliseconds. In FormattedTime mode, 500 ms gives "500 ms", 90500 ms gives "1
        ' min, 30 s" and 3725000 ms gives "1 hr", a line break, then "2 min, 5 s". Any other
        ' format value prints the raw number.
        If Options.IsTrue(GraphOption.XAxisShowDates, False) = True Then

            Dim dtStartDate As DateTime = CType(Options.Value(GraphOption.DataStartDateTime, DateTime.Now), DateTime).ToLocalTime
            Dim dt As DateTime = dtStartDate.AddMilliseconds(val)

            Return String.Format("{0}{1}{2}", dt.ToShortDateString, Environment.NewLine, dt.ToLongTimeString)
        ElseIf Options.ValueInteger(GraphOption.XCoordFormat, 0) = CType(XCoordFormatEnum.None, Integer) Then
            Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
            Return String.Format("{0} s", ts.TotalSeconds)
        ElseIf Options.ValueInteger(GraphOption.XCoordFormat, 0) = CType(XCoordFormatEnum.Duration, Integer) Then
            Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
            Return ts.ToString()
        ElseIf Options.ValueInteger(GraphOption.XCoordFormat, 0) = CType(XCoordFormatEnum.FormattedTime, Integer) Then
            Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
            If ts.TotalSeconds < 1 Then
                Return String.Format(MLString.ml_string(167, "{0} ms"), ts.TotalMilliseconds)
            ElseIf ts.TotalMinutes < 1 Then
                Return String.Format(MLString.ml_string(168, "{0} s"), ts.TotalSeconds)
            ElseIf ts.TotalHours < 1 Then
                Return String.Format(MLString.ml_string(169, "{0} min, {1} s"), ts.Minutes, ts.Seconds)
            ElseIf ts.TotalDays < 1 Then
                Return String.Format(MLString.ml_string(170, "{0} hr{3}{1} min, {2} s"), ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
            ElseIf ts.TotalDays < 2 Then
                Return String.Format(MLString.ml_string(171, "{0} day, {1} hr{4}{2} min, {3} s"), ts.Days, ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
            Else
                Return String.Format(MLString.ml_string(172, "{0} days, {1} hr{4}{2} min, {3} s"), ts.Days, ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
            End If
        Else
            Return val.ToString
        End If
    End Function

    Private Sub SetLineColor(ByVal id As Integer)
        ' The new color goes onto the graph curve found by its id tag and onto the model. Labels
        ' and cursors are then refreshed because the label background and the cursor line colors
        ' follow their line's color.
        Using dlg As New ColorDialog
            If dlg.ShowDialog() = DialogResult.OK Then
                ZGphUtils.FindCurve(uiGph, id.ToString()).Color = dlg.Color
                CurveList.ElementAtOrDefault(id).LineColor = dlg.Color
                SyncLabelWithLineInfo(id)
                SyncCursorsWithLineInfo()
                ZGphUtils.Refresh(uiGph)
            End If
        End Using 'dlg
    End Sub

    Private Shared Function IsLine(ByVal ci As CurveItem) As Boolean
        ' Channel lines are the tagged curves whose tag is neither a cursor name nor the trigger
        ' name.
        If ci.Tag Is Nothing Then Return False
        Return CStr(ci.Tag) <> _C1NAME AndAlso CStr(ci.Tag) <> _C2NAME AndAlso CStr(ci.Tag) <> TRIGGER_POSITION_NAME

    End Function

    Private Sub SynLinesWithLineInfo()
        ' Copies each model curve's visibility and color onto the graph curve with the same id
        ' tag. This assumes every model curve has a graph curve.
        For Each crv As Curve In CurveList
            Dim z As CurveItem = ZGphUtils.FindCurve(uiGph, crv.Id.ToString)
            z.IsVisible = crv.IsVisible
            z.Color = crv.LineColor
        Next
    End Sub

    Protected Sub MoveCurveLabel(ByVal id As String)
        ' Moves a label to its line's starting Y. The selection picture box with the same tag is
        ' centred on the label: a label at top 100 and 20 px high with a 10 px box gives 100 + 10
        ' − 5 = 105.
        Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, id.ToString())
        Dim lbl As Control = GetLabelByID(id)

        lbl.Top = GetLabelPosition(y, lbl)

        Dim selLbl As PictureBox = GetLabelSelect(id)
        If Not selLbl Is Nothing Then selLbl.Top = lbl.Top + CInt(lbl.Height / 2) - CInt(selLbl.Height / 2)

    End Sub

    Private Function GetLabelPosition(ByVal y As Single, ByVal lbl As Control) As Integer
        ' GeneralTransform turns the Y axis value into a pixel Y on the chart, and half the
        ' label's height is taken off to centre it. Values out of view return −50, which parks the
        ' label above the panel.
        If ZGphUtils.IsYValueInView(uiGph, y) Then
            'GeneralTransform transforms the value in cordtype and axis to actual pixel in screen
            Return CType(uiGph.GraphPane.GeneralTransform(0, y, CoordType.AxisXYScale).Y, Integer) - CInt(lbl.Height / 2)
        Else
            Return -50
        End If
    End Function


    Private Sub uiExpandLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiExpandLabels.Click
        ' The width change raises uiLabels.Resize, and that handler resizes every label to the new
        ' width.
        uiLabels.Width = _LABELPANELLARGEWIDTH
        uiExpandLabels.Visible = False
        uiCollapseLabels.Visible = True

        LongCursorNames()
    End Sub

    Private Sub uiCollapseLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCollapseLabels.Click
        uiLabels.Width = _LABELPANELSMALLWIDTH
        uiExpandLabels.Visible = True
        uiCollapseLabels.Visible = False

        ShortCursorNames()
    End Sub


#Region "Lines and Labels"
    Private Sub CreateLabel(ByVal name As String, ByVal id As Integer, ByVal y As Single, ByVal clr As Color)
        ' Tag is first set to the id as a string and then replaced by the Integer id, which is
        ' what IsLabel casts back. For a 100 px panel the width is 100 − 16 − 10 = 74. The tooltip
        ' copies Text, which is the first label's text.
        Dim newLabel As New GphChannelLabel()
        With newLabel
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .BackColor = clr
            .AutoSize = False
            .SetLabel1(GetLabelText(id, name))
            .SetLabel2(String.Empty)
            .Tag = id.ToString 'Tag really should be type of long, this should/could be changed to long.
            .Top = GetLabelPosition(y, newLabel)
            .Left = _LBLPANELLEFTMARGIN
            .Width = uiLabels.Width - .Left - _LBLPANELRIGHTMARGIN
            .Name = String.Format("uiLabel{0}", id)
            .Tag = id
            .ContextMenuStrip = _labelContextMenu
        End With 'newLabel
        AddHandler newLabel.LabelDblClick, AddressOf Label_DoubleClick
        uiToolTip.SetToolTip(newLabel, newLabel.Text)
        uiLabels.Controls.Add(newLabel)
    End Sub
    Private Sub Label_DoubleClick(ByVal sender As GphChannelLabel)
        ' A double-click on an unselected channel's label selects it and raises its label above
        ' the others. A double-click on the label of the selected channel opens the color dialog.
        ' In both cases the label is then repositioned.
        Dim id As Integer = CType(sender.Tag, Integer)
        If CurveList.GetSelectedLineId <> id Then
            SetSelectedLineDetails(id)
            BringSelectedLineToFront(id)

        Else
            SetLineColor(id)
        End If
        SyncLabelPositionWithLine(id)

    End Sub

    ''' <summary>
    ''' One menu is shared by every label created in CreateLabel. Cleanup disposes it.
    ''' </summary>
    Private _labelContextMenu As New ContextMenuStrip

    ''' <summary>
    ''' Enabled states saved by BeginCursorAction and BeginVScrollAction. There is one slot per bar,
    ''' so these Begin/End pairs must not be nested.
    ''' </summary>
    Private _c1Enabled As Boolean
    Private _c2Enabled As Boolean
    Private _selEnabled As Boolean

#End Region 'NewLabel

#Region "Selection Line Helper methods, functions and events"
    ''' <summary>
    ''' Makes LoadInitialDataSet lay out the graph once. ClearGraph sets it back to False.
    ''' </summary>
    Private _initialDataSetLoaded As Boolean
    Private Sub uiLabels_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiLabels.Resize
        ResizeLabels()
    End Sub
    Private Sub ResizeLabels()
        ' All labels share the same Left (16), so the first one that cannot keep 12 px ends the
        ' pass; a panel narrower than 28 px resizes nothing.
        For Each ctl As Control In uiLabels.Controls
            If TypeOf ctl Is GphChannelLabel Then
                If uiLabels.Width < ctl.Left + _MINLBLWIDTH Then Exit Sub
                ctl.Width = uiLabels.Width - ctl.Left - _LBLPANELRIGHTMARGIN
            End If
        Next
    End Sub
    Private Sub SyncLabelsWithLineInfo()

        For Each crv As Curve In CurveList
            SyncLabelWithLineInfo(crv.Id)
        Next

    End Sub
    Private Sub SyncLabelWithLineInfo(ByVal id As Integer)
        ' Updates text, color and visibility, and hides the label when the line's start is out of
        ' view. Position is left to SyncLabelPositionWithLine. The label is dereferenced without a
        ' check, so one must exist for this id.
        Dim crv As Curve = CurveList.ElementAtOrDefault(id)
        Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, id.ToString())
        Dim lbl As GphChannelLabel = GetLabelByID(id.ToString)

        lbl.SetLabel1(GetLabelText(id, crv.Name))
        lbl.SetBackColor(crv.LineColor)

        If ZGphUtils.IsYValueInView(uiGph, y) Then
            lbl.Visible = crv.IsVisible
        Else
            lbl.Visible = False
        End If
        lbl = Nothing

    End Sub

    Private Function GetLabelText(ByVal id As Integer, ByVal name As String) As String
        ' Shows channel numbers counted from 1: id 0 named "Ia" shows as "1 Ia" with names on and
        ' as "1" with names off.
        If Options.IsTrue(GraphOption.DisplayLineNames, False) Then
            Return String.Format("{0} {1}", (id + 1).ToString, name)
        Else
            Return String.Format("{0}", (id + 1).ToString)
        End If

    End Function
    Protected Sub SyncAllLabelPositionsWithLines()
        ' Walks the graph's curves rather than the model, skips cursors and the trigger, and turns
        ' each line's tag back into its id.
        With uiGph
            For ci As Integer = 0 To .GraphPane.CurveList.Count - 1
                Dim crv As CurveItem = .GraphPane.CurveList.Item(ci)
                If IsLine(crv) Then
                    SyncLabelPositionWithLine(CType(GetCurveID(crv), Integer))
                End If

            Next
        End With 'uiGph
    End Sub
    Private Sub SyncLabelPositionWithLine(ByVal id As Integer)
        ' Hidden lines return before anything else, so their labels keep whatever state they had.
        ' When the line is selected, the selection marker is centred on its label.
        If Not CurveList.ElementAtOrDefault(id).IsVisible Then Return

        Dim hLblOffset As Integer
        Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, id.ToString)
        Dim lbl As GphChannelLabel = GetLabelByID(id.ToString)

        If lbl Is Nothing Then Return

        If ZGphUtils.IsYValueInView(uiGph, y) Then
            lbl.Visible = True
            lbl.Top = GetLabelPosition(y, lbl)
            If CurveList.ElementAtOrDefault(id).IsSelected Then
                uiSelLabel.Visible = True
                hLblOffset = CInt(lbl.Height / 2) - CInt(uiSelLabel.Height / 2)
                uiSelLabel.Top = lbl.Top + hLblOffset
                uiLabels.Refresh() 'Without this refresh, the picbox.top movement causes flickering.
            End If

        Else
            lbl.Visible = False
        End If
        lbl = Nothing
    End Sub

    Private Function GetLabelByID(ByVal id As String) As GphChannelLabel
        ' Linear scan of the label panel. Returns Nothing when no label carries this id.
        Dim ctlId As Integer
        For Each ctl As Control In uiLabels.Controls
            If TypeOf ctl Is GphChannelLabel AndAlso IsLabel(ctl, ctlId) Then
                If ctlId = CType(id, Integer) Then
                    Return CType(ctl, GphChannelLabel)
                End If
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' id is set only when the result is True.
    ''' </summary>
    Private Shared Function IsLabel(ByVal ctl As Control, ByRef id As Integer) As Boolean
        If Not TypeOf ctl Is GphChannelLabel Then Return False
        If ctl.Tag Is Nothing Then Return False
        id = CType(ctl.Tag, Integer)
        Return True
    End Function
    ''' <summary>
    ''' Matches picture boxes whose Tag, taken as a string, equals the id.
    ''' </summary>
    Private Function GetLabelSelect(ByVal id As String) As PictureBox
        For Each ctl As Control In uiLabels.Controls
            If TypeOf ctl Is PictureBox AndAlso ctl.Tag IsNot Nothing AndAlso CType(ctl.Tag, String) = id Then
                Return CType(ctl, PictureBox)
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "cursors"
    Private Sub SyncCursorTrackBar(ByVal cursorName As String)


        Dim x As Single = ZGphUtils.GetCurveXStart(uiGph, cursorName)

        If ZGphUtils.IsXValueInView(uiGph, x) Then

            'Set the enable property to make the next line function
            Me.GetCursorTrackBar(cursorName).Enabled = True

            Dim ratio As Single = ZGphUtils.GetXRectRatio(uiGph, x)
            With GetCursorTrackBar(cursorName)
                Me.GetCursorTrackBar(cursorName).Value = CType(.Maximum * ratio, Integer)
            End With 'GetCursorTrackBar(cursorName)

        Else
            With uiGph.GraphPane.XAxis.Scale
                If x > .Max Then
                    GetCursorTrackBar(cursorName).Value = GetCursorTrackBar(cursorName).Maximum
                ElseIf x < .Min Then
                    GetCursorTrackBar(cursorName).Value = GetCursorTrackBar(cursorName).Minimum
                End If
            End With 'uiGph.GraphPane.XAxis.Scale


            Me.GetCursorTrackBar(cursorName).Enabled = False
        End If

    End Sub

    Private Sub BeginCursorAction()
        ' Saves both cursor bars' Enabled states and enables them; EndCursorAction restores the
        ' saved states.
        _c1Enabled = uiTBCursor1.Enabled
        _c2Enabled = uiTBCursor2.Enabled

        uiTBCursor1.Enabled = True
        uiTBCursor2.Enabled = True
    End Sub
    Private Sub EndCursorAction()
        uiTBCursor1.Enabled = _c1Enabled
        uiTBCursor2.Enabled = _c2Enabled

    End Sub
    Private Sub MoveCursor(ByVal cName As String)
        ' The reverse of SyncCursorTrackBar: it turns the bar's fraction into an axis X and moves
        ' the cursor there. The line used for snapping is the C1 line unless C2 is moving, then
        ' the C2 line; with neither bound it returns. If an exception occurs, the suspend flag is
        ' cleared so later moves still work.
        Try

            If SuspendEventProcessing Then Exit Sub

            Dim tb As TrackBar = GetCursorTrackBar(cName)

            Dim c As Curve = Nothing

            Dim lineId As Integer
            Dim foundOnlyCursor1 As Boolean = CurveList.HasCursor1(lineId)

            Dim cursor2LineId As Integer

            If foundOnlyCursor1 AndAlso cName <> _C2NAME Then
                c = CurveList.GetItem(lineId)
            ElseIf CurveList.HasCursor2(cursor2LineId) Then
                ' BEAN-4676. If the cursor1 was moved out of the view to the right the C1 lable disappears.
                ' If the cursor1 isn't found in the collection then HasCursor1 will return previous line id.
                ' Looks like neither Cursor1 nor Cursor2 are found in the collection.
                c = CurveList.GetItem(cursor2LineId)
            Else
                Exit Sub
            End If

            Dim x As Single = 0
            ' For example, value 5000 of Maximum 9999 gives a ratio of about 0.50005.
            Dim frmRatio As Single = (CType(tb.Value, Single) / CType(tb.Maximum, Single))

            If Not ZGphUtils.GetXBasedOnRectRatio(uiGph, frmRatio, x) Then Exit Sub

            ' When snapping is on, X moves to a data point of the bound line and the bar is set to
            ' match. The value is clamped because ratio × Maximum can fall outside the bar's
            ' range.
            If Options.IsTrue(GraphOption.SnapCursorsToPoints, False) Then
                x = ZGphUtils.GetXSnapPoint(c.Points, x, 0)
                Dim newFrm As Single = ZGphUtils.GetXRectRatio(uiGph, x)
                SuspendEventProcessing = True
                tb.Value = LimitToRange(CType(newFrm * tb.Maximum, Integer), tb.Minimum, tb.Maximum)
                SuspendEventProcessing = False
            End If

            Dim cursorItem As CurveItem = ZGphUtils.FindCurve(uiGph, cName)
            If cursorItem Is Nothing Then Exit Sub

            Dim j As Integer
            ' Giving every point of the cursor curve the same X keeps it a vertical line.
            For j = 0 To cursorItem.Points.Count - 1
                cursorItem.Points.Item(j).X = x
            Next
            ZGphUtils.Refresh(uiGph)
            ShowCursorCoordinates(cName, x)
        Catch ex As Exception
            SuspendEventProcessing = False
            log.Error(ex)
        End Try
    End Sub

    'This is where the cursors slider is moved, also handles the high speed updates from the controller
    Private Sub uiTBCursor1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTBCursor1.Scroll
        MoveCursor(_C1NAME)
    End Sub
    Private Sub uiTBCursor2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTBCursor2.Scroll
        MoveCursor(_C2NAME)
    End Sub

    'This will set the cursor slider tracking and back colors.
    Private Sub SetTrackBarToCursorColor()
        ' Both bars are reset to gray first, so a cursor that is no longer bound loses its old
        ' color when the option is on.
        Dim c1Id As Integer
        Dim c2Id As Integer

        Me.BeginCursorAction()

        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor2.BackColor = Color.DarkGray

        If Options.IsTrue(GraphOption.SetTrackBarToCursorColors, False) Then
            If CurveList.HasCursor1(c1Id) Then uiTBCursor1.BackColor = CurveList.GetItem(c1Id).LineColor
            If CurveList.HasCursor2(c2Id) Then uiTBCursor2.BackColor = CurveList.GetItem(c2Id).LineColor
        End If

        Me.EndCursorAction()
    End Sub

    Private Sub SetCursorHeight(ByVal cName As String, ByVal hgt As Integer)
        ' Redraws the cursor as a line from 0 to hgt at its current X, in the color the model
        ' stores for cursor 1 or 2. The coordinates are then shown for X rounded to a whole
        ' number.
        Dim x As Single = ZGphUtils.GetCurveXStart(uiGph, cName)

        'Remove existing curve
        ZGphUtils.RemoveCurve(uiGph, cName)
        Dim clr As Color = CurveList.GetCursorColor(CursorNameToInt(cName))

        'Redraw the line with the new height, don't need new style info.

        Dim lstPts As New List(Of ZGphPoint)
        lstPts.Add(New ZGphPoint(x, 0))
        lstPts.Add(New ZGphPoint(x, hgt))

        ZGphUtils.Line.Show(uiGph, lstPts, clr, cName, "")
        ZGphUtils.Refresh(uiGph)
        ShowCursorCoordinates(cName, CType(x, Integer))
    End Sub

    'Make the give cursor name visible, moved to the current frozen time point.
    Private Sub GotoCursor(ByVal cName As String)
        ' Scrolls the axis to the cursor, enables its bar, and lets SyncCursorTrackBar put the
        ' thumb under it.
        Dim x As Single = ZGphUtils.GetCurveXStart(uiGph, cName)
        'First put it in the view
        ZGphUtils.ScrollXIntoView(uiGph, x, 50)
        'Second enable the slider so it will make this visible
        GetCursorTrackBar(cName).Enabled = True
        'Finally force the moving of the slider to the cursor point
        Call SyncCursorTrackBar(cName)
    End Sub
    Private Sub MoveCursorIntoView(ByVal cName As String)

        Dim x As Single = ZGphUtils.GetCurveXStart(uiGph, cName)
        If ZGphUtils.IsXValueInView(uiGph, x) = True Then Exit Sub

        Dim frmRatio As Single = CSng(IIf(cName = _C1NAME, 0.5, 0.52))
        Dim nv As Single = GetCursorTrackBar(cName).Maximum * frmRatio

        GetCursorTrackBar(cName).Value = CType(nv, Integer)
        GetCursorTrackBar(cName).Enabled = True

        MoveCursor(cName)
    End Sub

    Private Sub SyncCursorsWithLineInfo()
        ' Rebinds each cursor that has a line, which refreshes its name, color and position, and
        ' clears each that has none.
        Dim lineId As Integer
        Dim hasCursor1 As Boolean = CurveList.HasCursor1(lineId)
        If hasCursor1 Then
            Me.SetCursor1(lineId)
        Else
            Me.RemoveCursor1()
        End If

        Dim lineId2 As Integer
        Dim hasCursor2 As Boolean = CurveList.HasCursor2(lineId2)
        If hasCursor2 Then
            Me.SetCursor2(lineId2)
        Else
            Me.RemoveCursor2()
        End If
    End Sub

    'Initializes the cursor Track Bars based on the stored cursors ids
    Private Sub CursorTrackBarInit()
        ' Both cursor bars span 0.._xSettings.MaxSize. LargeChange is one sample interval in
        ' milliseconds, and the tick frequency falls back to 1/100 of the range (10000 gives 100).
        Dim sample As Single
        Dim ts As TimeSpan = CType(Options.Value(GraphOption.SampleRate, Nothing), TimeSpan)
        sample = CSng(ts.TotalMilliseconds)

        'Setups the cursor time tracking slider bar
        InitTrackBar(uiTBCursor1, 0, _xSettings.MaxSize, 1, CType(sample, Integer))
        InitTrackBar(uiTBCursor2, 0, _xSettings.MaxSize, 1, CType(sample, Integer))
    End Sub

    Private Sub RemoveCursor1()
        ' The bar is enabled just long enough to reset its color and value, then disabled again.
        ' The tooltip is cleared, and that is where ShortCursorNames and LongCursorNames read the
        ' name from.
        CurveList.ClearCursor1()
        uiTBCursor1.Enabled = True
        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor1.Value = 0
        uiTBCursor1.Enabled = False
        uiToolTip.SetToolTip(uiC1Label, String.Empty)
        uiTSC1XText.ForeColor = Color.Black
        uiTSC1YText.ForeColor = Color.Black

    End Sub
    'Clears the cursor for c2
    Private Sub RemoveCursor2()
        CurveList.ClearCursor2()
        uiTBCursor2.Enabled = True
        uiTBCursor2.BackColor = Color.DarkGray
        uiTBCursor2.Value = 0
        uiTBCursor2.Enabled = False
        uiToolTip.SetToolTip(uiC2Label, String.Empty)
        uiTSC2XText.ForeColor = Color.Black
        uiTSC2YText.ForeColor = Color.Black

    End Sub

    Private Sub uiBtnC1Sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnC1Sel.Click
        ' Opens a pick list under the button with the current binding preselected. An empty choice
        ' unbinds cursor 1. Otherwise the first space-separated word is read as a 1-based number,
        ' so "3 Ia" binds the line at index 2.
        Using sel As New SelectListItem()
            Dim c1selId As Integer = CurveList.GetCursor1Id()
            Dim txt As String = String.Empty

            'associated with cursor1
            If c1selId <> -1 Then txt = CurveList.ElementAtOrDefault(c1selId).DisplayIDName
            Dim lst As New List(Of String)
            lst.AddRange(CurveList.GetIdNames)
            sel.SetList(lst, txt)

            Dim pt As Point = uiCursorPanel.PointToScreen(uibtnC1Sel.Location)
            sel.Left = pt.X
            sel.Top = pt.Y + uibtnC1Sel.Height

            If sel.ShowDialog(Me, _C1NAME) = DialogResult.OK Then
                If String.IsNullOrEmpty(sel.GetSelItem) Then
                    Me.RemoveCursor1()
                    Return
                End If

                Dim id As Integer = CType(sel.GetSelItem.Split(New Char() {" "c})(0), Integer)

                SetCursor1(id - 1)

            End If
        End Using 'sel

    End Sub

    Private Sub uiBtnC2Sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnC2Sel.Click
        ' Does the same as the cursor 1 button, but for cursor 2.
        Using sel As New SelectListItem
            Dim c2selId As Integer = CurveList.GetCursor2Id()
            Dim txt As String = String.Empty

            'determine if a cursor is associated with this
            If c2selId <> -1 Then txt = CurveList.ElementAtOrDefault(c2selId).DisplayIDName
            Dim lst As New List(Of String)
            lst.AddRange(CurveList.GetIdNames)
            sel.SetList(lst, txt)

            Dim pt As Point = uiCursorPanel.PointToScreen(uibtnC2Sel.Location)
            sel.Left = pt.X
            sel.Top = pt.Y + uibtnC2Sel.Height

            If sel.ShowDialog(Me, _C2NAME) = DialogResult.OK Then


                If String.IsNullOrEmpty(sel.GetSelItem) Then
                    Me.RemoveCursor2()
                    Return
                End If

                Dim id As Integer = CType(sel.GetSelItem.Split(New Char() {" "c})(0), Integer)

                SetCursor2(id - 1)
            End If
        End Using 'sel
    End Sub
#End Region

#End Region
#Region "Names"
    Private Sub SetCursor1(ByVal lineID As Integer)

        'ascribes the cursor with the line index
        CurveList.SetCursor1(lineID)
        Dim crv As Curve = CurveList.ElementAtOrDefault(lineID)
        Dim c1Name As String = String.Empty

        'Set the display of the id
        If String.IsNullOrEmpty(crv.Name) Then c1Name = (crv.Id + 1).ToString Else c1Name = crv.Name
        uiToolTip.SetToolTip(uiC1Label, c1Name)
        uiC1Label.Text = c1Name

        ' Long names widen the label, and the splitter switches to short names below this width.
        splitterSwitchX = Math.Max(uiC1Label.Width, uiC2Label.Width)

        'create (if not there)
        'initialize and show (if not)
        Dim lnE As CurveItem = ZGphUtils.FindCurve(uiGph, _C1NAME)

        If lnE Is Nothing Then
            Dim pts As New List(Of ZGphPoint)
            pts.Add(New ZGphPoint(0, 0))
            pts.Add(New ZGphPoint(0, _ySettings.MaxSize))
            ZGphUtils.Line.Show(uiGph, pts, crv.LineColor, _C1NAME, "")
        Else
            lnE.Color = crv.LineColor
            ZGphUtils.Line.Refresh(uiGph)
        End If
        uiTSC1XText.Text = String.Format("C1 ({0}) X:", crv.Name)
        SetTrackBarToCursorColor()
        SyncCursorTrackBar(_C1NAME)

        MoveCursor(_C1NAME)

    End Sub

    Private Sub SetCursor2(ByVal lineId As Integer)
        'ascribes the cursor with the line index
        CurveList.SetCursor2(lineId)
        Dim crv As Curve = CurveList.ElementAtOrDefault(lineId)

        Dim c2Name As String = String.Empty
        'Set the display of the id
        If String.IsNullOrEmpty(crv.Name) Then c2Name = (crv.Id + 1).ToString Else c2Name = crv.Name

        uiToolTip.SetToolTip(uiC2Label, c2Name)
        uiC2Label.Text = c2Name

        splitterSwitchX = Math.Max(uiC1Label.Width, uiC2Label.Width)


        'create (if not there)
        'initialize and show (if not)
        Dim lnE As CurveItem = ZGphUtils.FindCurve(uiGph, _C2NAME)
        If lnE Is Nothing Then
            Dim pts As New List(Of ZGphPoint)
            pts.Add(New ZGphPoint(0, 0))
            pts.Add(New ZGphPoint(0, _ySettings.MaxSize))
            ZGphUtils.Line.Show(uiGph, pts, crv.LineColor, _C2NAME, "")
        Else
            lnE.Color = crv.LineColor
            ZGphUtils.Line.Refresh(uiGph)
        End If
        uiTSC2XText.Text = String.Format("C2 ({0}) X:", crv.Name)
        SetTrackBarToCursorColor()
        SyncCursorTrackBar(_C2NAME)

        MoveCursor(_C2NAME)

    End Sub

    Private Sub ShortCursorNames()
        ' The full names live in the tooltips, so shortening keeps the first two characters:
        ' "Phase A" becomes "Ph...". LongCursorNames restores them from the same place.
        uiC1Label.Text = Mid(uiToolTip.GetToolTip(uiC1Label), 1, 2) & "..."
        uiC2Label.Text = Mid(uiToolTip.GetToolTip(uiC2Label), 1, 2) & "..."
    End Sub

    Private Sub LongCursorNames()
        uiC1Label.Text = uiToolTip.GetToolTip(uiC1Label)
        uiC2Label.Text = uiToolTip.GetToolTip(uiC2Label)
    End Sub

    Private Sub SplitterControl1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterControl1.SplitterMoved
        ' A splitter moved to or left of the widest cursor label shortens both names.
        If SplitterControl1.Location.X <= splitterSwitchX Then
            ShortCursorNames()
        Else
            LongCursorNames()
        End If
    End Sub
#End Region

#Region "Zooming"

    Private Sub ZoomSelected(ByVal zoomVal As Integer)
        ' Does nothing when no line is selected.
        If CurveList.HasSelectedItem Then ZoomLine(CurveList.GetSelectedLineId(), zoomVal)
    End Sub

    'Zooms the line (param 'id') centered on yOffset according the zoomValue param.  Zoom value is the
    'delta between the last zoom setting.
    Private Sub ZoomLine(ByVal id As Integer, ByVal zoomValue As Integer, Optional ByVal yOffset As Single = -1)

        ' A negative zoomValue reuses the line's stored ZoomVal, and a negative yOffset uses its
        ' current start Y. The new scale is gain + gain × zoom / 100 × factor: gain 2, zoom 50 and
        ' factor 1 give 3. Changes below 1e-10 are skipped. ResetPoints restores the raw points
        ' first, so scaling is not applied on top of an earlier scale.
        Dim newScale As Double = 1

        Dim crv As Curve = CurveList.ElementAtOrDefault(id)
        ' A line with no points is left as it is.
        If crv.Points.Count = 0 Then
            Exit Sub
        End If
        If zoomValue < 0 Then
            zoomValue = CType(crv.ZoomVal, Integer)
        End If
        If yOffset < 0 Then
            yOffset = ZGphUtils.GetCurveYStart(uiGph, crv.Id.ToString())
        End If

        crv.ZoomFactor = Options.ValueNumeric(GraphOption.ZoomFactor, 0).ToString

        newScale = crv.LineGain + (((crv.LineGain * zoomValue / 100) * Options.ValueNumeric(GraphOption.ZoomFactor, 0)))

        If Math.Abs(newScale - crv.ZoomScale) > (10 ^ -10) Then

            ResetPoints(id)
            ZGphUtils.Line.MoveAndScaleVertical(uiGph, crv.Id.ToString, yOffset, -1, newScale)

            'alter the graph
            ZGphUtils.Refresh(uiGph)

            crv.ZoomVal = zoomValue.ToString
            crv.ZoomFactor = Options.ValueNumeric(GraphOption.ZoomFactor, 0).ToString
            crv.ZoomScale = newScale
            UpdateScaleInfo(crv.Id)

        End If
    End Sub
    Private Sub ResetPoints(ByVal id As Integer, Optional ByVal refresh As Boolean = True)
        ' Copies the model's raw points back onto the graph curve, undoing any earlier move or
        ' scale.
        Dim crv As Curve = CurveList.ElementAtOrDefault(id)
        ZGphUtils.Line.UpdatePointValues(uiGph, crv.Id.ToString(), crv.Points)
        If refresh Then
            ZGphUtils.Refresh(uiGph)
        End If
    End Sub
    'Resets all lines based on the scale type selected that is lines are scaled to the largest line or all lines
    'are scaled to the global max.
    Private Sub ResetLinesToScaleType()

        ' Uses the smallest positive scale factor over all lines. When none is positive,
        ' GetMinLineGain returns Double.MaxValue, which is above 1e100, so 0 is used.
        Dim lnScale As Double = GetMinLineGain()

        If lnScale > (10 ^ 100) Then lnScale = 0

        For Each crv As Curve In CurveList
            PopulateAutoScaleData(crv.Id, lnScale)
        Next
    End Sub

#End Region

#Region "VScroll Selection Item"

    Private Sub TBVScroll()
        ' The bar value is an offset from Y min: Y min 300 and value 120 move the selected line to
        ' 420. Storing CurYOffset keeps that position through later rescales and zooms.
        Dim newY As Single = CSng(uiGph.GraphPane.YAxis.Scale.Min + uiTBVScroll.Value)
        ZGphUtils.Line.MoveVertical(uiGph, CurveList.GetSelectedLineIdStr(), newY)
        CurveList.GetSelectedLine.CurYOffset = newY
        ZGphUtils.Refresh(uiGph)
        MoveCurveLabel(CurveList.GetSelectedLineIdStr)
    End Sub

    'Disables the VScrollBar (uiTBVScroll) slider bar control and clears the value on the slider bar.
    Private Sub DisableVScroll()
        uiTBVScroll.Value = 0
        uiTBVScroll.Enabled = False
    End Sub

    Private Sub BeginVScrollAction()

        _selEnabled = uiTBVScroll.Enabled
        uiTBVScroll.Enabled = True


    End Sub

    Private Sub EndVScrollAction()
        uiTBVScroll.Enabled = _selEnabled

    End Sub

    Private Sub uiTBVScroll_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTBVScroll.Scroll
        TBVScroll()

    End Sub


    'Sets the selection line and sets the id, ...
    Private Sub SetSelectedLineDetails(ByVal id As Integer)

        ' A negative id clears the selection: lines are unbolded, the bar is recoloured and
        ' disabled, the marker is hidden, and SelLineChanged(−1, −1, "") is raised. A valid id
        ' unbolds all lines before bolding this one, so at most one line is bold. The event passes
        ' both the index and the model Id.
        CurveList.SetSelected(id)

        If id < 0 Then

            If Options.IsTrue(GraphOption.BoldSelected, False) Then
                ZGphUtils.Line.UnBoldAllLines(uiGph)
            End If
            SetTrackBarToSelectedChannelColor(Options.IsTrue(GraphOption.SetTrackBarToSelectedLineColor, False))
            DisableVScroll()
            uiSelLabel.Visible = False
            uiSelLabel.Tag = Nothing
            RaiseEvent SelLineChanged(-1, -1, String.Empty)
            Exit Sub
        End If

        Dim crv As Curve = CurveList.ElementAtOrDefault(id)

        ZGphUtils.Line.UnBoldAllLines(uiGph)
        If Options.IsTrue(GraphOption.BoldSelected, False) Then ZGphUtils.Line.Bold(uiGph, id.ToString())
        SetTrackBarToSelectedChannelColor(Options.IsTrue(GraphOption.SetTrackBarToSelectedLineColor, False))
        SyncSelItemTrackBar()

        uiSelLabel.Tag = id.ToString
        uiSelLabel.Visible = True

        SyncLabelWithLineInfo(id)
        SyncLabelPositionWithLine(id)
        ZGphUtils.Refresh(uiGph)
        RaiseEvent SelLineChanged(id, crv.Id, crv.Name)

    End Sub

    Private Sub SyncSelItemTrackBar()
        ' A selected line in view enables the bar with value y − Y min (420 − 300 = 120). Every
        ' other case, including no selection, reaches DisableVScroll, which zeroes and disables
        ' the bar.
        If Me.CurveList.HasSelectedItem() Then
            Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, CurveList.GetSelectedLineIdStr())

            If ZGphUtils.IsYValueInView(uiGph, y) Then
                uiTBVScroll.Enabled = True

                uiTBVScroll.Value = CType(y - uiGph.GraphPane.YAxis.Scale.Min, Integer)
                Exit Sub
            Else
                With uiGph.GraphPane.YAxis.Scale
                    If y > .Max Then
                        uiTBVScroll.Value = uiTBVScroll.Maximum
                    ElseIf y < .Min Then
                        uiTBVScroll.Value = uiTBVScroll.Minimum
                    End If

                End With
            End If
        End If
        Call DisableVScroll()
    End Sub


#End Region


#Region "Menu Item Processing"

    'Menu Action Item Handlers
    Private Sub evtGotoSelectedItem(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GotoSelectedItem()
    End Sub
    Private Sub evtMoveSelectedItemIntoView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveSelectedItemIntoView()
    End Sub
    Private Sub evtGotoCursor1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GotoCursor1()
    End Sub
    Private Sub evtGotoCursor2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GotoCursor2()
    End Sub
    Private Sub evtMoveCursor1IntoView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCursor1IntoView()
    End Sub
    Private Sub evtMoveCursor2IntoView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveCursor2IntoView()
    End Sub

    Private Sub evtSetAllChannelsDefaultVerticalScale(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ResetLinesToScaleType()
    End Sub

    Private Sub evtSetZoomAllChannelsOption(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The handler flips the check mark itself, stores the option, applies it at once, and then
        ' tells the host.
        CType(sender, ToolStripMenuItem).Checked = Not (CType(sender, ToolStripMenuItem).Checked)
        SetOption(GraphOption.ZoomAllChannels, CType(sender, ToolStripMenuItem).Checked, True)
        RaiseEvent ZoomAllStateChanged(CType(sender, ToolStripMenuItem).Checked)
    End Sub
    Private Sub evtScaleAllChannelsIndependently(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Also re-scales every line, so the new independent or shared scaling shows at once.
        CType(sender, ToolStripMenuItem).Checked = Not (CType(sender, ToolStripMenuItem).Checked)
        SetOption(GraphOption.ScaleLinesIndependently, CType(sender, ToolStripMenuItem).Checked, True)
        'Default all the scales to the new setting
        ResetLinesToScaleType()
        RaiseEvent ScaleChannelsIndependentlyChanged(CType(sender, ToolStripMenuItem).Checked)
    End Sub

    Private Sub ZoomAll(ByVal zoomVal As Integer)
        ' Applies the same zoom delta to every line.
        For Each crv As Curve In CurveList
            ZoomLine(crv.Id, zoomVal)
        Next

    End Sub

    Private Function GetCursorTrackBar(ByVal sName As String) As TrackBar
        ' Returns Nothing for any name other than the two cursor names.
        Select Case sName
            Case _C1NAME
                Return uiTBCursor1
            Case _C2NAME
                Return uiTBCursor2
        End Select

        Return Nothing
    End Function
#End Region

#Region "Static Functions"


    Private Function FormatXNum(ByVal x As Single) As String
        ' Values below 1000 show as whole milliseconds with at least two digits: 7 gives "07 ms"
        ' and 250.4 gives "250 ms". Larger values show as seconds with two decimals: 1500 gives
        ' "1.50 s".
        Try
            If x < 1000 Then Return String.Format("{0:00} ms", x)
            Return String.Format("{0:F2} s", x / 1000)
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return String.Empty
    End Function

    Private Shared Function CursorNameToInt(ByVal name As String) As Integer
        ' Reads the digit after the "C": "C2" gives 2.
        Return Integer.Parse(name.Chars(1))
    End Function
    Private Shared Function GetCurveID(ByVal ci As CurveItem) As String
        ' Curve tags are returned as strings; a curve with no tag gives "0".
        If ci.Tag IsNot Nothing Then Return CType(ci.Tag, String)
        'No ID means it is the cursor, so return zero.
        Return "0"
    End Function

    Private Shared Sub InitTrackBar(ByVal tbCur As TrackBar, ByVal min As Integer, ByVal max As Integer,
                             ByVal smallChange As Integer, ByVal largeChange As Integer,
                             Optional ByVal tickFrequency As Integer = -1)
        ' A negative tickFrequency means one hundredth of the range: 0..200 gives 2.
        With tbCur
            .Minimum = min
            .Maximum = max
            .SmallChange = smallChange
            .LargeChange = largeChange
            If tickFrequency < 0 Then
                .TickFrequency = CType((.Maximum - .Minimum) / 100, Integer)
            Else
                .TickFrequency = tickFrequency
            End If

        End With
    End Sub
#End Region

#Region "Commands"
    Private Sub GotoSelectedItem()
        ' Scrolls Y so the selected line's start is in view, then re-syncs the bar and the labels
        ' to the new range.
        If CurveList.HasSelectedItem Then
            Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, CurveList.GetSelectedLineIdStr)
            ZGphUtils.ScrollYIntoView(uiGph, y, 0, _ySettings.WindowSize)
            SyncSelItemTrackBar()
            SyncAllLabelPositionsWithLines()
        End If

    End Sub
    Private Sub MoveSelectedItemIntoView()
        ' When the selected line is out of view, its bar is put at half its Maximum and the line
        ' is moved there. With Y min 300 and Maximum 200 the line moves to 400.
        If CurveList.HasSelectedItem Then
            Dim y As Single = ZGphUtils.GetCurveYStart(uiGph, CurveList.GetSelectedLineIdStr)
            If ZGphUtils.IsYValueInView(uiGph, y) Then Exit Sub

            uiTBVScroll.Enabled = True
            uiTBVScroll.Value = CType(uiTBVScroll.Maximum * 0.5, Integer)
            TBVScroll()
            SyncLabelWithLineInfo(CurveList.GetSelectedLineId)
        End If
    End Sub


    'Sets the selection color of the VScrollbar to the line color, if "selected channel color" option is enabled.
    Private Sub SetTrackBarToSelectedChannelColor(ByVal enable As Boolean)
        ' Uses the selected line's color only when the option is on and a line is selected;
        ' otherwise the bar is gray.
        Me.BeginVScrollAction()

        If CurveList.HasSelectedItem And enable Then
            uiTBVScroll.BackColor = CurveList.GetItem(CurveList.GetSelectedLineId).LineColor
        Else
            uiTBVScroll.BackColor = Color.DarkGray
        End If

        Me.EndVScrollAction()
    End Sub


    Private Sub GotoCursor1()
        GotoCursor(_C1NAME)
    End Sub
    Private Sub GotoCursor2()
        GotoCursor(_C2NAME)
    End Sub
    Private Sub MoveCursor1IntoView()
        MoveCursorIntoView(_C1NAME)
    End Sub
    Private Sub SetSelectedLine(ByVal lineId As Integer)
        ' Fully resyncs after a change of selection: selection state, labels, line visibility and
        ' color, cursors, label order, then a redraw.
        SetSelectedLineDetails(lineId)
        SyncLabelsWithLineInfo()
        SynLinesWithLineInfo()
        SyncCursorsWithLineInfo()
        BringSelectedLineToFront(lineId)
        ZGphUtils.Refresh(uiGph)
    End Sub

    Private Sub BringSelectedLineToFront(ByVal lineID As Integer)
        ' Sends every label to the back, then brings the selected line's label to the front, so it
        ' shows above overlapping labels.
        Dim l As GphChannelLabel
        For Each crv As Curve In CurveList
            l = GetLabelByID(crv.Id.ToString)
            If l IsNot Nothing Then
                l.SendToBack()
            End If
        Next
        l = GetLabelByID(lineID.ToString)
        If l IsNot Nothing Then
            l.BringToFront()
        End If
    End Sub

    Private Sub Zoom(ByVal val As Integer)
        ' Zooms every line when ZoomAllChannels is on, otherwise only the selected line.
        If Options.IsTrue(GraphOption.ZoomAllChannels, False) Then
            ZoomAll(val)
        Else
            ZoomSelected(val)
        End If
    End Sub
    Private Sub MoveCursor2IntoView()
        MoveCursorIntoView(_C2NAME)
    End Sub
    Private Sub SetGridColor(ByVal clr As Color)
        ' Formatting runs StyleGraph again, which recomputes the inverted axis colors from the new
        ' fill.
        ZGphUtils.FormatGraph(uiGph, clr, AddressOf StyleGraph)
        RaiseEvent RefreshGraph()
    End Sub

    Private Sub XAxisAutoFit()
        ' The width is the first line's point count times the sample interval, with at least 5
        ' samples counted. 1000 points at 10 ms give 10000, and 3 points at 10 ms give 50. The
        ' result is raised to MinWindowSize if smaller.
        If CurveList.Count = 0 OrElse CurveList.ElementAtOrDefault(0).Points.Count = 0 Then Exit Sub

        Dim xWidth As Integer
        Dim ts As TimeSpan

        If CurveList.ElementAtOrDefault(0).Points.Count > 5 Then
            Dim samples As Double = CurveList.ElementAtOrDefault(0).Points.Count

            ts = CType(Options.Value(GraphOption.SampleRate, Nothing), TimeSpan)
            xWidth = CType(samples * ts.TotalMilliseconds, Integer)
        Else
            Dim samples As Double = 5
            ts = CType(Options.Value(GraphOption.SampleRate, Nothing), TimeSpan)
            xWidth = CType(samples * ts.TotalMilliseconds, Integer)
        End If
        If xWidth < _xSettings.MinWindowSize Then xWidth = _xSettings.MinWindowSize

        ZGphUtils.SetXMinMax(uiGph, 0, xWidth)

        RaiseEvent XAxisChanged(0, CType(xWidth, Single))
    End Sub


#End Region
#Region "Data Manipulation"

    Public Sub AddLine(ByVal id As Integer, ByVal name As String, ByVal clr As Color, Optional ByVal visible As Boolean = True)

        ' With AutoGenColors on, the given color is replaced by a random one.
        If Options.IsTrue(GraphOption.AutoGenColors, False) Then
            clr = ColorUtils.GetRandomRGBColor()
        End If
        CurveList.AddLine(id, name, clr, visible)

    End Sub
    Public Sub AddPts(ByVal id As Integer, ByVal pts As List(Of ZGphPoint))
        ' The points are sorted before they are stored, and the caller's list is empty when this
        ' returns.
        ZGphUtils.Sort(pts)
        CurveList.AddPoints(id, pts)
        pts.Clear()

    End Sub
    Public Sub ShowData()
        ' Lays out a full recorded data set once; later calls do nothing until ClearGraph.
        LoadInitialDataSet(False)
    End Sub

    Public Sub ShowData(ByVal lineId As Integer)
        ' Real-time path: makes sure the layout exists, then redraws this one line with its bold,
        ' symbol and line-type settings. It scales the line and reapplies its stored zoom at its
        ' own offset. After the last line's update, the X axis scrolls to follow the point count.
        Try
            LoadInitialDataSet(True)
            For Each crv As Curve In CurveList
                If crv.Id = lineId Then

                    crv.IsVisible = True
                    ZGphUtils.Line.Show(uiGph, crv.Points, crv.LineColor, crv.Id.ToString, crv.Name)

                    If crv.IsSelected AndAlso Options.IsTrue(GraphOption.BoldSelected, False) Then
                        ZGphUtils.Line.Bold(uiGph, crv.Id.ToString)
                    End If

                    If Options.IsTrue(GraphOption.ShowDataSymbols, False) Then
                        ZGphUtils.Line.ShowSymbols(uiGph, True)
                    End If

                    ZGphUtils.Line.SetLineType(uiGph, crv.Id.ToString, CType(Options.ValueInteger(GraphOption.LineType, 1), ZGphUtils.Line.LineType))
                    Me.Show()

                    Call PopulateAutoScaleData(crv.Id)
                    Call ZoomLine(crv.Id, -1, crv.CurYOffset)

                    If CurveList.IsLastLineId(crv.Id) Then
                        ZGphUtils.AutoScrollX(uiGph, crv.Points.Count)
                        ZGphUtils.Refresh(uiGph)
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Private Sub LoadInitialDataSet(ByVal realTime As Boolean)
        Dim lineCount As Integer
        Dim minPtVal As Double

        Try

            ' Returns when the layout already exists or there are no lines. Both returns leave the
            ' load flag as it was and raise no RefreshGraph.
            If _initialDataSetLoaded Then Exit Sub
            lineCount = CurveList.Count()
            If lineCount = 0 Then Exit Sub

            ' The full scroll height grows with the line count, as traced in GetMaxSize.
            _ySettings.MaxSize = _ySettings.GetMaxSize(lineCount)

            'Setting up the Hscroll bar treats the whole length and does
            'scroll bar rathen than graph control
            ZGphUtils.InitHScroll(uiGph, 0, _xSettings.MaxSize)

            If Not realTime Then

                'Setup zgraph width from data
                Dim pointCount As Integer = CurveList.GetPointCount
                ' The width holds every point plus 10 samples: 990 points at 1 ms give 0..1000.
                ZGphUtils.SetXMinMax(uiGph, 0, (pointCount + 10) * CType(Options.Value(GraphOption.SampleRate, Nothing), TimeSpan).TotalMilliseconds)

                'Initializes the axis time labels
                _startDate = CType(Options.Value(GraphOption.DataStartDateTime, DateTime.Now), DateTime)
                ' The end time is the point count times the sample interval after the start time.
                _endDate = _startDate.AddMilliseconds(pointCount * _sampleRate)
                RaiseEvent StartEndDateChanged(_startDate, _endDate)


                'sets up the trackbar for the cursors
                CursorTrackBarInit()
            Else
                ZGphUtils.InitHScroll(uiGph, 0, _xSettings.MaxSize)
                ' Real-time data is shown across the RealTimeSpan option rather than across the
                ' points.
                ZGphUtils.SetXMinMax(uiGph, 0, CType(Options.Value(GraphOption.RealTimeSpan, Nothing), TimeSpan).TotalMilliseconds)
            End If


            'Sets up the VScroll for maxheight and adds cursor turns the selected item off
            ZGphUtils.InitVScroll(uiGph, 0, _ySettings.MaxSize)

            'This setups the vertical slider bar based on a range of 0 to 199.
            ZGphUtils.SetYMinMax(uiGph, 0, _ySettings.WindowSize)
            ' The vertical bar covers one window height, 0..200, with ticks every 10.
            InitTrackBar(uiTBVScroll, 0, _ySettings.WindowSize, 1, 5, 10)


            'Line Concerns
            AlignTBWithGraph()

            ' Layout is suspended while all lines and labels are created, so the panel lays out
            ' once.
            Me.SuspendLayout()
            For Each crv As Curve In CurveList
                ZGphUtils.Line.Show(uiGph, crv.Points, crv.LineColor, crv.Id.ToString, crv.Name)
            Next

            ' Lines are stacked from the top down. With MaxSize 460 the first starts at 450, the
            ' next at 430, and each one after that 20 lower. Each label is created at its line's
            ' offset.
            Dim maxOffset As Integer = _ySettings.MaxSize - _ySettings.InitOffset
            For Each crv As Curve In CurveList
                crv.IsVisible = True
                crv.CurYOffset = maxOffset
                CreateLabel(crv.Name, crv.Id, maxOffset, crv.LineColor)
                maxOffset -= _ySettings.LineSpacing
            Next

            ' Every line gets the smallest positive gain, so they share one scale unless
            ' ScaleLinesIndependently is on.
            minPtVal = GetMinLineGain()

            If minPtVal > (10 ^ 100) Then minPtVal = 0

            For Each crv As Curve In CurveList
                PopulateAutoScaleData(crv.Id, minPtVal)
            Next

            Me.ResumeLayout()
            SetGridScrollHeight(_ySettings.MaxSize.ToString, False)

            'Force all lines to stay with the visible range
            ZGphUtils.SetYMinMax(uiGph, _ySettings.MaxSize - _ySettings.WindowSize, _ySettings.MaxSize)

            'Lines and labels need to be refreshed based on their new position
            ZGphUtils.Line.Refresh(uiGph)
            ZGphUtils.Refresh(uiGph)

            ' The first line is selected and gets cursor 1; the second line, if there is one, gets
            ' cursor 2.
            If lineCount > 0 Then
                'Set an initial selection line into the first lines
                SetSelectedLineDetails(0)
                SetCursor1(0)
                If lineCount > 1 Then
                    SetCursor2(1)

                End If
            End If

            RaiseEvent XAxisChanged(0, CType(uiGph.GraphPane.XAxis.Scale.Max, Single))

            ' Picks the first window-size item at least as wide as the current X range, applies it
            ' and stores it.
            Dim winWidth As Single = CType(uiGph.GraphPane.XAxis.Scale.Max, Single)
            For Each wszItem As ToolStripItem In uiWindowSize.DropDownItems
                If wszItem IsNot Nothing AndAlso wszItem.Tag IsNot Nothing Then
                    Dim ts As TimeSpan = CType(wszItem.Tag, TimeSpan)
                    If ts.TotalMilliseconds >= winWidth Then

                        wszItem.Select()
                        uiWindowSize.Text = wszItem.Text
                        SetWindowSize(ts)
                        Options.SetOption(GraphOption.WindowSize, ts)
                        Exit For
                    End If
                End If
            Next

            Options.RemoveOption(17)
            ProcessAllOptions()

            ' Tick labels are formatted by XScaleFormatEvent from here on.
            AddHandler uiGph.GraphPane.XAxis.ScaleFormatEvent, AddressOf XScaleFormatEvent

        Catch ex As Exception
            log.Error(ex)
        End Try
        ' These run after the Try block even when an exception was logged, so the flag is set and
        ' later calls skip the layout.
        RaiseEvent RefreshGraph()
        _initialDataSetLoaded = True

    End Sub

#End Region

    Private Sub PopulateAutoScaleData(ByVal id As Integer)

        ' Makes sure the gain is always defined.

        Dim lineGain As Double = GetMinLineGain()

        If lineGain > (10 ^ 100) Then lineGain = 0

        PopulateAutoScaleData(id, lineGain)
    End Sub

    Private Sub PopulateAutoScaleData(ByVal id As Integer, ByVal lineGain As Double)
        ' Independent mode passes −1 and stores whatever gain is left in autolineGain. Shared mode
        ' scales with the given gain and multiplies MinMax by oldLineGain / lineGain: a line's own
        ' gain of 4 against a shared 2 doubles it. Both modes then refresh the label's
        ' per-division text.
        For Each crv As Curve In CurveList
            If crv.Id = id Then
                ResetPoints(crv.Id)

                'Scale something from min to max
                If Options.IsTrue(GraphOption.ScaleLinesIndependently, False) Then

                    Dim autolineGain As Double = -1

                    ZGphUtils.Line.MoveAndScaleVertical(uiGph, crv.Id.ToString, crv.CurYOffset, _ySettings.LineSize, autolineGain)

                    crv.LineGain = autolineGain
                    crv.MinMax = GetAbsoluteMinMaxFromOffset(crv.Points)
                    crv.ZoomScale = autolineGain
                Else
                    Dim oldLineGain As Double = ZGphUtils.Line.GetScaleFactor(crv.Points, _ySettings.LineSize)
                    ZGphUtils.Line.MoveAndScaleVertical(uiGph, crv.Id.ToString, crv.CurYOffset, _ySettings.LineSize, lineGain)

                    crv.LineGain = lineGain
                    'This is a fix for bean-561 and need to be resolved in bean-598
                    If oldLineGain > (10 ^ -100) Then crv.MinMax = GetAbsoluteMinMaxFromOffset(crv.Points) * (oldLineGain / lineGain)

                    crv.ZoomScale = lineGain
                End If
                UpdateScaleInfo(crv.Id)
                ZGphUtils.Refresh(uiGph)
                Exit Sub
            End If
        Next
    End Sub
    Private Shared Function GetAbsoluteMinMaxFromOffset(ByVal pts As List(Of ZGphPoint)) As Double
        ' Returns the largest distance of any Y from the first point: first 5, max 9 and min 2
        ' give 4 rather than 3. The list must not be empty.
        Dim ptZero As Double = pts.Item(0).Y
        Dim ptMax As Double = pts.Max(Function(n) n.Y)
        Dim ptMin As Double = pts.Min(Function(n) n.Y)

        If Math.Abs(ptMax - ptZero) >= Math.Abs(ptZero - ptMin) Then Return Math.Abs(ptMax - ptZero) Else Return Math.Abs(ptMin - ptZero)
    End Function

    Private Sub UpdateScaleInfo(ByVal id As Integer)
        ' The secondary label shows MinMax × LineGain / ZoomScale per division: 4 × 2 / 3 shows as
        ' "2.667/division". A ZoomScale below 1e-10 shows the fixed zero text.
        For Each crv As Curve In CurveList
            If crv.Id = id Then
                Dim lbl As GphChannelLabel = GetLabelByID(crv.Id.ToString)
                If crv.ZoomScale >= (10 ^ -10) Then
                    lbl.SetLabel2(String.Format(MLString.ml_string(173, "{0:g4}/division"), (crv.MinMax * crv.LineGain) / crv.ZoomScale))
                Else
                    lbl.SetLabel2(MLString.ml_string(174, "0/division"))
                End If
                lbl = Nothing
                Exit Sub
            End If
        Next
    End Sub

    'Finds min zoom value of all the lines considered visible
    Private Function GetMinLineGain() As Double
        ' Starts at Double.MaxValue and skips non-positive factors. Callers treat any result above
        ' 1e100 as "no gain" and use 0.
        Dim minVal As Double = Double.MaxValue
        Dim minLine As String = String.Empty
        For Each crv As Curve In CurveList
            Dim val As Double = ZGphUtils.Line.GetScaleFactor(crv.Points, _ySettings.LineSize)
            If val <= 0 Then
                Continue For
            End If
            If val < minVal Then
                minVal = val
                minLine = crv.Id.ToString
            End If
        Next
        Return minVal
    End Function

    ''' <summary>
    ''' Hides the lines, clears the model's data and the labels, and resets the load flag, so the
    ''' next ShowData lays everything out again. X goes back to the real-time span.
    ''' </summary>
    Private Sub ClearGraph()
        'Flip visibility on all lines to invisible
        ZGphUtils.ClearAll(uiGph)

        'Clear out all the points
        CurveList.ClearData()

        'Reset the labels
        ClearLabels()
        _initialDataSetLoaded = False
        ZGphUtils.SetXMinMax(uiGph, 0, CType(Options.Value(GraphOption.RealTimeSpan, Nothing), TimeSpan).TotalMilliseconds)

        RaiseEvent GraphCleared()
    End Sub

    Public Sub ProcessAllOptions()
        'process all commands that may have been issued before the graph was initialized
        Options.ProcessAllItems(uiGph)
    End Sub

    ''' <summary>
    ''' Stores the value. It is applied to the graph right away only when processImmediately is set;
    ''' otherwise it waits for ProcessAllOptions or ProcessChangedOptions.
    ''' </summary>
    Public Sub SetOption(ByVal id As GraphOption, ByVal val As Object, Optional ByVal processImmediately As Boolean = False) Implements IGphChannel.SetOption
        _options.SetOption(id, val)
        If processImmediately Then Options.ProcessItem(uiGph, CType(id, Integer))
    End Sub

    Public Sub ProcessChangedOptions()
        'process all commands that may have been issued but could not processed
        'because the graph was not initialized.
        Options.ProcessChangedItems(uiGph)
    End Sub

    Public Sub ProcessAction(ByVal id As GphChannelUCActionEnum, Optional ByVal val As Object = Nothing) Implements IGphChannel.ProcessAction
        ' val is cast to Integer for Zoom and SetSelectedLine and ignored by the other actions.
        Select Case id
            Case GphChannelUCActionEnum.GotoCursor1
                GotoCursor1()
            Case GphChannelUCActionEnum.GotoCursor2
                GotoCursor2()
            Case GphChannelUCActionEnum.GotoSelectedItem
                GotoSelectedItem()
            Case GphChannelUCActionEnum.MoveCursor1IntoView
                MoveCursor1IntoView()
            Case GphChannelUCActionEnum.MoveCursor2IntoView
                MoveCursor2IntoView()
            Case GphChannelUCActionEnum.Zoom
                Zoom(CType(val, Integer))
            Case GphChannelUCActionEnum.SetSelectedLine
                SetSelectedLine(CType(val, Integer))
            Case GphChannelUCActionEnum.SetChannelsToDefaultScale
                SetChannelsToDefaultScale()
            Case GphChannelUCActionEnum.ClearGraph
                ClearGraph()
            Case GphChannelUCActionEnum.AutoFitXAxis
                XAxisAutoFit()
            Case GphChannelUCActionEnum.MoveSelectedItemIntoView
        End Select
    End Sub

    Public Sub FormClosing()
        Cleanup()
    End Sub
    Public Sub GraphRefreshed()
        ' After the host redraws, the chart rectangle may have moved, so the track bars and labels
        ' are realigned.
        AlignTBWithGraph()
        SyncAllLabelPositionsWithLines()
    End Sub

    Private Sub SetChannelsToDefaultScale()
        ResetLinesToScaleType()
    End Sub

    Private Sub InitializeWindowSize()
        ' Each item's Tag holds its TimeSpan. WindowSize_Click and the "at least as wide" searches
        ' read the size from it.
        For Each wz As WindowSizeUtils.WindowSize In WindowSizeUtils.GetWindowSizeList
            Dim item As ToolStripItem = uiWindowSize.DropDownItems.Add(wz.Text)
            item.Tag = wz.Value
            AddHandler item.Click, AddressOf WindowSize_Click
        Next
    End Sub
    Private Sub WindowSize_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dd As ToolStripItem = TryCast(sender, ToolStripItem)
        If dd IsNot Nothing AndAlso dd.Tag IsNot Nothing Then
            Dim val As TimeSpan = CType(dd.Tag, TimeSpan)
            SetWindowSize(val)
            Options.SetOption(GraphOption.WindowSize, val)
        End If
    End Sub

    ''' <summary>
    ''' The trigger X is the pre-trigger sample count times the sample interval: 100 samples at 2 ms
    ''' give 200. XOR with &amp;HFFFFFF inverts the RGB of the background and keeps its alpha, so
    ''' the line contrasts with the background. A "T" marker goes just right of the line at the top
    ''' and another at the bottom, both tagged for RemoveTriggerLabel.
    ''' </summary>
    Private Sub ShowTriggerPosition(ByVal showTrigger As Boolean)

        Using log.VerboseCall()

            Dim triggerPositionX As Double
            triggerPositionX = Options.ValueInteger(GraphOption.PreTriggerSampleCount, 0) * _sampleRate

            If showTrigger Then
                'remove trigger line so it can be redrawn
                If ZGphUtils.FindCurve(uiGph, TRIGGER_POSITION_NAME) IsNot Nothing Then
                    ZGphUtils.RemoveCurve(uiGph, TRIGGER_POSITION_NAME2)
                End If

                ' show trigger line at the given position
                Dim clrBack As Color = CType(Options.Value(GraphOption.BackgroundColor, Nothing), Color)
                Dim clrTriggerLine As Color = Color.FromArgb(clrBack.ToArgb Xor &HFFFFFF)
                Dim triggerLine As New List(Of ZGphPoint)
                triggerLine.Add(New ZGphPoint(triggerPositionX, 0))
                triggerLine.Add(New ZGphPoint(triggerPositionX, _ySettings.MaxSize))
                ZGphUtils.Line.Show(uiGph, triggerLine, clrTriggerLine, TRIGGER_POSITION_NAME, "")

                'remove trigger position indicator if any
                RemoveTriggerLabel()

                ' display a trigger position indicator above the trigger line
                Dim triggerShapeTop As New TextObj("T", triggerPositionX + 0.5, 1, CoordType.AxisXY2Scale, AlignH.Left, AlignV.Bottom)
                triggerShapeTop.ZOrder = ZOrder.H_BehindAll
                triggerShapeTop.FontSpec.Border.IsVisible = False
                triggerShapeTop.FontSpec.Fill.IsVisible = False
                triggerShapeTop.FontSpec.FontColor = clrTriggerLine
                triggerShapeTop.Tag = TRIGGER_POSITION_NAME
                uiGph.GraphPane.GraphObjList.Add(triggerShapeTop)

                ' display an indicator under the trigger line
                Dim triggerShapeBottom As New TextObj("T", triggerPositionX + 0.5, 0, CoordType.AxisXY2Scale, AlignH.Left, AlignV.Top)
                triggerShapeBottom.ZOrder = ZOrder.H_BehindAll
                triggerShapeBottom.FontSpec.Border.IsVisible = False
                triggerShapeBottom.FontSpec.Fill.IsVisible = False
                triggerShapeBottom.FontSpec.FontColor = clrTriggerLine
                triggerShapeBottom.Tag = TRIGGER_POSITION_NAME
                uiGph.GraphPane.GraphObjList.Add(triggerShapeBottom)
            Else
                ' hide trigger line and indicator
                ZGphUtils.RemoveCurve(uiGph, TRIGGER_POSITION_NAME)
                RemoveTriggerLabel()
            End If

        End Using

    End Sub

    Private Sub RemoveTriggerLabel()
        ' Removing an item inside For Each must be followed by Exit For. Two markers are created,
        ' so two passes each remove the first match.
        For Each gObj As GraphObj In uiGph.GraphPane.GraphObjList
            If gObj.Tag.ToString().Equals(TRIGGER_POSITION_NAME) Then
                uiGph.GraphPane.GraphObjList.Remove(gObj)
                Exit For
            End If
        Next

        For Each gObj As GraphObj In uiGph.GraphPane.GraphObjList
            If gObj.Tag.ToString().Equals(TRIGGER_POSITION_NAME) Then
                uiGph.GraphPane.GraphObjList.Remove(gObj)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' limits the value to the [min .. max] range
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="min"></param>
    ''' <param name="max"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function LimitToRange(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        If val > max Then
            Return max
        ElseIf val < min Then
            Return min
        Else
            Return val
        End If
    End Function

    Private Sub _options_OptionChanged(ByVal sender As Object, ByVal optionType As GraphOption) Handles _options.OptionChanged
        ' Routes each changed option to its update. GridHeight falls back to "400" and ZoomFactor
        ' reapplies each stored zoom with the new factor. A background change falls back to black
        ' if its value is not a Color, and redraws the trigger because the trigger's color is
        ' derived from the background.
        log.VerboseFormat("OptionsChanged: {0}", optionType)

        Select Case optionType
            Case GraphOption.XAxisShowDates
                ZGphUtils.Refresh(uiGph)
            Case GraphOption.BoldSelected
                SetSelectedLine(CurveList.GetSelectedLineId)
            Case GraphOption.DisplayLineNames
                SyncLabelsWithLineInfo()
            Case GraphOption.SetTrackBarToCursorColors
                SetTrackBarToCursorColor()
            Case GraphOption.SetTrackBarToSelectedLineColor
                SetTrackBarToSelectedChannelColor(_options.IsTrue(optionType, False))
            Case GraphOption.WindowSize
                Dim ts As TimeSpan = CType(_options.Value(optionType, Nothing), TimeSpan)
                SetWindowSize(ts)
            Case GraphOption.GridHeight
                SetGridScrollHeight(_options.ValueString(optionType, "400"), True)
            Case GraphOption.ZoomFactor
                Zoom(-1)
            Case GraphOption.XCoordFormat
                ZGphUtils.Refresh(uiGph)
            Case GraphOption.ScaleLinesIndependently
                ResetLinesToScaleType()
            Case GraphOption.ShowTriggerPosition
                ShowTriggerPosition(_options.IsTrue(optionType, False))
            Case GraphOption.BackgroundColor
                Dim clr As Color = System.Drawing.Color.Black
                Dim val As Object = _options.GetItemValue(optionType)
                Try
                    clr = CType(val, Color)
                Catch ex As Exception
                    log.Error(ex)
                End Try 'Try
                SetGridColor(clr)
                ShowTriggerPosition(_options.IsTrue(GraphOption.ShowTriggerPosition, False))

        End Select
    End Sub

#End Region

End Class
