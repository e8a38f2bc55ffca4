' Plots several logged channels as stacked lines in one ZedGraph pane. A side panel holds a
' colored label per line, two vertical cursors are moved with track bars, a vertical track bar
' moves the selected line, a menu sets the horizontal window size, and an optional trigger marker
' can be drawn. LineInfoListClass keeps each line's points, color, visibility and the one-owner
' flags for cursor 1, cursor 2 and selection; a line's id is both its list position and its curve
' tag. GCOptClass stores options and applies them by calling back into this control. A host calls
' Initialize, AddLine and AddPts, then ShowData, and calls FormClosing last.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ZGphUtils
Imports ZedGraph
Imports DevExpress.Export
Imports DevExpress.Printing.Core
Imports System.Drawing.Imaging
Imports System.ComponentModel

Friend Class GphChannelUC
    Implements DataLoggers.IGphChannel

#Region "Events"

    Public Event Close()
    ''' <summary>
    ''' Raised once per initial load with the StartOfSession option and that start plus point count
    ''' times the sample interval in milliseconds.
    ''' </summary>
    Public Event StartEndDateChanged(ByVal dtStart As DateTime, dtEnd As DateTime)
    ''' <summary>
    ''' Carries the current X range in milliseconds after a scroll, a window-size change, an
    ''' auto-fit and the initial load.
    ''' </summary>
    Public Event XAxisChanged(min As Single, max As Single)
    ''' <summary>
    ''' SetGridScrollHeight raises it with the window size when the requested height is too small,
    ''' and otherwise with the accepted height.
    ''' </summary>
    Public Event GridHeightChanged(hgt As Integer)
    ''' <summary>
    ''' SetSelectedLineDetails raises it with -1, -1 and an empty name when the selection is
    ''' cleared; otherwise idx and id are equal, because ids are list positions.
    ''' </summary>
    Public Event SelLineChanged(idx As Integer, id As Integer, name As String)
    Public Event RefreshGraph()
    Public Event GraphCleared()
    Public Event ZoomAllStateChanged(chk As Boolean)
    Public Event ScaleChannelsIndependentlyChanged(chk As Boolean)

#End Region

#Region "Declarations"

    ''' <summary>
    ''' A label's width is the panel width minus this left margin minus the right margin below.
    ''' ResizeLabels stops when fewer than _MINLBLWIDTH pixels would remain.
    ''' </summary>
    Const _LBLPANELLEFTMARGIN As Integer = 16
    Const _LBLPANELRIGHTMARGIN As Integer = 10
    Const _MINLBLWIDTH As Integer = 12
    ''' <summary>
    ''' The collapsed and expanded widths of the label panel, switched by the expand and collapse
    ''' buttons.
    ''' </summary>
    Const _LABELPANELSMALLWIDTH As Integer = 16
    Const _LABELPANELLARGEWIDTH As Integer = 100
    ''' <summary>
    ''' C1 and C2 each name three things: the cursor curve's tag, the cursor column in the exported
    ''' table, and the key GetCursorTrackBar maps to a track bar. CusorNameToInt reads the digit
    ''' after the C.
    ''' </summary>
    Const _C1NAME As String = "C1"
    Const _C2NAME As String = "C2"
    ''' <summary>
    ''' Tags the trigger curve and both of its text markers, and IsLine leaves curves with this tag
    ''' out of the data lines. Both constants hold the same text, so both passes of
    ''' RemoveTriggerLabel match the same tag.
    ''' </summary>
    Const TRIGGER_POSITION_NAME As String = "Trigger1"
    Const TRIGGER_POSITION_NAME2 As String = "Trigger1"

    ''' <summary>
    ''' Number user control uses when adding a cursor to scrollbar track bar
    ''' </summary>
    ''' <remarks>
    ''' User Control is 10 px greated than the graph. Track bar needs to be at the same length
    ''' as the graph so that cursors aren't accessible when they are not visible.
    ''' The value of 10 is chosen to have a max width of 15 (not just 10) as a cursor,
    ''' or data cursor, can be more than 5px in width.
    ''' </remarks>
    Const _TBSTARTPAD As Integer = 10

    ''' <summary>
    ''' The amount that the track bar should be offset from the right hand side of the grap
    ''' </summary>
    ''' <remarks>
    ''' The cursor that is represented by the grip button is a few pixels wide. Therefore, the
    ''' width of the track bar has to be reduced to take into account the width of the cursor
    ''' </remarks>
    Const _TBENDPAD As Integer = 15

    ''' <summary>
    ''' The splitter position at or below which the cursor captions show short names. SetCursor1 and
    ''' SetCursor2 reset it to the width of the wider cursor label.
    ''' </summary>
    Private splitterSwitchX As Integer = 105

#End Region

#Region "Class LineInfoListClass"

    ''' <summary>
    ''' Extension to List of class LineInfo that can be exported to and imported from a table
    ''' </summary>
    Class LineInfoListClass
        Inherits List(Of LineInfo)
        Implements DataLoggers.IGphLines

        ''' <summary>
        ''' Creates a LineInfo bound to this list, so its flag setters can clear the other lines,
        ''' and appends it. Callers must pass an id equal to the new list position, because GetItem
        ''' and Item look lines up by index, not by Id.
        ''' </summary>
        Public Function AddLine(id As Integer, name As String, clr As Color, visible As Boolean) As LineInfo
            Dim li As New LineInfo(Me)
            li.Id = id
            li.Name = name
            li.LineColor = clr
            li.IsVisible = visible
            Add(li)
            Return li
        End Function

        ''' <summary>
        ''' Finds the line by position and appends the elements of pts to it, so clearing pts
        ''' afterwards does not empty the line.
        ''' </summary>
        Public Sub AddPoints(id As Integer, pts As List(Of ZGphPoint), fnScalePts As ScalePtsDelegate)
            Dim li = GetItem(id)
            li.Points.AddRange(pts)
        End Sub

        Public Sub ClearCursor1()
            For Each lineInfo In Me
                lineInfo.HasCursor1 = False
            Next
        End Sub

        Public Sub ClearCursor2()
            For Each lineinfo In Me
                lineinfo.HasCursor2 = False
            Next
        End Sub

        ''' <summary>
        ''' Empties every line's points and resets gain, MinMax and offset to their starting values.
        ''' Ids, names, colors and the cursor and selection flags are kept, so the same lines can be
        ''' refilled after ClearGraph.
        ''' </summary>
        Public Sub ClearData()
            For Each lineInfo In Me
                lineInfo.Points.Clear()
                lineInfo.LineGain = 1.0!
                lineInfo.MinMax = 0
                lineInfo.CurYOffset = 1.0!
            Next
        End Sub

        Public Sub ClearSelected()
            For Each lineInfo In Me
                lineInfo.IsSelected = False
            Next
        End Sub

        Public Function ContainsData() As Boolean
            For Each lineInfo In Me
                If lineInfo.Points.Count > 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Writes one row per line holding Id plus idInc, name, visibility, ARGB color and both
        ''' cursor flags. ID is a string column, so the integer is stored as text, and ImportTable
        ''' converts it back with CInt.
        ''' </summary>
        Public Function ExportTable(Optional idInc As Integer = 0) As DataTable Implements DataLoggers.IGphLines.ExportTable
            Dim tblOut As New DataTable
            Dim li As LineInfo

            tblOut.Columns.Add("ID", GetType(String))
            tblOut.Columns.Add("Name", GetType(String))
            tblOut.Columns.Add("Visible", GetType(Boolean))
            tblOut.Columns.Add("Color", GetType(Integer))
            tblOut.Columns.Add(_C1NAME, GetType(Boolean))
            tblOut.Columns.Add(_C2NAME, GetType(Boolean))

            For Each li In Me
                Dim dr As DataRow = tblOut.NewRow
                dr("ID") = li.Id + idInc
                dr("Name") = li.Name
                dr("Visible") = li.IsVisible
                dr("Color") = li.LineColor.ToArgb
                dr(_C1NAME) = li.HasCursor1
                dr(_C2NAME) = li.HasCursor2
                tblOut.Rows.Add(dr)
            Next

            Return tblOut

        End Function

        ''' <summary>
        ''' Returns the largest CurYOffset. That is the top line, because LoadInitialDataSet assigns
        ''' offsets downward from the top. An empty list gives -1. SetGridScrollHeight uses the
        ''' result to place the Y view.
        ''' </summary>
        Public Function FindFirstLineYValue() As Single
            Dim yOff As Single = -1.0!
            For Each lineInfo In Me
                If lineInfo.CurYOffset > yOff Then yOff = lineInfo.CurYOffset
            Next
            Return yOff
        End Function

        ''' <summary>
        ''' Needs a non-empty list; with no lines, Item(-1) throws.
        ''' </summary>
        Public Function IsLastLineId(id As Integer) As Boolean
            Return Item(Count - 1).Id = id
        End Function

        ''' <summary>
        ''' Returns the color of the line that holds the cursor. If no line holds it, or cursorID is
        ''' neither 1 nor 2, the loop ends and the function returns the default Color value.
        ''' </summary>
        Public Function GetCursorColor(ByVal cursorID As Integer) As Color
            For Each lineInfo In Me
                Select Case cursorID
                    Case 1
                        If lineInfo.HasCursor1 Then
                            Return lineInfo.LineColor
                        End If
                    Case 2
                        If lineInfo.HasCursor2 Then
                            Return lineInfo.LineColor
                        End If
                End Select
            Next
        End Function

        ''' <summary>
        ''' Returns the Id of the single line holding cursor 1, or -1. The HasCursor setters keep at
        ''' most one holder per cursor.
        ''' </summary>
        Public Function GetCursor1Id() As Integer
            For Each lineInfo In Me
                If lineInfo.HasCursor1 Then Return lineInfo.Id
            Next
            Return -1
        End Function

        Public Function GetCursor2Id() As Integer
            For Each lineInfo In Me
                If lineInfo.HasCursor2 Then Return lineInfo.Id
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Returns the first line whose name matches exactly, or -1, so a duplicate name resolves
        ''' to the earlier line.
        ''' </summary>
        Public Function GetIDFromName(name As String) As Integer
            For Each lineInfo In Me
                If lineInfo.Name = name Then Return lineInfo.Id
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Returns the one-based "N Name" strings in list order. The cursor pick dialogs show these
        ''' strings and parse N back out of them.
        ''' </summary>
        Public Function GetIdNames() As List(Of String)
            Return ConvertAll(AddressOf ToIDName)
        End Function

        ''' <summary>
        ''' Looks up by list position, not by the Id property. The two agree only while each line's
        ''' Id equals its index.
        ''' </summary>
        Public Function GetItem(id As Integer) As LineInfo
            Return Item(id)
        End Function

        Public Function GetZoomVal(id As Integer) As String Implements DataLoggers.IGphLines.GetZoomVal
            Return Item(id).ZoomVal
        End Function

        Public Function GetNames() As List(Of String)
            Return ConvertAll(AddressOf ToName)
        End Function

        ''' <summary>
        ''' Reports only the first line's point count, or 0 when there are no lines.
        ''' LoadInitialDataSet sizes the X range from it, so all lines are treated as the same
        ''' length.
        ''' </summary>
        Public Function GetPointCount() As Integer
            For Each li In Me
                Return li.Points.Count
            Next
            Return 0
        End Function

        Public Function GetSelectedLine() As LineInfo
            For Each li In Me
                If li.IsSelected Then Return li
            Next
            Return Nothing
        End Function

        Public Function GetSelectedLineId() As Integer Implements DataLoggers.IGphLines.GetSelectedLineId
            For Each li In Me
                If li.IsSelected Then Return li.Id
            Next
            Return -1
        End Function

        Public Function GetSelectedLineIdStr() As String
            Return GetSelectedLineId.ToString
        End Function

        ''' <summary>
        ''' On success writes the holder's Id into id; otherwise id keeps the caller's value.
        ''' Callers read id only when the result is True.
        ''' </summary>
        Public Function HasCursor1(ByRef id As Integer) As Boolean
            For Each li In Me
                If li.HasCursor1 Then
                    id = li.Id
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function HasCursor2(ByRef id As Integer) As Boolean
            For Each li In Me
                If li.HasCursor2 Then
                    id = li.Id
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function HasSelectedItem() As Boolean Implements DataLoggers.IGphLines.HasSelectedItem
            Return GetSelectedLineId() >= 0
        End Function

        ''' <summary>
        ''' Updates existing lines in place at position ID plus idInc and adds none, so every row's
        ''' target must already exist. Setting a cursor flag to True clears it on all lines, while
        ''' False clears only that row's flag. The last row with C1 (or C2) True therefore owns that
        ''' cursor.
        ''' </summary>
        Public Sub ImportTable(tbl As DataTable, Optional idInc As Integer = 0) Implements DataLoggers.IGphLines.ImportTable
            Dim ln As LineInfo

            For Each r As DataRow In tbl.Rows
                ln = Me.Item(CInt(r("ID")) + idInc)
                ln.Name = r("Name")
                ln.IsVisible = r("Visible")
                ln.LineColor = Color.FromArgb(CInt(r("Color")))
                ln.HasCursor1 = r(_C1NAME)
                ln.HasCursor2 = r(_C2NAME)
            Next
        End Sub

        Public Sub SetCursor1(ByVal id As Integer)
            Dim lnfo As LineInfo = Me.GetItem(id)
            lnfo.HasCursor1 = True
        End Sub

        Public Sub SetCursor2(id As Integer)
            GetItem(id).HasCursor2 = True
        End Sub

        ''' <summary>
        ''' A negative id clears the selection. Otherwise the IsSelected setter first clears every
        ''' other line, so only one line is ever selected.
        ''' </summary>
        Public Sub SetSelected(id As Integer)
            If id < 0 Then
                ClearSelected()
            Else
                GetItem(id).IsSelected = True
            End If
        End Sub

        Private Function ToIDName(li As LineInfo) As String
            Return li.DisplayIDName
        End Function

        Private Function ToName(li As LineInfo) As String
            Return li.Name
        End Function

        ''' <summary>
        ''' Holds one line's state: its points as added, color, visibility, vertical offset, and the
        ''' gain, MinMax and zoom values that UpdateScaleInfo turns into the label's per-division
        ''' text. The reference back to the owning list lets the flag setters enforce a single
        ''' owner.
        ''' </summary>
        Class LineInfo

            Sub New(owner As LineInfoListClass)
                _container = owner
            End Sub

            Private _container As LineInfoListClass

            Private _hasCursor1 As Boolean = False
            Private _hasCursor2 As Boolean = False
            Private _isSelected As Boolean = False
            Private _points As New List(Of ZGphPoint)
            ''' <summary>
            ''' The line's vertical position in Y-axis units. LoadInitialDataSet sets it from the
            ''' top down, and TBVScroll updates it when the selected line is moved.
            ''' </summary>
            Property CurYOffset As Single = 1.0!

            Property Id As Integer
            ''' <summary>
            ''' The gain applied when the line was last auto-scaled. ZoomLine multiplies it by the
            ''' zoom percentage, and PopulateAutoScaleData sets it to -1 in auto-scale-all mode.
            ''' </summary>
            Property LineGain As Double = 1.0!
            Property MinMax As Double = 0.0!

            ''' <summary>
            ''' Setting True first clears the flag on every line in the owning list, this one
            ''' included, and then sets it here, so at most one line holds cursor 1. Setting False
            ''' changes only this line.
            ''' </summary>
            Property HasCursor1() As Boolean
                Get
                    Return _hasCursor1
                End Get
                Set(value As Boolean)
                    If value Then _container.ClearCursor1()
                    _hasCursor1 = value
                End Set
            End Property

            ''' <summary>
            ''' Follows the same one-owner rule as HasCursor1, for cursor 2.
            ''' </summary>
            Property HasCursor2() As Boolean
                Get
                    Return _hasCursor2
                End Get
                Set(value As Boolean)
                    If value Then _container.ClearCursor2()
                    _hasCursor2 = value
                End Set
            End Property

            ''' <summary>
            ''' Follows the same one-owner rule, for the selected line.
            ''' </summary>
            Property IsSelected() As Boolean
                Get
                    Return _isSelected
                End Get
                Set(value As Boolean)
                    If value Then _container.ClearSelected()
                    _isSelected = value
                End Set
            End Property

            Property IsVisible As Boolean = True
            Property LineColor As Color
            Property Name As String

            ReadOnly Property Points As List(Of ZGphPoint)
                Get
                    Return _points
                End Get
            End Property

            ''' <summary>
            ''' Builds a one-based label: Id 0 with Name "Va" gives "1 Va". uibtnC1Sel_Click splits
            ''' on the first space and subtracts one to get the Id back, so the number must stay
            ''' first.
            ''' </summary>
            Function DisplayIDName() As String
                Return (Id + 1) & " " & Name
            End Function

            Function IsAutoZoomed() As Boolean
                Return ZoomVal = "0"
            End Function

            ''' <summary>
            ''' ZoomFactor records the last zoom-factor option used and ZoomScale the total vertical
            ''' scale applied to the curve. ZoomVal holds the zoom percentage as text, where "0"
            ''' means not zoomed (see IsAutoZoomed).
            ''' </summary>
            Property ZoomFactor As String = "50"
            Property ZoomScale As Double = 1.0
            Property ZoomVal As String = "0"

        End Class

        Delegate Function ScalePtsDelegate(id As Integer, ByRef outScale As Single) As List(Of ZGphPoint)

    End Class

#End Region

#Region "WindowSize Class"

    ''' <summary>
    ''' Pairs a menu caption with its time span. ToString returns the caption, so an instance can be
    ''' shown directly in a list.
    ''' </summary>
    Class WindowSize

        Public Sub New(text As String, value As TimeSpan)
            _text = text
            _value = value
        End Sub

        Private _text As String = String.Empty
        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        Private _value As TimeSpan = TimeSpan.FromMilliseconds(0)
        Public ReadOnly Property Value As TimeSpan
            Get
                Return _value
            End Get
        End Property

        Overrides Function ToString() As String
            Return _text
        End Function

    End Class

#End Region

    ''' <summary>
    ''' The option store for this control. SetOption marks each id as changed, and the ProcessItem
    ''' override applies one option by calling back into the owning control. The owner's graph,
    ''' labels and line list must therefore exist before options are processed.
    ''' </summary>
    Class GCOptClass
        Inherits ZGphOptions

        Private _gc As GphChannelUC
        Sub New(gphchl As GphChannelUC)
            MyBase.New()
            _gc = gphchl
        End Sub

        Public Sub AddOption(id As GphChannelUCOptionEnum, val As Object)
            SetOption(id, val)
        End Sub

        Public Overrides Sub ProcessItem(gph As ZedGraphControl, id As Integer)

            Select Case id

                Case GphChannelUCOptionEnum.ShowDates
                    ShowDates(gph, IsTrue(id))

                Case GphChannelUCOptionEnum.HighLightSelected
                    _gc.SetSelectedLine(_gc.LnInfoLst.GetSelectedLineId)

                Case GphChannelUCOptionEnum.ShowLineName
                    _gc.SyncLabelsWithLineInfo()

                Case GphChannelUCOptionEnum.ShowCustomCursorColor
                    _gc.SetTrackBarToCursorColor()

                Case GphChannelUCOptionEnum.ShowSlChColor
                    _gc.SetTrackBarToSelectedChannelColor(IsTrue(id))

                Case GphChannelUCOptionEnum.WindowSize  ' hrztl ctl
                    _gc.SetWindowSize(CType(_gc.GCOpt.Value(GphChannelUCOptionEnum.WindowSize, Nothing), TimeSpan))

                ' Falls back to "400" when no height is stored. LoadInitialDataSet removes this
                ' option before processing all options, so the first grid height comes from the
                ' line count.
                Case GphChannelUCOptionEnum.GridHeight  ' vrtc ctl
                    _gc.SetGridScrollHeight(ValueString(id, "400"), True)

                Case GphChannelUCOptionEnum.ZoomFactor
                    ' Zoom(-1) reapplies each affected line's stored zoom percentage with the new
                    ' factor.
                    _gc.Zoom(-1)

                Case GphChannelUCOptionEnum.HorizontalTimeAxisFormatMode
                    Basler.BESTCOMSPro.Utilities.ZGphUtils.Refresh(gph)

                Case GphChannelUCOptionEnum.AutoScaleAllChannels
                    _gc.ResetLinesToScaleType()

                Case GphChannelUCOptionEnum.ShowTriggerPosition
                    _gc.ShowTriggerPosition(IsTrue(GphChannelUCOptionEnum.ShowTriggerPosition))

                ' If the stored value is not a Color, the cast fails, the error is logged and
                ' black is used. The trigger marker is redrawn so its inverted color matches the
                ' new background.
                Case GphChannelUCOptionEnum.DefaultZGphBackColor
                    Dim bkClr As Color = Color.Black
                    Dim clrObj As Object = GetItemValue(id)
                    Try
                        bkClr = CType(clrObj, Color)
                    Catch ex As Exception
                        EventUtils.AddExceptionToEventLog(ex, True)
                    End Try
                    SetBackgroundColor(gph, bkClr)
                    _gc.ShowTriggerPosition(IsTrue(GphChannelUCOptionEnum.ShowTriggerPosition))

            End Select

        End Sub

        ''' <summary>
        ''' Stores the value and adds the id to the base class's changed list, so a later
        ''' changed-only pass applies it.
        ''' </summary>
        Public Sub SetOption(id As GphChannelUCOptionEnum, val As Object)
            MyBase.Item(id) = val
            _lstChanged.Add(id)
        End Sub

        ''' <summary>
        ''' Restyles the whole pane through the owner, because StyleGraph derives the axis, grid and
        ''' text colors from the fill.
        ''' </summary>
        Public Overrides Sub SetBackgroundColor(gph As ZedGraphControl, clr As Color)
            _gc.SetGridColor(clr)
        End Sub

        ''' <summary>
        ''' Shows or hides the major and minor grids on both axes together, then redraws.
        ''' </summary>
        Public Overrides Sub ShowGrid(gph As ZedGraphControl, show As Boolean)

            If show Then
                gph.GraphPane.XAxis.MajorGrid.IsVisible = True
                gph.GraphPane.XAxis.MinorGrid.IsVisible = True
                gph.GraphPane.YAxis.MajorGrid.IsVisible = True
                gph.GraphPane.YAxis.MinorGrid.IsVisible = True
            Else
                gph.GraphPane.XAxis.MajorGrid.IsVisible = False
                gph.GraphPane.XAxis.MinorGrid.IsVisible = False
                gph.GraphPane.YAxis.MajorGrid.IsVisible = False
                gph.GraphPane.YAxis.MinorGrid.IsVisible = False
            End If

            Utilities.ZGphUtils.Refresh(gph)

        End Sub

        Private Function GetCurveName(ci As CurveItem) As String
            Return ci.Tag
        End Function

        ''' <summary>
        ''' XScaleFormatEvent reads the ShowDates option each time ticks are drawn, so a redraw is
        ''' all this option needs.
        ''' </summary>
        Private Sub ShowDates(gph As ZedGraphControl, show As Boolean)
            Utilities.ZGphUtils.Refresh(gph)
        End Sub

    End Class

#Region "Class YAxisSettings"

    ''' <summary>
    ''' Holds the vertical layout in Y-axis units. Field initializers run in order, so LineSize
    ''' becomes LineSpacing/2 = 10 and MaxSize starts equal to WindowSize, 200.
    ''' </summary>
    Private Class YAxisSettings
        Public InitOffset As Integer = 10
        Public LineSpacing As Integer = 20
        Public LineSize As Integer = LineSpacing / 2
        Public WindowSize As Integer = 200
        Public MaxSize As Integer = WindowSize
        Public DefaultYFormat As String = "{0:0.0000##}"

        ''' <summary>
        ''' The grid height for linecount lines is InitOffset + (LineSpacing + LineSize) ×
        ''' linecount, but never less than WindowSize; the result is also stored in MaxSize. For 3
        ''' lines, 10 + 90 = 100, so it returns 200; for 10 lines it returns 310.
        ''' </summary>
        Public Function GetMaxSize(linecount As Integer) As Integer
            Dim ysize As Integer = InitOffset + LineSpacing * linecount + LineSize * linecount
            If ysize < WindowSize Then
                MaxSize = WindowSize
                Return MaxSize
            Else
                MaxSize = ysize
                Return MaxSize
            End If
        End Function
    End Class

#End Region

    ''' <summary>
    ''' MaxSize is the X extent in milliseconds used for the horizontal scroll range and the cursor
    ''' track bars; Initialize replaces it with MaxHistoricalWindowSize. MinWindowSize is the
    ''' smallest X span allowed, 1 ms.
    ''' </summary>
    Private Class XAxisSettings
        Public MaxSize As Integer = 9999
        Public MinWindowSize As Integer = 1
    End Class

#Region "Member Variables"

    ''' <summary>
    ''' A line's id is both its index here and its curve tag text. Cleanup sets this field to
    ''' Nothing, so LnInfoLst must not be used after FormClosing.
    ''' </summary>
    Private _lnInfoLst As New LineInfoListClass
    ''' <summary>
    ''' Used until Initialize or SetOptions supplies another instance.
    ''' </summary>
    Private GCOpt As New GCOptClass(Me)
    Private _startDate As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' Milliseconds per sample, read from the SampleRate option in Initialize. It turns sample
    ''' counts into X positions for the end date and the trigger marker.
    ''' </summary>
    Private _sampleRate As Single = 1
    ''' <summary>
    ''' The last computed cursor positions. ShowCursorCoordinates writes them and
    ''' CalcDeltaCoordinates reads them for the delta readout.
    ''' </summary>
    Private _c1Point As New ZGphPoint(0, 0)
    Private _c2Point As New ZGphPoint(0, 0)
    Private _YSettings As New YAxisSettings
    Private _XSettings As New XAxisSettings
    ''' <summary>
    ''' One menu shared by all line labels; its handlers read SourceControl to find the label that
    ''' was clicked.
    ''' </summary>
    Private _labelContextMenu As New ContextMenuStrip()
    Private _gphContextMenu As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Enabled states saved by BeginCursorAction and BeginVScrollAction and restored by the
    ''' matching End calls.
    ''' </summary>
    Private _c1Enabled As Boolean = False
    Private _c2Enabled As Boolean = False
    Private _selEnabled As Boolean
    ''' <summary>
    ''' Makes LoadInitialDataSet run only once. ClearGraph resets it so the next ShowData rebuilds
    ''' the view.
    ''' </summary>
    Private _initialDataSetLoaded As Boolean = False
    Private _ignoreResize As Boolean
    Private ReadOnly log As TracerX.Logger =
        TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.GphChannelUC")

#End Region

#Region "Form and Graph Settings"

    ''' <summary>
    ''' Hooks the ZedGraph context-menu builder when the control loads; Cleanup removes the same
    ''' handler.
    ''' </summary>
    Private Sub Control_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AddHandler uiGph.ContextMenuBuilder, AddressOf uiGph_ContextMenuBuilder
    End Sub

    ''' <summary>
    ''' Must run before any data is shown. It installs the options, styles the pane with the initial
    ''' background, and turns off automatic axis scaling so the ranges set here hold. It sets X to
    ''' 0..MaxHistoricalWindowSize and copies that value and the sample rate into fields used later.
    ''' The selection marker is parked at Top -50, out of sight, and the window-size menu is filled.
    ''' </summary>
    Public Sub Initialize(opt As GCOptClass)
        GCOpt = opt
        FormatGraph(uiGph, GCOpt.Value(GphChannelUCOptionEnum.InitialZGphBackColor, Nothing),
            AddressOf StyleGraph)

        Utilities.ZGphUtils.SetAutoXMinMax(uiGph, False)
        Utilities.ZGphUtils.SetAutoYMinMax(uiGph, False)
        SetGridHeight(_YSettings.MaxSize.ToString)
        Utilities.ZGphUtils.SetXMinMax(uiGph, 0,
            GCOpt.ValueInteger(GphChannelUCOptionEnum.MaxHistoricalWindowSize, 0))

        _sampleRate = CType(GCOpt.Value(GphChannelUCOptionEnum.SampleRate, Nothing), TimeSpan).TotalMilliseconds
        _XSettings.MaxSize = GCOpt.ValueInteger(GphChannelUCOptionEnum.MaxHistoricalWindowSize, 0)
        uiSelLabel.Top = -50

        InitializeWindowSize()

    End Sub

    ''' <summary>
    ''' Collects the channel labels first and removes and disposes them afterwards, so the Controls
    ''' collection is not changed while it is walked. Each label's double-click handler is detached;
    ''' other controls in the panel stay.
    ''' </summary>
    Private Sub ClearLabels()
        Dim lst As New List(Of Control)
        Dim id As Integer
        Dim ctl As Control
        Dim lbl As GphChannelLabel

        For i = uiLabels.Controls.Count - 1 To 0 Step -1
            ctl = uiLabels.Controls(i)
            If IsLabel(ctl, id) Then
                lbl = CType(ctl, GphChannelLabel)
                lst.Add(lbl)
                RemoveHandler lbl.LabelDblClick, AddressOf Label_DoubleClick
            End If
        Next

        For Each ct In lst
            uiLabels.Controls.Remove(ct)
            ct.Dispose()
        Next

        lst.Clear()

    End Sub

    ''' <summary>
    ''' Tears the control down: labels, handlers, curves, line data, menus and the ZedGraph control
    ''' itself. All steps share one Try, so a failure is logged and the remaining steps are skipped.
    ''' The line list and the pane are left as Nothing, so this must be the last call.
    ''' </summary>
    Private Sub Cleanup()

        Using log.VerboseCall()
            Try
                ClearLabels()
                RemoveHandler uiGph.ContextMenuBuilder, AddressOf uiGph_ContextMenuBuilder
                Utilities.ZGphUtils.Clear(uiGph, False, False)
                LnInfoLst.ClearData()
                _lnInfoLst = Nothing
                Utilities.ZGphUtils.Menu.RemoveContextMenu(_gphContextMenu)
                _labelContextMenu = Nothing
                _gphContextMenu = Nothing
                uiGph.GraphPane.CurveList.Clear()
                uiGph.GraphPane.CurveList = Nothing
                uiGph.Dispose()
                uiGph.GraphPane = Nothing
                GC.Collect()
                For Each item In uiWindowSize.DropDownItems
                    RemoveHandler DirectCast(item, ToolStripItem).Click, AddressOf WindowSize_Click
                Next
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using

    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property LnInfoLst() As LineInfoListClass
        Get
            Return _lnInfoLst
        End Get
    End Property

    ' The header (DataLoggers' GphChannelHeaderUC) reaches the lines, actions and options here.
    Private Function Lines() As DataLoggers.IGphLines Implements DataLoggers.IGphChannel.Lines
        Return LnInfoLst
    End Function

    ''' <summary>
    ''' The header's enum values are cast directly to this control's enums, so both enums must keep
    ''' the same numeric values.
    ''' </summary>
    Private Sub HeaderAction(id As DataLoggers.GphChannelUCActionEnum, Optional val As Object = Nothing) Implements DataLoggers.IGphChannel.ProcessAction
        ProcessAction(CType(id, GphChannelUCActionEnum), val)
    End Sub

    Private Sub HeaderOption(id As DataLoggers.GraphOption, val As Object, Optional processImmediately As Boolean = False) Implements DataLoggers.IGphChannel.SetOption
        SetOption(CType(id, GphChannelUCOptionEnum), val, processImmediately)
    End Sub

    ''' <summary>
    ''' While this is true, MoveCursor returns at once. MoveCursor sets it around its own
    ''' programmatic track bar update.
    ''' </summary>
    Public Property RealTimeMode() As Boolean = False
    Public Property RealTimeSampleSize() As Integer = 1
    Public Property SuspendEventProcessing() As Boolean = False

    Public ReadOnly Property GraphControl As ZedGraphControl
        Get
            Return uiGph
        End Get
    End Property

#End Region

#Region "Ctx Menus"

    Private Sub uiGph_Resize(sender As Object, e As System.EventArgs) Handles uiGph.Resize
        ' Each resize asks the host to redraw, unless IgnoreResize is set.
        If Not IgnoreResize Then RaiseEvent RefreshGraph()
    End Sub

    Private Sub MakeCursor1(sender As Object, e As EventArgs)
        ' SourceControl is the label the menu opened on, and its Tag holds the line id as an
        ' integer (see CreateLabel).
        Dim lbl As Control = _labelContextMenu.SourceControl
        SetCursor1(CInt(lbl.Tag))
    End Sub

    Private Sub MakeCursor2(sender As Object, e As EventArgs)
        Dim lbl As Control = _labelContextMenu.SourceControl
        SetCursor2(CInt(lbl.Tag))
    End Sub

    Private Sub uiZGphContextMenuMoveCursor1IntoView_Click(sender As Object, e As EventArgs)
        MoveCursor1IntoView()
    End Sub

    Private Sub uiZGphContextMenuMoveCursor2IntoView_Click(sender As Object, e As EventArgs)
        MoveCursor2IntoView()
    End Sub

    Private Sub uiC1Label_DoubleClick(sender As Object, e As EventArgs) Handles uiC1Label.DoubleClick
        ' Double-clicking a cursor label brings that cursor back into the visible X range if it
        ' has scrolled out.
        MoveCursorIntoView(_C1NAME)
    End Sub

    Private Sub uiC2Label_DoubleClick(sender As Object, e As EventArgs) Handles uiC2Label.DoubleClick
        MoveCursorIntoView(_C2NAME)
    End Sub

#End Region

#Region "Gph Input"

    ''' <summary>
    ''' Axis lines, tick text, grids and the border all take the inverse of the pane fill color so
    ''' they contrast with the background. The Y scale text is hidden because each line is drawn at
    ''' its own vertical offset; per-line values appear in the labels' per-division text instead.
    ''' </summary>
    Private Function StyleGraph(gphPane As GraphPane) As GraphPane
        Dim fClr As Color
        fClr = gphPane.Fill.Color
        With gphPane
            .Title.IsVisible = False
            .Legend.IsVisible = False
            .Chart.Fill.IsVisible = False
            .XAxis.Title.IsVisible = False
            .YAxis.Title.IsVisible = False
            .YAxis.Scale.IsVisible = False
            .XAxis.Color = InvertColor(fClr)
            .YAxis.Color = InvertColor(fClr)
            .XAxis.Scale.IsPreventLabelOverlap = True
            .XAxis.Scale.FontSpec.FontColor = InvertColor(fClr)
            .YAxis.Scale.FontSpec.FontColor = InvertColor(fClr)
            .Chart.Border.Color = InvertColor(fClr)
            .XAxis.Scale.FontSpec.Size = 12
            .IsFontsScaled = False
            ' Grid visibility follows the GridLines option as an integer: any nonzero value shows
            ' all four grids.
            .XAxis.MajorGrid.IsVisible = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.GridLines, 0), Boolean)
            .XAxis.MinorGrid.IsVisible = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.GridLines, 0), Boolean)
            .XAxis.MajorGrid.Color = InvertColor(fClr)
            .XAxis.MinorGrid.Color = InvertColor(fClr)
            .XAxis.MinorTic.Color = InvertColor(fClr)
            .YAxis.MajorGrid.Color = InvertColor(fClr)
            .YAxis.MinorGrid.Color = InvertColor(fClr)
            .YAxis.MajorGrid.IsVisible = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.GridLines, 0), Boolean)
            .YAxis.MinorGrid.IsVisible = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.GridLines, 0), Boolean)
            .YAxis.MajorTic.Color = InvertColor(fClr)
            .YAxis.MinorTic.Color = InvertColor(fClr)
        End With

        Return gphPane
    End Function

    Private Sub uiGph_ScrollDoneEvent(sender As ZedGraphControl, scrollBar As ScrollBar, oldState As ZoomState, newState As ZoomState) Handles uiGph.ScrollDoneEvent
        ' After the user scrolls, the track bars and labels are re-synced to the new view, and the
        ' host receives the new X range.
        GraphScrollDone()
        RaiseEvent XAxisChanged(uiGph.GraphPane.XAxis.Scale.Min, uiGph.GraphPane.XAxis.Scale.Max)
    End Sub

    Private Sub GraphScrollDone()
        ' Re-derives every view-dependent control from the axis ranges: the selected line's
        ' vertical bar, the label positions and both cursor bars.
        SyncSelItemTrackBar()
        SyncAllLabelPositionsWithLines()
        SyncCursorTrackBar(_C1NAME)
        SyncCursorTrackBar(_C2NAME)
    End Sub

    ''' <summary>
    ''' Aligns the track bars with the chart area inside the pane, which can be inset from the
    ''' control. A chart rect with Left 40 and Width 500 puts each cursor bar at x 30 with width
    ''' 515; the vertical bar is placed the same way against the chart's top and height. The
    ''' Begin/End pairs enable the bars for the resize and then restore their earlier Enabled
    ''' states.
    ''' </summary>
    Private Sub AlignTBWithGraph()

        Dim x As Single
        Dim w As Single

        uiTBPanel.Left = uiGph.Left
        uiTBPanel.Width = uiGph.Width

        With uiGph
            x = .GraphPane.Chart.Rect.Left
            w = .GraphPane.Chart.Rect.Width

            Dim y = .Location.Y + .GraphPane.Chart.Rect.Top
            Dim h = .GraphPane.Chart.Rect.Height

            BeginCursorAction()
            BeginVScrollAction()
            uiTBCursor1.Location = New Point(CInt(x - _TBSTARTPAD), uiTBCursor1.Location.Y)
            uiTBCursor1.Width = CInt(w + _TBENDPAD)
            uiTBCursor2.Location = New Point(CInt(x - _TBSTARTPAD), uiTBCursor2.Location.Y)
            uiTBCursor2.Width = CInt(w + _TBENDPAD)
            uiTBVScroll.Location = New Point(uiTBVScroll.Location.X, CInt(y - _TBSTARTPAD))
            uiTBVScroll.Height = CInt(h + _TBENDPAD)
            EndCursorAction()
            EndVScrollAction()

        End With

    End Sub

    ''' <summary>
    ''' Runs each time ZedGraph opens its menu. It removes the set-default, unzoom and undo-all
    ''' items and adds cursor, selection and scaling commands. The last two items show as checked
    ''' according to the current options. The strip is kept so Cleanup can remove it.
    ''' </summary>
    Private Sub uiGph_ContextMenuBuilder(control As ZedGraphControl, menuStrip As System.Windows.Forms.ContextMenuStrip, mousePt As System.Drawing.Point, objState As ZedGraphControl.ContextMenuObjectState)
        _gphContextMenu = menuStrip
        Utilities.ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        Utilities.ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
        Utilities.ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "unzoom")
        Utilities.ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "undo_all")
        Utilities.ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1010, "Goto Cursor 1"), AddressOf evtGotoCursor1, 0, False)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1011, "Goto Cursor 2"), AddressOf evtGotoCursor2, 1, False)
        Utilities.ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1012, "Move Cursor 1 Into View"), AddressOf evtMoveCursor1IntoView, 2, False)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1013, "Move Cursor 2 Into View"), AddressOf evtMoveCursor2IntoView, 3, False)
        Utilities.ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1014, "Goto Selected Item"), AddressOf evtGotoSelectedItem, 4, False)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1015, "Move Selected Item Into View"), AddressOf evtMoveSelectedItemIntoView, 5, False)
        Utilities.ZGphUtils.Menu.AddContextMenuSeparator(menuStrip)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(1016, "Set All Channnels To Default Vertical Scale"), AddressOf evtSetAllChannelsDefaultVerticalScale, 6, False)
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(347, "Zoom All Channels"), AddressOf evtSetZoomAllChannelsOption, 7, GCOpt.IsTrue(GphChannelUCOptionEnum.ZoomAllChannels))
        Utilities.ZGphUtils.Menu.AddContextMenu(menuStrip, MLString.ml_string(348, "Scale Channels Independently"), AddressOf evtScaleAllChannelsIndependently, 8, GCOpt.IsTrue(GphChannelUCOptionEnum.AutoScaleAllChannels))
    End Sub

#End Region

#Region " Cursor Labels "

    ''' <summary>
    ''' Updates the X and Y readouts for one cursor and the delta between the two cursors. The new
    ''' point is saved in _c1Point or _c2Point before the delta is computed, so the delta uses the
    ''' position of the cursor just moved. If no line owns the cursor, its readouts are left
    ''' unchanged. Errors are logged.
    ''' </summary>
    Private Sub ShowCursorCoordinates(cName As String, x As Single)

        Try

            Dim x1Lbl As ToolStripStatusLabel
            Dim y1Lbl As ToolStripStatusLabel
            Dim x1, y1 As String
            Dim lineid As Integer

            x1 = String.Empty
            y1 = String.Empty

            Select Case cName
                Case _C1NAME ''does not handle if trigger pos
                    x1Lbl = uiTSC1XVal
                    y1Lbl = uiTSC1YVal
                    lineid = LnInfoLst.GetCursor1Id
                    If lineid = -1 Then Exit Sub
                    _c1Point = GetCoordinates(x, lineid, x1, y1)
                Case _C2NAME
                    x1Lbl = uiTSC2XVal
                    y1Lbl = uiTSC2YVal
                    lineid = LnInfoLst.GetCursor2Id
                    If lineid = -1 Then Exit Sub
                    _c2Point = GetCoordinates(x, lineid, x1, y1)
                Case Else
                    Exit Sub
            End Select

            If lineid = -1 Then Exit Sub

            x1Lbl.Text = x1
            y1Lbl.Text = y1

            Dim dx As String = String.Empty
            Dim dy As String = String.Empty

            CalcDeltaCoordinates(dx, dy)
            uiTSdXVal.Text = dx
            uiTSdYVal.Text = dy

        Catch ex As Exception
            log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the display strings for a cursor at x on one line. The X text is the session start
    ''' plus x ms in general date format when ShowDates is on, and FormatXNum otherwise. FindXInfo
    ''' locates x in the line's points with a 1e-9 tolerance. Status 0 means point p1 matched, and
    ''' its Y is used; otherwise Y is interpolated between p1 and p2, and the returned point takes
    ''' its X from x2.
    ''' </summary>
    Private Function GetCoordinates(x As Single, lineid As Integer, ByRef xOut As String, ByRef yOut As String) As ZGphPoint

        Dim lnfo As LineInfoListClass.LineInfo
        Dim startDate As DateTime
        Dim x1, x2, y2 As Single
        Dim p1, p2, status, ipt As Integer

        Try
            ' If the StartOfSession option cannot be read as a date, the current time is used.
            startDate = CDate(GCOpt.Value(GphChannelUCOptionEnum.StartOfSession, Now))
        Catch ex As Exception
            startDate = Now
        End Try

        If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowDates) Then
            Dim dt = startDate
            dt = dt.AddMilliseconds(x)
            xOut = dt.ToString("G")
        Else
            xOut = FormatXNum(x)
        End If

        lnfo = LnInfoLst.Item(lineid)
        ipt = -1
        FindXInfo(lnfo.Points, x, x1, x2, p1, p2, status, 0.000000001!)

        If status = 0 Then
            ipt = p1
            yOut = lnfo.Points(ipt).Y.ToString
            Return New ZGphPoint(x, lnfo.Points(ipt).Y)
        Else
            InterpolateY(lnfo.Points, x, p1, p2, y2)
            yOut = y2.ToString
            Return New ZGphPoint(x2, y2)
        End If

    End Function

    ''' <summary>
    ''' Fills the deltas only when both cursors have an owning line; otherwise dx and dy stay empty
    ''' and the readouts are blanked. Both lookups run because And does not short-circuit. With
    ''' dates shown, dx is the absolute span: cursors at 500 and 2000 ms give 00:00:01.5000000.
    ''' Otherwise FormatXNum of the distance gives "1.50 s".
    ''' </summary>
    Private Sub CalcDeltaCoordinates(ByRef dxOut As String, ByRef dyOut As String)

        Dim id1, id2 As Integer
        Dim dt As DateTime

        If LnInfoLst.HasCursor1(id1) And LnInfoLst.HasCursor2(id2) Then

            If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowDates) Then

                dt = CDate(GCOpt.Value(GphChannelUCOptionEnum.StartOfSession, Now))
                Dim dt1 = dt.AddMilliseconds(_c1Point.X)
                Dim dt2 = dt.AddMilliseconds(_c2Point.X)
                Dim ts As TimeSpan = (dt1 - dt2).Duration
                dxOut = ts.ToString
            Else
                dxOut = FormatXNum(Math.Abs(_c1Point.X - _c2Point.X))
            End If
            dyOut = Math.Abs(_c1Point.Y - _c2Point.Y).ToString
        End If

    End Sub

#End Region

#Region "VBar Lower Limit"

    ''' <summary>
    ''' Takes a height in Y units as text and ignores non-numeric text. A height no larger than the
    ''' 200-unit window changes nothing and only reports the window size back. A larger height is
    ''' stored as the GridHeight option and becomes the vertical scroll range, and any enabled
    ''' cursors are redrawn to that height.
    ''' </summary>
    Private Sub SetGridScrollHeight(shgt As String, Optional RefreshGph As Boolean = False)

        Dim hgt As Integer

        If shgt.Trim <> String.Empty AndAlso IsNumeric(shgt) AndAlso Integer.TryParse(shgt, hgt) Then

            If hgt <= _YSettings.WindowSize Then
                RaiseEvent GridHeightChanged(_YSettings.WindowSize)
            Else
                Dim startLine As Single

                GCOpt.SetOption(GphChannelUCOptionEnum.GridHeight, hgt)
                InitVScroll(uiGph, 0, hgt)
                InitTrackBar(uiTBVScroll, 0, _YSettings.WindowSize, 1, 5, 10)
                If uiTBCursor1.Enabled Then SetCursorHeight(_C1NAME, hgt)
                If uiTBCursor2.Enabled Then SetCursorHeight(_C2NAME, hgt)
                ' Puts the view's top 10 units below the top line's offset when that leaves a full
                ' window above 0. An offset of 300 gives a view of 90..290; otherwise the view
                ' shows the top band of the grid.
                startLine = LnInfoLst.FindFirstLineYValue - 10
                If startLine - _YSettings.WindowSize > 0 Then
                    Utilities.ZGphUtils.SetYMinMax(uiGph, startLine - _YSettings.WindowSize, startLine)
                Else
                    Utilities.ZGphUtils.SetYMinMax(uiGph, hgt - _YSettings.WindowSize, hgt)
                End If
                Utilities.ZGphUtils.Line.Refresh(uiGph)
                Utilities.ZGphUtils.Refresh(uiGph)
                RaiseEvent GridHeightChanged(hgt)
                If RefreshGph Then RaiseEvent RefreshGraph()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Keeps the Y minimum and sets the maximum h units above it; enabled cursors are redrawn to
    ''' height h. Empty or non-integer text does nothing.
    ''' </summary>
    Private Sub SetGridHeight(hgt As String)
        Dim h As Integer
        If hgt <> String.Empty AndAlso Integer.TryParse(hgt, h) Then
            uiGph.GraphPane.YAxis.Scale.Max = uiGph.GraphPane.YAxis.Scale.Min + h
            If uiTBCursor1.Enabled Then SetCursorHeight(_C1NAME, h)
            If uiTBCursor2.Enabled Then SetCursorHeight(_C2NAME, h)
        End If
    End Sub

#End Region

#Region "Horizontal Window Size"

    ''' <summary>
    ''' Sets the X span to sz in whole milliseconds, at least MinWindowSize, keeping the left edge,
    ''' and re-syncs the cursor bars inside a Begin/EndCursorAction pair. Returns the width used.
    ''' </summary>
    Private Function SetWindowSize(sz As TimeSpan) As Long
        BeginCursorAction()
        Dim sc = uiGph.GraphPane.XAxis.Scale
        Dim width As Long = CType(sz.TotalMilliseconds, Long)
        If width <= _XSettings.MinWindowSize Then width = _XSettings.MinWindowSize
        sc.Max = sc.Min + width
        Utilities.ZGphUtils.SetXMinMax(uiGph, sc.Min, sc.Max)
        SyncCursorTrackBar(_C1NAME)
        SyncCursorTrackBar(_C2NAME)
        Utilities.ZGphUtils.Refresh(uiGph)
        EndCursorAction()

        ' Shows the first menu item whose span is at least sz. Items are added in ascending order,
        ' so this is the smallest covering span; 700 ms selects "1 sec".
        For Each tiFo As ToolStripItem In uiWindowSize.DropDownItems
            If tiFo IsNot Nothing AndAlso tiFo.Tag IsNot Nothing Then
                Dim szFo As TimeSpan = CType(tiFo.Tag, TimeSpan)
                If szFo.TotalMilliseconds >= sz.TotalMilliseconds Then
                    tiFo.Select()
                    uiWindowSize.Text = tiFo.Text
                    Exit For
                End If
            End If

        Next

        RaiseEvent XAxisChanged(sc.Min, sc.Max)

        Return width

    End Function

#End Region

#Region "Line Points"

    ''' <summary>
    ''' Builds tooltip text for a hovered point on a data line: the curve label, or the tag when
    ''' there is no label, then "X:… Y:…" from GetCoordinates on a second row. The tag is converted
    ''' to an Integer line index, so it must be the line id. Cursor and trigger curves get no
    ''' tooltip.
    ''' </summary>
    Private Function uiGph_PointValueEvent(sender As ZedGraphControl, pane As GraphPane, curve As CurveItem, iPt As Integer) As String Handles uiGph.PointValueEvent
        Dim sX As String = String.Empty
        Dim sY As String = String.Empty

        If curve.Tag IsNot Nothing AndAlso IsLine(curve) Then
            GetCoordinates(CType(curve(iPt), PointPairBase).X, CType(curve.Tag, Integer), sX, sY)
            If curve.Label IsNot Nothing Then
                Return String.Format("{0}" & vbNewLine & "X:{1} Y:{2}", curve.Label.Text, sX, sY)
            Else
                Return String.Format("{0}" & vbNewLine & "X:{1} Y:{2}", curve.Tag, sX, sY)
            End If
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Formats X tick labels, where X is milliseconds since the session start. With dates shown,
    ''' each tick gets a short date and a long time on two lines. Otherwise
    ''' HorizontalTimeAxisFormatMode decides: for 90500, None gives "90.5 s", Duration gives
    ''' "00:01:30.5000000" and FormattedTime gives "1 min, 30 s". Unknown modes print the raw
    ''' number.
    ''' </summary>
    Private Function XScaleFormatEvent(pane As GraphPane, axis As Axis, val As Double, index As Integer) As String

        If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowDates) Then
            Dim startDate As DateTime = CDate(GCOpt.Value(GphChannelUCOptionEnum.StartOfSession, Now))
            Dim dt = startDate.AddMilliseconds(val)
            Return String.Format("{0}{1}{2}", dt.ToShortDateString, Environment.NewLine, dt.ToLongTimeString)
        Else
            Dim mode As XCoordFormatEnum = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.HorizontalTimeAxisFormatMode, 0), XCoordFormatEnum)
            Select Case mode
                Case XCoordFormatEnum.None
                    Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
                    Return String.Format("{0} s", ts.TotalSeconds)
                Case XCoordFormatEnum.Duration
                    Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
                    Return ts.ToString
                Case XCoordFormatEnum.FormattedTime
                    Dim ts As TimeSpan = TimeSpan.FromMilliseconds(val)
                    ' The unit grows with the size of the value. Spans under 2 days use the
                    ' singular "day" text, and a newline splits hours from minutes.
                    If ts.TotalSeconds < 1 Then
                        Return String.Format(MLString.ml_string(1017, "{0} ms"), ts.TotalMilliseconds)
                    ElseIf ts.TotalMinutes < 1 Then
                        Return String.Format(MLString.ml_string(1018, "{0} s"), ts.TotalSeconds)
                    ElseIf ts.TotalHours < 1 Then
                        Return String.Format(MLString.ml_string(1019, "{0} min, {1} s"), ts.Minutes, ts.Seconds)
                    ElseIf ts.TotalDays < 1 Then
                        Return String.Format(MLString.ml_string(1020, "{0} hr{3}{1} min, {2} s"), ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
                    ElseIf ts.TotalDays < 2 Then
                        Return String.Format(MLString.ml_string(1021, "{0} day, {1} hr{4}{2} min, {3} s"), ts.Days, ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
                    Else
                        Return String.Format(MLString.ml_string(1022, "{0} days, {1} hr{4}{2} min, {3} s"), ts.Days, ts.Hours, ts.Minutes, ts.Seconds, Environment.NewLine)
                    End If
                Case Else
                    Return val.ToString
            End Select
        End If

    End Function

    ''' <summary>
    ''' Shifts every point so the first one sits at offset, keeping the line's shape, and returns
    ''' the old first Y in orgOffset. With a first Y of 3.2 and an offset of 100, 3.2 becomes 100
    ''' and 5.0 becomes 101.8. An empty list is left alone and orgOffset is unchanged.
    ''' </summary>
    Private Sub AdjustLinePoints(lst As List(Of ZGphPoint), offset As Integer, ByRef orgOffset As Single)

        Dim curoffset As Single
        If lst.Count <> 0 Then
            curoffset = lst.Item(0).Y
            For Each zp In lst
                zp.Y += -1 * curoffset + offset
            Next
            orgOffset = curoffset
        End If

    End Sub

    ''' <summary>
    ''' On OK, the chosen color goes to the curve, the stored line and the label. Through
    ''' SyncCursorsWithLineInfo it also reaches any cursor curve and track bar owned by that line.
    ''' Cancel changes nothing.
    ''' </summary>
    Private Sub SetLineColor(id As Integer)

        Using cd As New ColorDialog
            If cd.ShowDialog() = DialogResult.OK Then
                FindCurve(uiGph, id.ToString).Color = cd.Color
                LnInfoLst.Item(id).LineColor = cd.Color
                SyncLabelWithLineInfo(id)
                SyncCursorsWithLineInfo()
                Utilities.ZGphUtils.Refresh(uiGph)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Data lines are curves whose tag is neither a cursor name nor the trigger name.
    ''' </summary>
    Private Function IsLine(ci As CurveItem) As Boolean
        If ci.Tag Is Nothing Then Return False
        Dim sName = CType(ci.Tag, String)
        Return (sName <> _C1NAME AndAlso sName <> _C2NAME AndAlso sName <> TRIGGER_POSITION_NAME)
    End Function

    ''' <summary>
    ''' Pushes visibility and color from each stored line to its curve, found by its id tag.
    ''' </summary>
    Private Sub SynLinesWithLineInfo()
        For Each ln In LnInfoLst
            Dim ci As CurveItem = FindCurve(uiGph, ln.Id.ToString)
            ci.IsVisible = ln.IsVisible
            ci.Color = ln.LineColor
        Next
    End Sub

    ''' <summary>
    ''' Centers the line's label on the line's start Y, and centers any selection picture tagged
    ''' with the same id next to that label.
    ''' </summary>
    Protected Sub MoveCurveLabel(id As String)

        Dim lbl As Control
        Dim y As Single

        y = GetCurveYStart(uiGph, id.ToString)
        lbl = GetLabelByID(id)
        lbl.Top = GetLabelPosition(y, lbl)
        Dim lblsel = GetLabelSelect(id)
        If lblsel IsNot Nothing Then lblsel.Top = lbl.Top + CInt(lbl.Height / 2) - CInt(lblsel.Height / 2)
    End Sub

    ''' <summary>
    ''' Converts a Y value to a pixel row through the pane transform and subtracts half the label
    ''' height, so the label is centered on the line. Values outside the visible Y range return -50,
    ''' which places the label out of sight.
    ''' </summary>
    Private Function GetLabelPosition(y As Single, lbl As Control) As Integer
        If IsYValueInView(uiGph, y) Then Return CInt(uiGph.GraphPane.GeneralTransform(0.0!, y, CoordType.AxisXYScale).Y) - CInt(lbl.Height / 2)
        Return -50
    End Function

#End Region

#Region " Labels "

    Private Sub uiExpandLabels_Click(sender As System.Object, e As System.EventArgs) Handles uiExpandLabels.Click
        ' Expanding widens the panel and shows full cursor names; collapsing narrows it and
        ' shortens them.
        uiLabels.Width = _LABELPANELLARGEWIDTH
        uiExpandLabels.Visible = False
        uiCollapseLabels.Visible = True
        LongCursorNames()
    End Sub

    Private Sub uiCollapseLabels_Click(sender As System.Object, e As System.EventArgs) Handles uiCollapseLabels.Click
        uiLabels.Width = _LABELPANELSMALLWIDTH
        uiExpandLabels.Visible = True
        uiCollapseLabels.Visible = False
        ShortCursorNames()
    End Sub

    ''' <summary>
    ''' Adds one label for a line, colored like the line and centered on its Y position. Tag is
    ''' first set to the id text and then to the integer id; the integer stays, and IsLabel reads it
    ''' with CInt. Every label uses the shared context menu and the double-click handler that
    ''' ClearLabels later removes.
    ''' </summary>
    Private Sub CreateLabel(name As String, Id As Integer, y As Single, clr As Color)

        Dim lbl As New GphChannelLabel
        With lbl
            .BorderStyle = BorderStyle.FixedSingle
            .BackColor = clr
            .AutoSize = False
            .SetLabel1(GetLabelText(Id, name))
            .SetLabel2(String.Empty)
            .Tag = Id.ToString
            .Top = GetLabelPosition(y, lbl)
            .Left = _LBLPANELLEFTMARGIN
            .Width = (uiLabels.Width - .Left - _LBLPANELRIGHTMARGIN)
            .Name = String.Format("uiLabel{0}", Id)
            .Tag = Id
            .ContextMenuStrip = _labelContextMenu
            AddHandler lbl.LabelDblClick, AddressOf Label_DoubleClick
        End With

        uiToolTip.SetToolTip(lbl, lbl.Text)

        uiLabels.Controls.Add(lbl)

    End Sub

    ''' <summary>
    ''' The first double-click on a label selects its line and brings its label to the front. A
    ''' double-click on the line that is already selected opens the color dialog instead. In both
    ''' cases the label is repositioned afterwards.
    ''' </summary>
    Private Sub Label_DoubleClick(sender As GphChannelLabel)

        Dim wasSelected As Integer

        wasSelected = CInt(sender.Tag)

        If LnInfoLst.GetSelectedLineId <> wasSelected Then
            SetSelectedLineDetails(wasSelected)
            BringSelectedLineToFront(wasSelected)
        Else
            SetLineColor(wasSelected)
        End If

        SyncLabelPositionWithLine(wasSelected)

    End Sub

    Private Sub Label_SetColor(sender As Object, e As EventArgs)
        Dim lbl As Control = _labelContextMenu.SourceControl
        SetLineColor(CInt(lbl.Tag))
    End Sub

    Private Sub uiLabels_Resize(sender As Object, e As System.EventArgs) Handles uiLabels.Resize
        ResizeLabels()
    End Sub

    ''' <summary>
    ''' Fits each label's width to the panel, leaving the right margin: a 100-wide panel with Left
    ''' 16 gives width 74. It stops at the first label that would fall below _MINLBLWIDTH.
    ''' CreateLabel gives every label the same Left, so in that case none are resized.
    ''' </summary>
    Private Sub ResizeLabels()
        For Each ct As Control In uiLabels.Controls
            If TypeOf ct Is GphChannelLabel Then
                If uiLabels.Width < ct.Left + _MINLBLWIDTH Then
                    Exit Sub
                Else
                    ct.Width = uiLabels.Width - ct.Left - _LBLPANELRIGHTMARGIN
                End If
            End If
        Next
    End Sub

    Private Sub SyncLabelsWithLineInfo()
        For Each lnfo In LnInfoLst
            SyncLabelWithLineInfo(lnfo.Id)
        Next
    End Sub

    ''' <summary>
    ''' Refreshes one label's text and color from the stored line. The label is visible only when
    ''' the line is visible and the line's start Y is in view. A label with this id must exist.
    ''' </summary>
    Private Sub SyncLabelWithLineInfo(id As Integer)
        Dim lnInfo As LineInfoListClass.LineInfo = LnInfoLst.Item(id)
        Dim y As Single
        Dim lbl As GphChannelLabel
        Dim lblText As String

        y = GetCurveYStart(uiGph, id.ToString)
        lbl = GetLabelByID(id.ToString)
        lblText = lnInfo.Name
        lbl.SetLabel1(GetLabelText(id, lblText))
        lbl.SetBackColor(lnInfo.LineColor)

        If IsYValueInView(uiGph, y) Then
            lbl.Visible = lnInfo.IsVisible
        Else
            lbl.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the one-based number, plus the name when ShowLineName is on: id 2 with "Vb" gives "3
    ''' Vb", or just "3".
    ''' </summary>
    Private Function GetLabelText(id As Integer, name As String) As String
        If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowLineName) Then
            Return String.Format("{0} {1}", (id + 1).ToString, name)
        Else
            Return String.Format("{0}", (id + 1).ToString)
        End If
    End Function

    ''' <summary>
    ''' Walks the curves rather than the lines, so only lines that have a curve are positioned;
    ''' cursor and trigger curves are skipped.
    ''' </summary>
    Protected Sub SyncAllLabelPositionsWithLines()
        With uiGph
            For ix As Integer = 0 To .GraphPane.CurveList.Count - 1
                Dim ci As CurveItem = .GraphPane.CurveList.Item(ix)
                If IsLine(ci) Then
                    SyncLabelPositionWithLine(CType(GetCurveID(ci), Integer))
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Leaves hidden lines untouched. For a visible line, the label is shown and moved when the
    ''' line's start is in view and hidden otherwise. If the line is selected, the selection marker
    ''' is centered beside its label.
    ''' </summary>
    Private Sub SyncLabelPositionWithLine(id As Integer)

        If LnInfoLst.Item(id).IsVisible Then
            Dim y As Single
            Dim lbl As GphChannelLabel

            y = GetCurveYStart(uiGph, id.ToString)
            lbl = GetLabelByID(id.ToString)
            If lbl IsNot Nothing Then
                If IsYValueInView(uiGph, y) Then
                    lbl.Visible = True
                    lbl.Top = GetLabelPosition(y, lbl)
                    If LnInfoLst.Item(id).IsSelected Then
                        uiSelLabel.Visible = True
                        uiSelLabel.Top = lbl.Top + CInt(lbl.Height / 2) - CInt(uiSelLabel.Height / 2)
                        uiLabels.Refresh()
                    End If
                Else
                    lbl.Visible = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds a label by the integer in its Tag, or returns Nothing.
    ''' </summary>
    Private Function GetLabelByID(id As String) As GphChannelLabel

        Dim lblid As Integer

        For Each ct As Control In uiLabels.Controls
            If TypeOf ct Is GphChannelLabel AndAlso IsLabel(ct, lblid) AndAlso
                lblid = CInt(id) Then

                Return CType(ct, GphChannelLabel)

            End If
        Next

        Return Nothing

    End Function

    Private Function IsLabel(ctl As Control, ByRef id As Integer) As Boolean

        If TypeOf ctl IsNot GphChannelLabel Then Return False
        If ctl.Tag Is Nothing Then Return False

        id = CInt(ctl.Tag)
        Return True

    End Function

    ''' <summary>
    ''' Finds the PictureBox whose Tag is the id as text, or returns Nothing.
    ''' </summary>
    Private Function GetLabelSelect(id As String) As PictureBox

        For Each ct As Control In uiLabels.Controls
            If TypeOf ct Is PictureBox AndAlso
            ct.Tag IsNot Nothing AndAlso
            CType(ct.Tag, String) = id Then
                Return CType(ct, PictureBox)
            End If
        Next

        Return Nothing

    End Function

#End Region

#Region " Cursors "

    ''' <summary>
    ''' Maps the cursor curve's X to the bar: Value is Maximum times X's fraction across the chart.
    ''' With Maximum 9999 and the cursor a quarter of the way across, the value is about 2500. A
    ''' cursor outside the view pins the bar to the nearer end and disables it until the cursor is
    ''' back in view.
    ''' </summary>
    Private Sub SyncCursorTrackBar(cname As String)

        Dim startx As Single
        startx = GetCurveXStart(uiGph, cname)
        If IsXValueInView(uiGph, startx) Then
            GetCursorTrackBar(cname).Enabled = True
            Dim ratio As Single = GetXRectRatio(uiGph, startx)
            With GetCursorTrackBar(cname)
                GetCursorTrackBar(cname).Value = CInt(.Maximum * ratio)
            End With
        Else
            With uiGph.GraphPane.XAxis.Scale
                If startx > .Max Then
                    GetCursorTrackBar(cname).Value = GetCursorTrackBar(cname).Maximum
                ElseIf startx < .Min Then
                    GetCursorTrackBar(cname).Value = GetCursorTrackBar(cname).Minimum
                End If
            End With
            GetCursorTrackBar(cname).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Saves both cursor bars' Enabled states and enables both; EndCursorAction restores the saved
    ''' states. Calls must be paired, and the restore replaces any Enabled changes made in between.
    ''' </summary>
    Private Sub BeginCursorAction()
        _c1Enabled = uiTBCursor1.Enabled
        _c2Enabled = uiTBCursor2.Enabled
        uiTBCursor1.Enabled = True
        uiTBCursor2.Enabled = True
    End Sub

    Private Sub EndCursorAction()
        uiTBCursor1.Enabled = _c1Enabled
        uiTBCursor2.Enabled = _c2Enabled
    End Sub

    ''' <summary>
    ''' Moves a cursor to where its track bar now is. The position comes from the bar's Value as a
    ''' fraction of Maximum, turned into an X value across the chart; if that conversion fails,
    ''' nothing moves. A cursor with no owning line is not moved. Every point of the cursor curve
    ''' gets the new X, and the readouts are updated.
    ''' </summary>
    Private Sub MoveCursor(cName As String, val As Integer)

        Try
            If SuspendEventProcessing Then Exit Sub

            Dim tb As TrackBar = GetCursorTrackBar(cName)
            Dim lnInfo As LineInfoListClass.LineInfo = Nothing
            Dim id1, id2 As Integer

            If cName = _C1NAME AndAlso LnInfoLst.HasCursor1(id1) Then
                lnInfo = LnInfoLst.GetItem(id1)
            ElseIf cName = _C2NAME AndAlso LnInfoLst.HasCursor2(id2) Then
                lnInfo = LnInfoLst.GetItem(id2)
            Else
                Exit Sub
            End If

            Dim ptNewX As Single = 0
            Dim tbRng As Integer

            With tb
                If GetXBasedOnRectRatio(uiGph, CSng(.Value / .Maximum), ptNewX) Then
                    ' With SnapToPointOnLine on, X snaps to a point of the owning line, and the
                    ' bar is set to match, clamped to its range. SuspendEventProcessing is raised
                    ' meanwhile, so this method ignores any re-entry.
                    If GCOpt.IsTrue(GphChannelUCOptionEnum.SnapToPointOnLine) Then
                        ptNewX = GetXSnapPoint(lnInfo.Points, ptNewX, 0)
                        tbRng = CInt(GetXRectRatio(uiGph, ptNewX) * .Maximum)
                        SuspendEventProcessing = True
                        .Value = LimitToRange(tbRng, .Minimum, .Maximum)
                        SuspendEventProcessing = False
                    End If
                Else
                    Exit Sub
                End If
            End With

            Dim ci As CurveItem = FindCurve(uiGph, cName)

            If ci Is Nothing Then Exit Sub

            For ix As Integer = 0 To ci.Points.Count - 1
                CType(ci.Points(ix), PointPairBase).X = ptNewX
            Next

            Utilities.ZGphUtils.Refresh(uiGph)

            ShowCursorCoordinates(cName, ptNewX)

        Catch ex As Exception
            ' The flag is also cleared here, so an exception during the snap step cannot leave
            ' event processing suspended.
            SuspendEventProcessing = False
            log.Error(ex)
        End Try

    End Sub

    Private Sub uiTBCursor1_Scroll(sender As System.Object, e As System.EventArgs) Handles uiTBCursor1.Scroll
        MoveCursor(_C1NAME, CType(uiTBCursor1.Value, Integer))
    End Sub

    Private Sub uiTBCursor2_Scroll(sender As System.Object, e As System.EventArgs) Handles uiTBCursor2.Scroll
        MoveCursor(_C2NAME, CType(uiTBCursor2.Value, Integer))
    End Sub

    ''' <summary>
    ''' Both bars are gray unless ShowCustomCursorColor is on; then each bar takes the color of the
    ''' line that owns its cursor.
    ''' </summary>
    Private Sub SetTrackBarToCursorColor()

        Dim id1, id2 As Integer

        BeginCursorAction()
        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor2.BackColor = Color.DarkGray
        If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowCustomCursorColor) Then
            If LnInfoLst.HasCursor1(id1) Then uiTBCursor1.BackColor = LnInfoLst.GetItem(id1).LineColor
            If LnInfoLst.HasCursor2(id2) Then uiTBCursor2.BackColor = LnInfoLst.GetItem(id2).LineColor
        End If
        EndCursorAction()

    End Sub

    ''' <summary>
    ''' Replaces the cursor curve with a vertical segment from 0 to hgt at the same X, colored like
    ''' the owning line; CusorNameToInt turns "C2" into 2. The readouts are refreshed with X rounded
    ''' to an integer.
    ''' </summary>
    Private Sub SetCursorHeight(cName As String, hgt As Integer)

        Dim x As Single

        x = GetCurveXStart(uiGph, cName)
        Utilities.ZGphUtils.RemoveCurve(uiGph, cName)
        Dim clr As Color = LnInfoLst.GetCursorColor(CusorNameToInt(cName))
        Dim lst As New List(Of ZGphPoint)
        lst.Add(New ZGphPoint(x, 0))
        lst.Add(New ZGphPoint(x, hgt))
        Utilities.ZGphUtils.Line.Show(uiGph, lst, clr, cName, "")
        Utilities.ZGphUtils.Refresh(uiGph)
        ShowCursorCoordinates(cName, CInt(x))

    End Sub

    '*** BEGIN Goto Cursor and move cursor into view
    Private Sub GotoCursor(cName As String)
        Dim x As Single

        ' Scrolls the X view to the cursor instead of moving the cursor, then enables and re-syncs
        ' its bar.
        x = GetCurveXStart(uiGph, cName)
        ScrollXIntoView(uiGph, x, 50)
        GetCursorTrackBar(cName).Enabled = True
        SyncCursorTrackBar(cName)
    End Sub

    ''' <summary>
    ''' Leaves a cursor that is already visible alone. Otherwise it sets the bar to 50% (C1) or 52%
    ''' (C2) of its range, so the two cursors do not land together, and moves the cursor there. With
    ''' Maximum 9999 that is 5000 for C1 and 5199 for C2.
    ''' </summary>
    Private Sub MoveCursorIntoView(cName As String)

        Dim x, xRatio As Single
        Dim val As Single

        x = GetCurveXStart(uiGph, cName)

        If Not IsXValueInView(uiGph, x) Then
            xRatio = CSng(IIf(cName = _C1NAME, 0.5, 0.52))
            val = GetCursorTrackBar(cName).Maximum * xRatio
            GetCursorTrackBar(cName).Value = CInt(val)
            GetCursorTrackBar(cName).Enabled = True
            MoveCursor(cName, GetCursorTrackBar(cName).Value)
        End If

    End Sub
    '*** END Goto Cursor and move cursor into view

    Private Sub SyncCursorsWithLineInfo()
        ' Reapplies each cursor from the stored flags. SetCursor1 and SetCursor2 refresh the curve
        ' color, captions and bar; a cursor with no owner is reset instead.
        Dim id1, id2 As Integer
        If LnInfoLst.HasCursor1(id1) Then
            SetCursor1(id1)
        Else
            RemoveCursor1()
        End If
        If LnInfoLst.HasCursor2(id2) Then
            SetCursor2(id2)
        Else
            RemoveCursor2()
        End If
    End Sub

    ''' <summary>
    ''' Both cursor bars span 0 to the X extent, with a large change of one sample interval in ms;
    ''' tick spacing defaults to a hundredth of the range.
    ''' </summary>
    Private Sub CursorTrackBarInit()

        Dim init As Single

        init = CType(GCOpt.Value(GphChannelUCOptionEnum.SampleRate, Nothing), TimeSpan).TotalMilliseconds

        InitTrackBar(uiTBCursor1, 0, _XSettings.MaxSize, 1, init)
        InitTrackBar(uiTBCursor2, 0, _XSettings.MaxSize, 1, init)

    End Sub

    ''' <summary>
    ''' Clears ownership and resets the bar to 0, gray and disabled, and clears the tooltip. The bar
    ''' is enabled while its value is set and disabled afterwards.
    ''' </summary>
    Private Sub RemoveCursor1()
        LnInfoLst.ClearCursor1()
        uiTBCursor1.Enabled = True
        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor1.Value = 0
        uiTBCursor1.Enabled = False
        uiToolTip.SetToolTip(uiC1Label, String.Empty)
        uiTSC1XText.ForeColor = Color.Black
        uiTSC1YText.ForeColor = Color.Black
    End Sub

    Private Sub RemoveCursor2()
        LnInfoLst.ClearCursor2()
        uiTBCursor2.Enabled = True
        uiTBCursor2.BackColor = Color.DarkGray
        uiTBCursor2.Value = 0
        uiTBCursor2.Enabled = False
        uiToolTip.SetToolTip(uiC2Label, String.Empty)
        uiTSC2XText.ForeColor = Color.Black
        uiTSC2YText.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Shows the line list under the button with the current owner preselected. OK with nothing
    ''' selected removes cursor 1. Otherwise the leading number of the chosen "N Name" entry gives
    ''' line id N-1, so "3 Vb" selects id 2.
    ''' </summary>
    Private Sub uibtnC1Sel_Click(sender As Object, e As EventArgs) Handles uibtnC1Sel.Click
        Using sel As New DataLoggers.SelectListItem()
            Dim selitem As String = String.Empty
            Dim lineid As Integer = LnInfoLst.GetCursor1Id
            If lineid <> -1 Then
                selitem = LnInfoLst.Item(lineid).DisplayIDName
            End If
            Dim lst As New List(Of String)
            lst.AddRange(LnInfoLst.GetIdNames)
            sel.SetList(lst, selitem)
            Dim p = uiCursorPanel.PointToScreen(uibtnC1Sel.Location)
            sel.Left = p.X
            sel.Top = p.Y + uibtnC1Sel.Height
            If sel.ShowDialog(Me, _C1NAME) = DialogResult.OK Then
                If String.IsNullOrEmpty(sel.GetSelItem) Then
                    RemoveCursor1()
                Else
                    Dim line As Integer = CInt(sel.GetSelItem.Split(" "c)(0))
                    SetCursor1(line - 1)
                End If
            End If
        End Using
    End Sub

    Private Sub uibtnC2Sel_Click(sender As Object, e As EventArgs) Handles uibtnC2Sel.Click
        Using sel As New DataLoggers.SelectListItem()
            Dim selitem As String = String.Empty
            Dim lineid As Integer = LnInfoLst.GetCursor2Id
            If lineid <> -1 Then
                selitem = LnInfoLst.Item(lineid).DisplayIDName
            End If
            Dim lst As New List(Of String)
            lst.AddRange(LnInfoLst.GetIdNames)
            sel.SetList(lst, selitem)
            Dim p = uiCursorPanel.PointToScreen(uibtnC2Sel.Location)
            sel.Left = p.X
            sel.Top = p.Y + uibtnC2Sel.Height
            If sel.ShowDialog(Me, _C2NAME) = DialogResult.OK Then
                If String.IsNullOrEmpty(sel.GetSelItem) Then
                    RemoveCursor2()
                Else
                    Dim line As Integer = CInt(sel.GetSelItem.Split(" "c)(0))
                    SetCursor2(line - 1)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Gives cursor 1 to a line; the HasCursor1 setter clears the previous owner. The caption and
    ''' tooltip show the name, or the one-based id when the name is empty, and the splitter
    ''' threshold follows the wider cursor label. A missing cursor curve is created at X 0 spanning
    ''' the grid, and an existing one is recolored.
    ''' </summary>
    Private Sub SetCursor1(lineid As Integer)

        Dim lnInfo As LineInfoListClass.LineInfo = LnInfoLst.Item(lineid)
        lnInfo.HasCursor1 = True
        Dim tool As String = String.Empty
        If String.IsNullOrEmpty(lnInfo.Name) Then
            tool = (lnInfo.Id + 1).ToString
        Else
            tool = lnInfo.Name
        End If
        uiToolTip.SetToolTip(uiC1Label, tool)
        uiC1Label.Text = tool
        splitterSwitchX = Math.Max(uiC1Label.Width, uiC2Label.Width)
        Dim ci As CurveItem = FindCurve(uiGph, _C1NAME)

        If ci Is Nothing Then
            Dim lst As New List(Of ZGphPoint)
            lst.Add(New ZGphPoint(0, 0))
            lst.Add(New ZGphPoint(0, _YSettings.MaxSize))
            Utilities.ZGphUtils.Line.Show(uiGph, lst, lnInfo.LineColor, _C1NAME, "")
        Else
            ci.Color = lnInfo.LineColor
            Utilities.ZGphUtils.Line.Refresh(uiGph)
        End If

        uiTSC1XText.Text = String.Format("C1 ({0}) X:", lnInfo.Name)

        ' The bar is recolored and synced before the cursor is moved to the bar's value, which
        ' also updates the readouts.
        SetTrackBarToCursorColor()
        SyncCursorTrackBar(_C1NAME)
        MoveCursor(_C1NAME, uiTBCursor1.Value)
    End Sub

    Private Sub SetCursor2(lineid As Integer)

        Dim lnInfo As LineInfoListClass.LineInfo = LnInfoLst.Item(lineid)
        lnInfo.HasCursor2 = True
        Dim tool As String = String.Empty
        If String.IsNullOrEmpty(lnInfo.Name) Then
            tool = (lnInfo.Id + 1).ToString
        Else
            tool = lnInfo.Name
        End If
        uiToolTip.SetToolTip(uiC2Label, tool)
        uiC2Label.Text = tool
        splitterSwitchX = Math.Max(uiC1Label.Width, uiC2Label.Width)
        Dim ci As CurveItem = FindCurve(uiGph, _C2NAME)

        If ci Is Nothing Then
            Dim lst As New List(Of ZGphPoint)
            lst.Add(New ZGphPoint(0, 0))
            lst.Add(New ZGphPoint(0, _YSettings.MaxSize))
            Utilities.ZGphUtils.Line.Show(uiGph, lst, lnInfo.LineColor, _C2NAME, "")
        Else
            ci.Color = lnInfo.LineColor
            Utilities.ZGphUtils.Line.Refresh(uiGph)
        End If

        uiTSC2XText.Text = String.Format("C2 ({0}) X:", lnInfo.Name)

        SetTrackBarToCursorColor()
        SyncCursorTrackBar(_C2NAME)
        MoveCursor(_C2NAME, uiTBCursor1.Value)
    End Sub

    Private Function IsCursor(ci As CurveItem) As Boolean
        If ci.Tag Is Nothing Then Return False
        Dim sName As String = CType(ci.Tag, String)
        Return (sName = _C1NAME Or sName = _C2NAME)
    End Function

    ''' <summary>
    ''' Shortens the captions to the first two characters of the full name kept in the tooltip, so
    ''' "Voltage" becomes "Vo...". LongCursorNames restores them from the tooltip.
    ''' </summary>
    Private Sub ShortCursorNames()
        uiC1Label.Text = Mid(uiToolTip.GetToolTip(uiC1Label), 1, 2) & "..."
        uiC2Label.Text = Mid(uiToolTip.GetToolTip(uiC2Label), 1, 2) & "..."
    End Sub

    Private Sub LongCursorNames()
        uiC1Label.Text = uiToolTip.GetToolTip(uiC1Label)
        uiC2Label.Text = uiToolTip.GetToolTip(uiC2Label)
    End Sub

    Private Sub SplitterControl1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterControl1.SplitterMoved
        ' Moving the splitter to or left of splitterSwitchX switches the cursor captions to short
        ' names.
        If SplitterControl1.Location.X <= splitterSwitchX Then
            ShortCursorNames()
        Else
            LongCursorNames()
        End If
    End Sub

    Private Sub MakeSelected(sender As Object, e As EventArgs)
        Dim lbl As Control = _labelContextMenu.SourceControl
        SetSelectedLineDetails(CInt(lbl.Tag))
    End Sub

#End Region

#Region " Line Zoom "

    ''' <summary>
    ''' Does nothing when no line is selected.
    ''' </summary>
    Private Sub ZoomSelected(zoomVal As Integer)

        If LnInfoLst.HasSelectedItem Then
            ZoomLine(LnInfoLst.GetSelectedLineId, zoomVal)
        End If

    End Sub

    ''' <summary>
    ''' Sets a line's vertical scale to LineGain × (1 + zoomValue/100 × the ZoomFactor option):
    ''' LineGain 2, zoomValue 10 and factor 50 give 2 + 2×10/100×50 = 12. A negative zoomValue
    ''' reuses the stored ZoomVal, and a negative yOffset uses the curve's current start.
    ''' </summary>
    Private Sub ZoomLine(id As Integer, zoomValue As Integer, Optional yOffset As Single = -1)

        Dim zf As Double = 1.0

        With LnInfoLst.Item(id)

            If .Points.Count = 0 Then Exit Sub

            If zoomValue < 0 Then zoomValue = CInt(.ZoomVal)

            If yOffset < 0 Then yOffset = GetCurveYStart(uiGph, .Id.ToString)

            .ZoomFactor = GCOpt.ValueInteger(GphChannelUCOptionEnum.ZoomFactor, 0).ToString

            zf = .LineGain + .LineGain * zoomValue / 100 * GCOpt.ValueInteger(GphChannelUCOptionEnum.ZoomFactor, 0)

            ' Lines with no points are skipped earlier. A scale within 1e-10 of the current
            ' ZoomScale changes nothing, so repeated calls with the same values do not redraw.
            If Math.Abs(zf - .ZoomScale) <= Math.Pow(10, -10) Then Exit Sub

            ResetPoints(id)

            Utilities.ZGphUtils.Line.MoveAndScaleVertical(uiGph, .Id.ToString, yOffset, -1, zf)

            Utilities.ZGphUtils.Refresh(uiGph)

            .ZoomVal = zoomValue.ToString
            .ZoomFactor = GCOpt.ValueInteger(GphChannelUCOptionEnum.ZoomFactor, 0).ToString
            .ZoomScale = zf
            UpdateScaleInfo(.Id)

        End With

    End Sub

    ''' <summary>
    ''' Writes the stored points back into this line's curve, so the scaling that follows starts
    ''' from the stored values.
    ''' </summary>
    Private Sub ResetPoints(id As Integer, Optional refresh As Boolean = True)

        With LnInfoLst.Item(id)
            Utilities.ZGphUtils.Line.UpdatePointValues(uiGph, .Id.ToString, .Points)
            If refresh Then Utilities.ZGphUtils.Refresh(uiGph)
        End With

    End Sub

    ''' <summary>
    ''' Rescales every line with one shared gain, the smallest positive scale factor among the
    ''' lines. If no line has one, GetMinLineGain returns Double.MaxValue and 0 is used instead.
    ''' </summary>
    Private Sub ResetLinesToScaleType()

        ' 1. Remove scale value
        ' 2. Apply default scale

        Dim sngMinGainLine As Double = GetMinLineGain()

        If sngMinGainLine > Math.Pow(10, 100) Then sngMinGainLine = 0

        For Each _li In LnInfoLst

            PopulateAutoScaleData(_li.Id, sngMinGainLine)

        Next

    End Sub

#End Region

#Region "VBarScroll"

    ''' <summary>
    ''' Moves the selected line so its offset is the view's Y minimum plus the bar value; a view of
    ''' 110..310 with value 50 puts it at 160. The offset is stored as CurYOffset and the label
    ''' follows. A selected line is required, and the bar is disabled whenever none is selected.
    ''' </summary>
    Private Sub TBVScroll()
        Dim yVal As Single = CSng(uiGph.GraphPane.YAxis.Scale.Min + uiTBVScroll.Value)
        Utilities.ZGphUtils.Line.MoveVertical(uiGph, LnInfoLst.GetSelectedLineIdStr, yVal)
        LnInfoLst.GetSelectedLine.CurYOffset = yVal
        Utilities.ZGphUtils.Refresh(uiGph)
        MoveCurveLabel(LnInfoLst.GetSelectedLineIdStr)
    End Sub

    Private Sub DisableVScroll()
        uiTBVScroll.Value = 0
        uiTBVScroll.Enabled = False
    End Sub

    ''' <summary>
    ''' Shifts the Y view upward in growing steps until the curve's start lies strictly inside it. i
    ''' runs 0, 10, 20 … up to WindowSize and each step adds i, so the total shifts are 0, 10, 30,
    ''' 60 …. It stops after the last step even if the curve is still out of view.
    ''' </summary>
    Private Sub ScrollCurveIntoView(name As String)

        Dim yStart As Single

        yStart = GetCurveYStart(uiGph, name)

        With uiGph.GraphPane
            Dim _vShift = _YSettings.WindowSize

            For i As Integer = 0 To _vShift Step 10
                uiGph.GraphPane.YAxis.Scale.Min += i
                uiGph.GraphPane.YAxis.Scale.Max += i
                If yStart > uiGph.GraphPane.YAxis.Scale.Min And
                    yStart < uiGph.GraphPane.YAxis.Scale.Max Then
                    Exit For
                Else
                    Utilities.ZGphUtils.Refresh(uiGph)
                End If
            Next
        End With

        GraphScrollDone()

    End Sub

    ''' <summary>
    ''' Works like BeginCursorAction, for the vertical bar; EndVScrollAction restores the saved
    ''' Enabled state.
    ''' </summary>
    Private Sub BeginVScrollAction()
        _selEnabled = uiTBVScroll.Enabled
        uiTBVScroll.Enabled = True
    End Sub

    Private Sub EndVScrollAction()
        uiTBVScroll.Enabled = _selEnabled
    End Sub

    Private Sub uiTBVScroll_Scroll(sender As System.Object, e As System.EventArgs) Handles uiTBVScroll.Scroll
        TBVScroll()
    End Sub

#End Region

#Region "Select Item"

    ''' <summary>
    ''' A negative id clears the selection: highlighting is removed, the bar is reset and disabled,
    ''' the marker is hidden, and SelLineChanged(-1, -1, "") is raised. Otherwise only the chosen
    ''' line is bolded when HighLightSelected is on. Its bar is colored and synced, the marker is
    ''' tagged and shown, and the label is refreshed before the event is raised.
    ''' </summary>
    Private Sub SetSelectedLineDetails(id As Integer)

        Dim li As LineInfoListClass.LineInfo

        LnInfoLst.SetSelected(id)

        If id < 0 Then
            If GCOpt.IsTrue(GphChannelUCOptionEnum.HighLightSelected) Then Utilities.ZGphUtils.Line.UnBoldAllLines(uiGph)
            SetTrackBarToSelectedChannelColor(GCOpt.IsTrue(GphChannelUCOptionEnum.ShowSlChColor))
            DisableVScroll()
            uiSelLabel.Visible = False
            uiSelLabel.Tag = Nothing
            RaiseEvent SelLineChanged(-1, -1, String.Empty)
        Else
            li = LnInfoLst.Item(id)
            Utilities.ZGphUtils.Line.UnBoldAllLines(uiGph)
            If GCOpt.IsTrue(GphChannelUCOptionEnum.HighLightSelected) Then Utilities.ZGphUtils.Line.Bold(uiGph, id.ToString)
            SetTrackBarToSelectedChannelColor(GCOpt.IsTrue(GphChannelUCOptionEnum.ShowSlChColor))
            SyncSelItemTrackBar()
            uiSelLabel.Tag = id.ToString
            uiSelLabel.Visible = True
            SyncLabelWithLineInfo(id)
            SyncLabelPositionWithLine(id)
            Utilities.ZGphUtils.Refresh(uiGph)
            RaiseEvent SelLineChanged(id, li.Id, li.Name)
        End If

    End Sub

    ''' <summary>
    ''' The bar value is the line's distance above the view's Y minimum. The bar range is 0 to
    ''' WindowSize, the same as the view height, so a line in view maps inside it. Out of view, the
    ''' bar is pinned to the nearer end and disabled.
    ''' </summary>
    Private Sub SyncSelItemTrackBar()

        If LnInfoLst.HasSelectedItem Then
            Dim y = GetCurveYStart(uiGph, LnInfoLst.GetSelectedLineIdStr)
            If IsYValueInView(uiGph, y) Then
                uiTBVScroll.Enabled = True
                uiTBVScroll.Value = CInt(y - uiGph.GraphPane.YAxis.Scale.Min)
            Else
                With uiGph.GraphPane.YAxis.Scale
                    If y > .Max Then
                        uiTBVScroll.Value = uiTBVScroll.Maximum
                    ElseIf y < .Min Then
                        uiTBVScroll.Value = uiTBVScroll.Minimum
                    End If
                End With
                DisableVScroll()
            End If
        Else
            DisableVScroll()
        End If

    End Sub

#End Region

#Region "Ctx Menu Evts"

    Private Sub evtGotoSelectedItem(sender As Object, e As EventArgs)
        GotoSelectedItem()
    End Sub

    Private Sub evtMoveSelectedItemIntoView(sender As Object, e As EventArgs)
        MoveSelectedItemIntoView()
    End Sub

    Private Sub evtGotoCursor1(sender As Object, e As EventArgs)
        GotoCursor1()
    End Sub

    Private Sub evtGotoCursor2(sender As Object, e As EventArgs)
        GotoCursor2()
    End Sub

    Private Sub evtMoveCursor1IntoView(sender As Object, e As EventArgs)
        MoveCursor1IntoView()
    End Sub

    Private Sub evtMoveCursor2IntoView(sender As Object, e As EventArgs)
        MoveCursor2IntoView()
    End Sub

    Private Sub evtSetAllChannelsDefaultVerticalScale(sender As Object, e As EventArgs)
        ResetLinesToScaleType()
    End Sub

    ''' <summary>
    ''' Flips the item's check mark, stores the new state as ZoomAllChannels, applies the changed
    ''' options at once, and tells the host.
    ''' </summary>
    Private Sub evtSetZoomAllChannelsOption(sender As Object, e As EventArgs)
        DirectCast(sender, ToolStripMenuItem).Checked = Not DirectCast(sender, ToolStripMenuItem).Checked
        SetOption(GphChannelUCOptionEnum.ZoomAllChannels, CType(sender, ToolStripMenuItem).Checked, True)
        RaiseEvent ZoomAllStateChanged(CType(sender, ToolStripMenuItem).Checked)
    End Sub

    ''' <summary>
    ''' Flips the check mark, stores it as ScaleLinesIndependently, rescales every line, and tells
    ''' the host.
    ''' </summary>
    Private Sub evtScaleAllChannelsIndependently(sender As Object, e As EventArgs)
        DirectCast(sender, ToolStripMenuItem).Checked = Not DirectCast(sender, ToolStripMenuItem).Checked
        SetOption(GphChannelUCOptionEnum.ScaleLinesIndependently, DirectCast(sender, ToolStripMenuItem).Checked, True)
        ResetLinesToScaleType()
        RaiseEvent ScaleChannelsIndependentlyChanged(CType(sender, ToolStripMenuItem).Checked)
    End Sub

    Private Sub ZoomAll(zoomVal As Integer)
        For Each lni In LnInfoLst
            ZoomLine(lni.Id, zoomVal)
        Next
    End Sub

#End Region

#Region "Misc"

    ''' <summary>
    ''' Returns Nothing for any name other than C1 or C2.
    ''' </summary>
    Private Function GetCursorTrackBar(sName As String) As TrackBar
        Select Case sName
            Case _C1NAME : Return uiTBCursor1
            Case _C2NAME : Return uiTBCursor2
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Reads the number before the first space, so "12.5 ms" gives 12.5. Text without a space, or
    ''' with an unparsable number, gives 0.
    ''' </summary>
    Private Function GetXNumFromText(txt As String) As Single
        Dim x As Single = 0
        Try
            If txt.Trim.Contains(" ") Then
                x = CSng(Single.Parse(txt.Trim.Split(" "c)(0)))
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return x
    End Function

    ''' <summary>
    ''' Format the numerical value of x in milliseconds or seconds.
    ''' </summary>
    ''' <param name="x">The number to be formatted</param>
    ''' <returns>A string with the numerical value of x and its unit of measure.
    ''' Possible values for the unit of measure are: ms, s</returns>
    ''' <remarks></remarks>
    Private Function FormatXNum(x As Single) As String
        Dim s As String

        Try

            ' Below 1000 it prints whole milliseconds with at least two digits (7.4 gives "07
            ' ms"). Otherwise it prints seconds with two decimals (1500 gives "1.50 s"). Negative
            ' values take the ms branch.
            If x < 1000 Then
                s = String.Format("{0:00} ms", x)
            Else
                s = String.Format("{0:F2} s", x / 1000)
            End If

            Return s

        Catch ex As Exception
            log.Error(ex)
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Parses the second character: "C1" gives 1 and "C2" gives 2.
    ''' </summary>
    Private Function CusorNameToInt(name As String) As Integer
        Return CInt(Integer.Parse(name(1)))
    End Function

    ''' <summary>
    ''' A curve without a tag is reported as "0".
    ''' </summary>
    Private Function GetCurveID(ci As CurveItem) As String
        If ci.Tag IsNot Nothing Then Return CType(ci.Tag, String)
        Return "0"
    End Function

    ''' <summary>
    ''' A negative tickFrequency means one tick per hundredth of the range, so 0..9999 gives 100
    ''' after rounding.
    ''' </summary>
    Private Sub InitTrackBar(tbCur As TrackBar, min As Integer, max As Integer, smallChange As Integer, largeChange As Integer,
        Optional tickFrequency As Integer = -1)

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

    Private Shared Sub AddContextMenuSeparator(menuStrip As ContextMenuStrip)
        menuStrip.Items.Add(New ToolStripSeparator())
    End Sub

    Private Shared Sub AddContextMenu(menuStrip As ContextMenuStrip, title As String, ByRef evnt As EventHandler, name As String)
        Dim mnu = New ToolStripMenuItem() With {.Name = name, .Text = title}
        AddHandler mnu.Click, evnt
        menuStrip.Items.Add(mnu)
    End Sub

    ''' <summary>
    ''' Makes new point objects with the same X and Y, so changes to the copy leave the originals
    ''' alone.
    ''' </summary>
    Private Function CopyPoints(inlst As List(Of ZGphPoint)) As List(Of ZGphPoint)
        Dim tmp As New List(Of ZGphPoint)
        For Each zp As ZGphPoint In inlst
            tmp.Add(New ZGphPoint(zp.X, zp.Y))
        Next
        Return tmp
    End Function

    ''' <summary>
    ''' Clicks the item only when its state differs, so its Click handler, which flips the check and
    ''' applies the option, runs at most once.
    ''' </summary>
    Private Sub SetMenuChecked(mnu As ToolStripMenuItem, val As Boolean)
        If mnu.Checked <> val Then mnu.PerformClick()
    End Sub

    ''' <summary>
    ''' Scrolls the Y view to the selected line without moving the line, then re-syncs the bar and
    ''' the labels.
    ''' </summary>
    Private Sub GotoSelectedItem()
        If LnInfoLst.HasSelectedItem Then
            Dim y = GetCurveYStart(uiGph, LnInfoLst.GetSelectedLineIdStr)
            ScrollYIntoView(uiGph, y, 0, _YSettings.WindowSize)
            SyncSelItemTrackBar()
            SyncAllLabelPositionsWithLines()
        End If
    End Sub

    ''' <summary>
    ''' When the selected line is out of view, the bar is set to half its range and TBVScroll moves
    ''' the line there. That is the middle of the view, 100 above the Y minimum for a 200 window.
    ''' </summary>
    Private Sub MoveSelectedItemIntoView()
        If LnInfoLst.HasSelectedItem Then
            Dim yStart As Single
            yStart = GetCurveYStart(uiGph, LnInfoLst.GetSelectedLineIdStr)
            If Not IsYValueInView(uiGph, yStart) Then
                uiTBVScroll.Enabled = True
                uiTBVScroll.Value = CInt(uiTBVScroll.Maximum * 0.5)
                TBVScroll()
                SyncLabelWithLineInfo(LnInfoLst.GetSelectedLineId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the parameterless version, but takes the color decision as a parameter
    ''' instead of reading ShowCustomCursorColor.
    ''' </summary>
    Private Sub SetTrackBarToCursorColor(enable As Boolean)

        Dim id1, id2 As Integer

        BeginCursorAction()
        uiTBCursor1.BackColor = Color.DarkGray
        uiTBCursor2.BackColor = Color.DarkGray
        If enable Then
            If LnInfoLst.HasCursor1(id1) Then uiTBCursor1.BackColor = LnInfoLst.GetItem(id1).LineColor
            If LnInfoLst.HasCursor2(id2) Then uiTBCursor2.BackColor = LnInfoLst.GetItem(id2).LineColor
        End If
        EndCursorAction()

    End Sub

    ''' <summary>
    ''' Colors the vertical bar like the selected line when enable is true and a line is selected,
    ''' and gray otherwise. The Begin/End pair keeps the bar's Enabled state unchanged.
    ''' </summary>
    Private Sub SetTrackBarToSelectedChannelColor(enable As Boolean)
        BeginVScrollAction()
        If LnInfoLst.HasSelectedItem And enable Then
            uiTBVScroll.BackColor = LnInfoLst.GetItem(LnInfoLst.GetSelectedLineId).LineColor
        Else
            uiTBVScroll.BackColor = Color.DarkGray
        End If
        EndVScrollAction()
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

    ''' <summary>
    ''' Selects the line, syncs labels, curve visibility and color, and cursors from the stored
    ''' lines, and brings the selected label to the front.
    ''' </summary>
    Private Sub SetSelectedLine(lineId As Integer)

        SetSelectedLineDetails(lineId)
        SyncLabelsWithLineInfo()
        SynLinesWithLineInfo()
        SyncCursorsWithLineInfo()
        BringSelectedLineToFront(lineId)
        Utilities.ZGphUtils.Refresh(uiGph)

    End Sub

    ''' <summary>
    ''' Sends every line label back, then brings the chosen one forward, so the selected label is on
    ''' top where labels overlap.
    ''' </summary>
    Private Sub BringSelectedLineToFront(lineid As Integer)

        Dim lbl As GphChannelLabel

        For Each lnfo In LnInfoLst
            lbl = GetLabelByID(lnfo.Id.ToString)
            If lbl IsNot Nothing Then lbl.SendToBack()
        Next

        lbl = GetLabelByID(lineid.ToString)
        If lbl IsNot Nothing Then lbl.BringToFront()

    End Sub

    Private Sub Zoom(val As Integer)

        ' Zooms every line when ZoomAllChannels is on, and only the selected line otherwise.
        If GCOpt.IsTrue(GphChannelUCOptionEnum.ZoomAllChannels) Then
            ZoomAll(val)
        Else
            ZoomSelected(val)
        End If
    End Sub

    Private Sub MoveCursor2IntoView()
        MoveCursorIntoView(_C2NAME)
    End Sub

    Private Sub SetHWindowSize(size As Integer)
        Utilities.ZGphUtils.SetXMinMax(uiGph, 0, size)
    End Sub

    ''' <summary>
    ''' Restyles the pane with a new background through StyleGraph, then asks the host to redraw.
    ''' </summary>
    Private Sub SetGridColor(clr As Color)
        FormatGraph(uiGph, clr,
            AddressOf StyleGraph)
        RaiseEvent RefreshGraph()
    End Sub

    ''' <summary>
    ''' Sets X to 0..(the first line's point count × the sample interval), using at least 5 points
    ''' and at least MinWindowSize. At 10 ms per sample, 200 points give 0..2000 and 3 points give
    ''' 0..50. With no lines or no points it does nothing.
    ''' </summary>
    Private Sub XAxisAutoFit()
        If LnInfoLst.Count <> 0 AndAlso LnInfoLst(0).Points.Count <> 0 Then
            Dim maxpts As Integer = 1

            If LnInfoLst(0).Points.Count > 5 Then
                maxpts = CInt(LnInfoLst(0).Points.Count * CType(GCOpt.Value(GphChannelUCOptionEnum.SampleRate, Nothing), TimeSpan).TotalMilliseconds)
            Else
                maxpts = CInt(5 * CType(GCOpt.Value(GphChannelUCOptionEnum.SampleRate, Nothing), TimeSpan).TotalMilliseconds)
            End If

            If maxpts < _XSettings.MinWindowSize Then maxpts = _XSettings.MinWindowSize

            Utilities.ZGphUtils.SetXMinMax(uiGph, 0, maxpts)
            RaiseEvent XAxisChanged(0, maxpts)
        End If
    End Sub

#End Region

#Region "Add Lines/Data"

    Public Function GetOptions() As GCOptClass
        Return GCOpt
    End Function

    Public Sub SetOptions(opt As GCOptClass)
        GCOpt = opt
    End Sub

    Public Sub AddLine(id As Integer, name As String, clr As Color, Optional visible As Boolean = True)
        ' With RandomLineColors on, the given color is replaced by a random one.
        If GCOpt.IsTrue(GphChannelUCOptionEnum.RandomLineColors) Then clr = ColorUtils.GetRandomRGBColor
        LnInfoLst.AddLine(id, name, clr, visible)
    End Sub

    ''' <summary>
    ''' Sorts the points, appends them to the line at position id, then clears the caller's list.
    ''' The line keeps the points, so the caller can reuse the list.
    ''' </summary>
    Public Sub AddPts(id As Integer, pts As List(Of ZGphPoint))
        Utilities.ZGphUtils.Sort(pts)
        LnInfoLst.AddPoints(id, pts, Nothing)
        pts.Clear()
    End Sub

    Public Sub ShowData()
        LoadInitialDataSet(False)
    End Sub

    ''' <summary>
    ''' Builds the view once, then draws the given line with its highlight, symbols, line type,
    ''' auto-scale and stored zoom. Only the last line in the list also auto-scrolls X and redraws,
    ''' so one round of updates over all lines ends with a single scroll.
    ''' </summary>
    Public Sub ShowData(lineId As Integer)

        Try
            LoadInitialDataSet(True)
            For Each lnfo In LnInfoLst
                If lnfo.Id = lineId Then
                    lnfo.IsVisible = True
                    Utilities.ZGphUtils.Line.Show(uiGph, lnfo.Points, lnfo.LineColor, lnfo.Id.ToString, lnfo.Name)
                    If lnfo.IsSelected AndAlso GCOpt.IsTrue(GphChannelUCOptionEnum.HighLightSelected) Then Utilities.ZGphUtils.Line.Bold(uiGph, lnfo.Id.ToString)
                    If GCOpt.IsTrue(GphChannelUCOptionEnum.ShowPoints) Then
                        Utilities.ZGphUtils.Line.ShowSymbols(uiGph, True)
                    End If
                    Utilities.ZGphUtils.Line.SetLineType(uiGph, lnfo.Id.ToString, CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.LineType, 1), Utilities.ZGphUtils.Line.LineType))
                    Me.Show()
                    PopulateAutoScaleData(lnfo.Id)
                    ZoomLine(lnfo.Id, -1, lnfo.CurYOffset)
                    If Not LnInfoLst.IsLastLineId(lnfo.Id) Then Exit For
                    Utilities.ZGphUtils.AutoScrollX(uiGph, lnfo.Points.Count)
                    Utilities.ZGphUtils.Refresh(uiGph)
                    Exit For
                End If
            Next
        Catch ex As Exception
            log.Error(ex)
        End Try

    End Sub

    Private Sub LoadInitialDataSet(realTime As Boolean)
        Try

            If _initialDataSetLoaded Then Exit Sub

            Dim loopMax As Integer = LnInfoLst.Count
            If loopMax = 0 Then Exit Sub

            Dim yOff As Integer
            Dim hardMin As Double
            Dim pointCount As Integer
            Dim startTime As Single
            Dim sampInt As TimeSpan

            _YSettings.MaxSize = _YSettings.GetMaxSize(loopMax)

            Utilities.ZGphUtils.InitHScroll(uiGph, 0, _XSettings.MaxSize)

            'time series of stored data
            If Not realTime Then
                ' For stored data, X spans the first line's count plus 10 samples, so 100 points
                ' at 10 ms give 0..1100. The end date is the start plus count × _sampleRate.
                pointCount = LnInfoLst.GetPointCount
                Utilities.ZGphUtils.SetXMinMax(uiGph, 0, CType(pointCount + 10, Long) *
                    (CType(GCOpt.Value(GphChannelUCOptionEnum.SampleRate, Nothing), TimeSpan).TotalMilliseconds))
                _startDate = CDate(GCOpt.Value(GphChannelUCOptionEnum.StartOfSession, Now))
                _endDate = _startDate.AddMilliseconds(pointCount * _sampleRate)
                RaiseEvent StartEndDateChanged(_startDate, _endDate)
                CursorTrackBarInit()
            Else
                Utilities.ZGphUtils.InitHScroll(uiGph, 0, _XSettings.MaxSize)
                Utilities.ZGphUtils.SetXMinMax(uiGph, 0, CType(GCOpt.Value(GphChannelUCOptionEnum.WindowSize, Nothing), TimeSpan).TotalMilliseconds)
            End If

            Utilities.ZGphUtils.InitVScroll(uiGph, 0, _YSettings.MaxSize)
            Utilities.ZGphUtils.SetYMinMax(uiGph, 0, _YSettings.WindowSize)
            InitTrackBar(uiTBVScroll, 0, _YSettings.WindowSize, 1, 5, 10)
            AlignTBWithGraph()

            SuspendLayout()
            For Each li In LnInfoLst
                Utilities.ZGphUtils.Line.Show(uiGph, li.Points, li.LineColor, li.Id.ToString, li.Name)
            Next
            ' The top line sits InitOffset below the grid top, and each following line is
            ' LineSpacing lower; 10 lines get 300, 280 … 120.
            yOff = _YSettings.MaxSize - _YSettings.InitOffset
            For Each _li In LnInfoLst
                _li.IsVisible = True
                _li.CurYOffset = yOff
                CreateLabel(_li.Name, _li.Id, yOff, _li.LineColor)
                yOff -= _YSettings.LineSpacing
            Next

            hardMin = GetMinLineGain()

            If hardMin > Math.Pow(10, 100) Then hardMin = 0

            For Each _li In LnInfoLst
                PopulateAutoScaleData(_li.Id, hardMin)
            Next
            ResumeLayout()

            ' SetGridScrollHeight receives the computed height, and the view is then forced to the
            ' top band of the grid.
            SetGridScrollHeight(_YSettings.MaxSize.ToString)
            Utilities.ZGphUtils.SetYMinMax(uiGph, _YSettings.MaxSize - _YSettings.WindowSize, _YSettings.MaxSize)
            Utilities.ZGphUtils.Line.Refresh(uiGph)
            Utilities.ZGphUtils.Refresh(uiGph)
            ' Always true here, because an empty list returned earlier; cursor 2 needs a second
            ' line.
            If loopMax > 0 Then
                SetSelectedLineDetails(0)
                SetCursor1(0)
                If loopMax > 1 Then SetCursor2(1)
            End If

            RaiseEvent XAxisChanged(0, CSng(uiGph.GraphPane.XAxis.Scale.Max))

            ' Picks the smallest menu span that covers the current X range and applies it.
            startTime = CSng(uiGph.GraphPane.XAxis.Scale.Max)
            For Each tiFo As ToolStripItem In uiWindowSize.DropDownItems
                If tiFo IsNot Nothing AndAlso tiFo.Tag IsNot Nothing Then
                    sampInt = CType(tiFo.Tag, TimeSpan)
                    If sampInt.TotalMilliseconds >= startTime Then
                        tiFo.Select()
                        uiWindowSize.Text = tiFo.Text
                        SetWindowSize(sampInt)
                        Exit For
                    End If
                End If
            Next

            ' GridHeight is removed so processing all options does not override the height just
            ' derived from the line count. The axis formatter is hooked only after that.
            GCOpt.RemoveOption(GphChannelUCOptionEnum.GridHeight)
            ProcessAllOptions()
            AddHandler DirectCast(uiGph.GraphPane.XAxis, Axis).ScaleFormatEvent, AddressOf XScaleFormatEvent

        Catch ex As Exception
            log.Error(ex)
        End Try

        ' The flag is set even when a step above failed, so a failed load is not retried until
        ' ClearGraph.
        RaiseEvent RefreshGraph()
        _initialDataSetLoaded = True

    End Sub

    ''' <summary>
    ''' Applies the shared gain computed across all lines, as LoadInitialDataSet does.
    ''' </summary>
    Private Sub PopulateAutoScaleData(id As Integer)

        Dim sngMinGainLine As Double = GetMinLineGain()

        If sngMinGainLine > Math.Pow(10, 100) Then sngMinGainLine = 0

        PopulateAutoScaleData(id, sngMinGainLine)

    End Sub

    ''' <summary>
    ''' Rescales one line from its stored points. In auto-scale-all mode it passes -1 as the scale
    ''' and stores -1 as both gain and zoom scale, so UpdateScaleInfo then shows "0/division".
    ''' Otherwise lineGain is applied and stored as both LineGain and ZoomScale.
    ''' </summary>
    Private Sub PopulateAutoScaleData(id As Integer, lineGain As Double)
        For Each lnfo In LnInfoLst
            If lnfo.Id = id Then

                ResetPoints(lnfo.Id)

                If GCOpt.IsTrue(GphChannelUCOptionEnum.AutoScaleAllChannels) Then

                    ' 1. Remove scale value
                    ' 2. Center offset point in view
                    ' 3. Apply default scale
                    ' 4. Save applied offset and default scale

                    ' 5. Repopulate graph
                    ' 6. Set Y-Axis value

                    Dim noScale As Double = -1
                    Utilities.ZGphUtils.Line.MoveAndScaleVertical(uiGph, lnfo.Id.ToString, lnfo.CurYOffset, _YSettings.LineSize, noScale)
                    lnfo.LineGain = noScale
                    If lnfo.Points.Count > 0 Then lnfo.MinMax = GetAbsoluteMinMaxFromOffset(lnfo.Points)
                    lnfo.ZoomScale = noScale

                Else

                    ' 1. Set line gain
                    ' 2. Center offset point in view
                    ' 3. Normalize to defined max/min value
                    ' 4. Save applied offset and defined max/min
                    ' 5. Save line gain

                    ' 5. Repopulate graph
                    ' 6. Set Y-Axis value and line gain

                    Dim hMinMax As Double = CType(Utilities.ZGphUtils.Line.GetScaleFactor(lnfo.Points, _YSettings.LineSize), Double)
                    Utilities.ZGphUtils.Line.MoveAndScaleVertical(uiGph, lnfo.Id.ToString, lnfo.CurYOffset, _YSettings.LineSize, lineGain)
                    lnfo.LineGain = lineGain

                    ' 6. Normalize line
                    If hMinMax > Math.Pow(10, -100) AndAlso lnfo.Points.Count > 0 Then 'jic


                        ' MinMax is the largest distance from the first point, rescaled by hMinMax
                        ' / lineGain. When hMinMax is about zero, or the line has no points yet, MinMax keeps
                        ' its previous value.
                        lnfo.MinMax = GetAbsoluteMinMaxFromOffset(lnfo.Points) * (hMinMax / lineGain)

                    End If

                    lnfo.ZoomScale = lineGain

                End If

                UpdateScaleInfo(lnfo.Id)
                Utilities.ZGphUtils.Refresh(uiGph)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the largest distance of any point from the first point's Y. A first Y of 2 with
    ''' values from 0 to 7 gives max(5, 2) = 5. At least one point is required.
    ''' </summary>
    Private Function GetAbsoluteMinMaxFromOffset(pts As List(Of ZGphPoint)) As Double

        Dim offset As Double
        Dim max, min, diff_max, diff_min As Double

        offset = CType(pts(0).Y, Double)

        max = pts.Max(Function(c) c.Y)
        min = pts.Min(Function(c) c.Y)

        diff_max = Math.Abs(max - offset)
        diff_min = Math.Abs(offset - min)

        If diff_max >= diff_min Then

            Return Math.Abs(max - offset)

        Else

            Return Math.Abs(min - offset)

        End If

    End Function

    ''' <summary>
    ''' Updates the Min/Max calculation in Relationship with the Line Portion of the Graph
    ''' </summary>
    Private Sub UpdateAllScaleInfo()
        For Each lnfo In LnInfoLst
            UpdateScaleInfo(lnfo.Id)
        Next
    End Sub

    ''' <summary>
    ''' Updates the Min/Max calculation in Relationship with the Line Portion of the Graph, Based On The Chunk (one single line)
    ''' </summary>
    ''' <param name="id"></param>
    Private Sub UpdateScaleInfo(id As Integer)

        Dim minorStep As Double
        minorStep = uiGph.GraphPane.YAxis.Scale.MinorStep

        For Each lnfo In LnInfoLst

            If id = lnfo.Id Then

                Dim _livalue As GphChannelLabel = GetLabelByID(lnfo.Id.ToString)

                ' A zoom scale near zero or negative, as in auto-scale-all mode, shows
                ' "0/division". Otherwise the text is MinMax × LineGain / ZoomScale, which is
                ' MinMax itself when unzoomed; MinMax 5, gain 2 and zoom scale 12 give 0.8333. The
                ' line's label must exist.
                If lnfo.ZoomScale < Math.Pow(10, -10) Then
                    _livalue.SetLabel2(MLString.ml_string(1024, "0/division"))
                Else
                    _livalue.SetLabel2(String.Format(MLString.ml_string(1023, "{0:g4}/division"), lnfo.MinMax * lnfo.LineGain / lnfo.ZoomScale))
                End If
                Exit For

            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the smallest positive scale factor for LineSize over all lines, or Double.MaxValue
    ''' when there is none; callers map that to 0.
    ''' </summary>
    Private Function GetMinLineGain() As Double

        Dim mingn As Double = Double.MaxValue
        Dim linegn As Double
        Dim id As String = String.Empty

        For Each lnfo In LnInfoLst
            linegn = CType(Utilities.ZGphUtils.Line.GetScaleFactor(lnfo.Points, _YSettings.LineSize), Double)
            If linegn > 0 And linegn < mingn Then
                mingn = linegn
                id = lnfo.Id.ToString
            End If
        Next

        Return mingn

    End Function

    ''' <summary>
    ''' Removes curves, point data and labels but keeps the line list. It resets the load flag so
    ''' the next ShowData rebuilds, and returns X to the WindowSize span.
    ''' </summary>
    Private Sub ClearGraph()

        Utilities.ZGphUtils.ClearAll(uiGph)
        LnInfoLst.ClearData()
        ClearLabels()
        _initialDataSetLoaded = False
        Utilities.ZGphUtils.SetXMinMax(uiGph, 0, CType(GCOpt.Value(GphChannelUCOptionEnum.WindowSize, Nothing), TimeSpan).TotalMilliseconds)
        RaiseEvent GraphCleared()

    End Sub

#End Region

#Region "Process Options and Actions"

    Public Sub ProcessAllOptions()
        ' Applies every stored option through GCOptClass.ProcessItem.
        GCOpt.ProcessAllItems(uiGph)
    End Sub

    ''' <summary>
    ''' Stores the change. With processImmediately, it and any other pending changes are applied at
    ''' once.
    ''' </summary>
    Public Sub SetOption(id As GphChannelUCOptionEnum, val As Object, Optional processImmediately As Boolean = False)
        GCOpt.SetOption(id, val)
        If processImmediately Then
            ProcessChangedOptions()
        End If
    End Sub

    Public Sub ProcessChangedOptions()
        GCOpt.ProcessChangedItems(uiGph)
    End Sub

    ''' <summary>
    ''' Entry point for header commands; val carries the zoom percentage or the line id for the
    ''' cases that need one.
    ''' </summary>
    Public Sub ProcessAction(id As GphChannelUCActionEnum, Optional val As Object = Nothing)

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
                Zoom(CInt(val))

            Case GphChannelUCActionEnum.SetSelectedLine
                SetSelectedLine(CInt(val))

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
        ' Must be the last call on this control; see Cleanup.
        Cleanup()
    End Sub

    ''' <summary>
    ''' Realigns the track bars with the chart area and repositions the labels after the pane is
    ''' laid out again.
    ''' </summary>
    Public Sub GraphRefreshed()
        AlignTBWithGraph()
        SyncAllLabelPositionsWithLines()
    End Sub

    Public Property IgnoreResize As Boolean
        Get
            Return _ignoreResize
        End Get
        Set(value As Boolean)
            _ignoreResize = value
        End Set
    End Property

#End Region

#Region "ZedGraphControl Resets"

    Private Sub SetChannelsToDefaultScale()
        ResetLinesToScaleType()
    End Sub

#End Region

#Region "Horizontal Time Axis"

    ''' <summary>
    ''' The spans are in ascending order. SetWindowSize and LoadInitialDataSet pick the first entry
    ''' that covers a range, which depends on that order. A month counts as 30 days.
    ''' </summary>
    Public Function GetWindowSizeList() As List(Of WindowSize)
        Return New List(Of WindowSize) From {New WindowSize("25 msec", TimeSpan.FromMilliseconds(25)),
                     New WindowSize("50 msec", TimeSpan.FromMilliseconds(50)),
                     New WindowSize("100 msec", TimeSpan.FromMilliseconds(100)),
                     New WindowSize("250 msec", TimeSpan.FromMilliseconds(250)),
                     New WindowSize("500 msec", TimeSpan.FromMilliseconds(500)),
                     New WindowSize("1 sec", TimeSpan.FromSeconds(1)),
                     New WindowSize("2 sec", TimeSpan.FromSeconds(2)),
                     New WindowSize("5 sec", TimeSpan.FromSeconds(5)),
                     New WindowSize("10 sec", TimeSpan.FromSeconds(10)),
                     New WindowSize("30 sec", TimeSpan.FromSeconds(30)),
                     New WindowSize("1 min", TimeSpan.FromMinutes(1)),
                     New WindowSize("2 min", TimeSpan.FromMinutes(2)),
                     New WindowSize("5 min", TimeSpan.FromMinutes(5)),
                     New WindowSize("10 min", TimeSpan.FromMinutes(10)),
                     New WindowSize("30 min", TimeSpan.FromMinutes(30)),
                     New WindowSize("1 hr", TimeSpan.FromHours(1)),
                     New WindowSize("2 hr", TimeSpan.FromHours(2)),
                     New WindowSize("5 hr", TimeSpan.FromHours(5)),
                     New WindowSize("12 hr", TimeSpan.FromHours(12)),
                     New WindowSize("1 day", TimeSpan.FromDays(1)),
                     New WindowSize("2 day", TimeSpan.FromDays(2)),
                     New WindowSize("5 day", TimeSpan.FromDays(5)),
                     New WindowSize("1 week", TimeSpan.FromDays(7)),
                     New WindowSize("2 week", TimeSpan.FromDays(14)),
                     New WindowSize("1 month", TimeSpan.FromDays(30)),
                     New WindowSize("3 month", TimeSpan.FromDays(90)),
                     New WindowSize("6 month", TimeSpan.FromDays(180)),
                     New WindowSize("12 month", TimeSpan.FromDays(365))}
    End Function

    ''' <summary>
    ''' Each item carries its TimeSpan in Tag for the click handler and for the covering-span
    ''' searches.
    ''' </summary>
    Private Sub InitializeWindowSize()
        For Each ws In GetWindowSizeList()
            Dim it = uiWindowSize.DropDownItems.Add(ws.Text)
            it.Tag = ws.Value
            AddHandler it.Click, AddressOf WindowSize_Click
        Next
    End Sub

    Private Sub WindowSize_Click(sender As Object, e As EventArgs)
        Dim tis As ToolStripItem = TryCast(sender, ToolStripItem)

        If tis IsNot Nothing AndAlso tis.Tag IsNot Nothing Then
            Dim ts As TimeSpan = CType(tis.Tag, TimeSpan)
            SetWindowSize(ts)
        End If
    End Sub

#End Region

#Region "ZedGraph Scale Lines"

    ''' <summary>
    ''' Draws or removes the trigger marker. X is the TriggerPosition option times _sampleRate, so
    ''' 100 × 10 ms gives 1000. The color inverts the background's RGB and keeps its alpha, so black
    ''' becomes white. Any old line and texts are removed first, so repeated calls do not stack. Two
    ''' "T" texts sit just right of the line, at vertical chart fractions 1 and 0.
    ''' </summary>
    Private Sub ShowTriggerPosition(showTrigger As Boolean)

        Using log.VerboseCall()
            Dim x As Double = CType(GCOpt.ValueInteger(GphChannelUCOptionEnum.TriggerPosition, Nothing) * _sampleRate, Double)
            If showTrigger Then
                If FindCurve(uiGph, TRIGGER_POSITION_NAME) IsNot Nothing Then
                    Utilities.ZGphUtils.RemoveCurve(uiGph, TRIGGER_POSITION_NAME)
                End If


                Dim clr As Color = CType(GCOpt.Value(GphChannelUCOptionEnum.DefaultZGphBackColor, Nothing), Color)
                Dim clrInvert As Color = Color.FromArgb(clr.ToArgb() Xor &HFFFFFF)

                Dim lst As New List(Of ZGphPoint)
                lst.Add(New ZGphPoint(x, 0))
                lst.Add(New ZGphPoint(x, _YSettings.MaxSize))
                Utilities.ZGphUtils.Line.Show(uiGph, lst, clrInvert, TRIGGER_POSITION_NAME, "")

                ' Remove any previous trigger labels that were found
                RemoveTriggerLabel()

                Dim lblTriggerLblTop As New TextObj("T", x + 0.5, 1, CoordType.XScaleYChartFraction, AlignH.Left, AlignV.Bottom)
                lblTriggerLblTop.ZOrder = ZOrder.A_InFront

                lblTriggerLblTop.FontSpec.Border.IsVisible = False
                lblTriggerLblTop.FontSpec.Fill.IsVisible = False
                lblTriggerLblTop.FontSpec.FontColor = clrInvert

                lblTriggerLblTop.Tag = TRIGGER_POSITION_NAME
                uiGph.GraphPane.GraphObjList.Add(lblTriggerLblTop)

                Dim lblTriggerLbl As New TextObj("T", x + 0.5, 0, CoordType.XScaleYChartFraction, AlignH.Left, AlignV.Top)
                lblTriggerLbl.ZOrder = ZOrder.A_InFront

                lblTriggerLbl.FontSpec.Border.IsVisible = False
                lblTriggerLbl.FontSpec.Fill.IsVisible = False
                lblTriggerLbl.FontSpec.FontColor = clrInvert

                lblTriggerLbl.Tag = TRIGGER_POSITION_NAME
                uiGph.GraphPane.GraphObjList.Add(lblTriggerLbl)

                Return
            End If


            Utilities.ZGphUtils.RemoveCurve(uiGph, TRIGGER_POSITION_NAME)
            RemoveTriggerLabel()
        End Using

    End Sub

    ''' <summary>
    ''' Removes the labels used to identify the trigger position line.
    ''' </summary>
    Private Sub RemoveTriggerLabel()
        ' Remove any previous trigger labels that were found
        For Each Element In uiGph.GraphPane.GraphObjList
            ' Each pass removes one matching text and stops, so the list is not changed while it
            ' is still being walked. Together the two passes remove the two texts
            ' ShowTriggerPosition adds.
            If Element.Tag.ToString.Equals(TRIGGER_POSITION_NAME) Then
                uiGph.GraphPane.GraphObjList.Remove(Element)
                Exit For
            End If
        Next
        For Each Element In uiGph.GraphPane.GraphObjList
            If Element.Tag.ToString.Equals(TRIGGER_POSITION_NAME2) Then
                uiGph.GraphPane.GraphObjList.Remove(Element)
                Exit For
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Clamps val into min..max; 10050 with 0..9999 gives 9999.
    ''' </summary>
    Private Shared Function LimitToRange(val As Integer, min As Integer, max As Integer) As Integer
        If val > max Then Return max
        If val < min Then Return min
        Return val
    End Function

End Class
