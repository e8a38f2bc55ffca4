Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Class used to display a window that either views;
''' a. raw oscillographic data stored in a basecfg_channeldata table
''' b. event records stored in the basecfg_eventrecord table
'''   Note: b derives from a
''' </summary>
Partial Class EvntView

    ''' <summary>
    ''' Inner class to represent a window size on the GUI
    ''' </summary>
    ''' <remarks></remarks>
    Private Class WindowSize
        ''' <summary>
        ''' A pairing of the label shown in the window-size combo with the span it stands for. Text
        ''' is what UpdateWinSize compares, so two entries with the same text count as the same
        ''' size.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal value As TimeSpan)
            _text = text
            _value = value
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        Public ReadOnly Property Value As TimeSpan
            Get
                Return _value
            End Get
        End Property
        ''' <summary>
        ''' The combo box shows items through ToString, so this makes each entry appear as its
        ''' label.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function

        Private _text As String = String.Empty
        Private _value As TimeSpan = TimeSpan.FromMilliseconds(0)

    End Class

    ''' <summary>
    ''' Raised after the form is first shown, before RealTimeMode is pushed to the graph control.
    ''' </summary>
    Friend Event FormShown()
    ''' <summary>
    ''' Lets the owner act on menu items this form does not handle itself, and on FormClose.
    ''' </summary>
    Friend Event MenuItemClicked(ByVal id As GphChannelMenuEnum)
    Private WithEvents _gcuc As GphChannelUC
    ''' <summary>
    ''' True while the menu is being updated from graph events, so that change handlers do not send
    ''' the same value back to the graph.
    ''' </summary>
    Private _ignoreEvents As Boolean = False
    ''' <summary>
    ''' Stays Nothing until XAxisChanged has matched a window size; until then UpdateWinSize ignores
    ''' every selection.
    ''' </summary>
    Private _curWinSize As WindowSize = Nothing
    ''' <summary>
    ''' Compared as text with the combo value, for example "500" against "500".
    ''' </summary>
    Private _curGridHeight As String = String.Empty
    Private _realtimeMode As Boolean = False

    Public Sub New()
        InitializeComponent() 'Must call this first so that all the controls have been setup and ready at time return 

        ' _gcuc and uiGphChannelUC refer to the same control. Destroy clears only _gcuc, which is
        ' why several handlers test it for Nothing.
        _gcuc = uiGphChannelUC
        AddHandler uiWindowSizeRepository.SelectedIndexChanged, AddressOf uiWindowSizeRepository_SelectedIndexChanged
        AddHandler uiGridHeightRepository.SelectedIndexChanged, AddressOf uiGridHeightRepository_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Call this once after New. Each call adds the list entries again and appends another example
    ''' to the two x-axis format captions. _realtimeMode must be set before InitializeMenus, which
    ''' reads it.
    ''' </summary>
    Public Sub Initialize(Optional ByVal realtimeMode As Boolean = False)
        _realtimeMode = realtimeMode
        InitializeMenus(uiGphChannelUC)
        uiHeaderUC.Initialize(uiGphChannelUC)
    End Sub

    ''' <summary>
    ''' Runs from FormClosing. After it, handlers that check _gcuc for Nothing do nothing, and the
    ''' others must not run.
    ''' </summary>
    Public Sub Destroy()
        ' Clear the chart data
        uiGphChannelUC.FormClosing()
        _gcuc = Nothing
    End Sub

    Friend Function GetGraphChannel() As GphChannelUC
        Return uiGphChannelUC
    End Function


    Friend Function GetHeader() As GphChannelHeaderUC
        Return uiHeaderUC
    End Function

    ''' <summary>
    ''' Only the ids listed in HideShowMenu have an effect; any other id is ignored.
    ''' </summary>
    Friend Sub HideMenu(ByVal menuid As GphChannelMenuEnum)
        HideShowMenu(menuid, False)
    End Sub

    Friend Sub ShowMenu(ByVal menuid As GphChannelMenuEnum)
        HideShowMenu(menuid, True)
    End Sub

    ''' <summary>
    ''' Copies the graph options into the menu check states. Each assignment that changes a state
    ''' raises the matching CheckedChanged handler, which sends that option back to the graph.
    ''' </summary>
    Friend Sub SetOptions(ByVal opt As GphChannelUC.GCOptClass)
        uiSetSliderColor.Checked = opt.IsTrue(GphChannelUCOptionEnum.SetTrackBarToCursorColors, False)
        uiSnapToPoint.Checked = opt.IsTrue(GphChannelUCOptionEnum.SnapCursor, False)
        uiDisplayChannelNames.Checked = opt.IsTrue(GphChannelUCOptionEnum.DisplayLineNames, False)
        uiSetChannelSliderColor.Checked = opt.IsTrue(GphChannelUCOptionEnum.SetTrackBarToSelectedLineColor, False)
        uiHighlightSelected.Checked = opt.IsTrue(GphChannelUCOptionEnum.BoldSelected, False)
        uiZoomChannels.Checked = opt.IsTrue(GphChannelUCOptionEnum.ZoomAllChannels, False)
        uiDisplayDataPoints.Checked = opt.IsTrue(GphChannelUCOptionEnum.ShowDataPoints, False)
        uiShowPointValues.Checked = opt.IsTrue(GphChannelUCOptionEnum.ShowDataPointsOnMouseOver, False)
        ' The four line types share GroupIndex 1, so they act as one radio group. When the option
        ' is absent, None is checked.
        uiLineTypeNone.Checked = opt.ValueInteger(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.None) = ZGphUtils.Line.LineType.None
        uiLineTypeStep.Checked = opt.ValueInteger(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.None) = ZGphUtils.Line.LineType.Step
        uiLineTypeInterpolated.Checked = opt.ValueInteger(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.None) = ZGphUtils.Line.LineType.Interpolated
        uiLineTypeSmooth.Checked = opt.ValueInteger(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.None) = ZGphUtils.Line.LineType.Smooth
        uiShowDates.Checked = opt.IsTrue(GphChannelUCOptionEnum.XAxisShowDates, False)
        ' The menu item is phrased as hide, while the option is phrased as show, so the value is
        ' inverted.
        uiHideGridLines.Checked = Not opt.IsTrue(GphChannelUCOptionEnum.ShowGridLines, False)
        ' The three formats share GroupIndex 2. A missing option counts as None.
        uiXaxisFormatDuration.Checked = opt.ValueInteger(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None) = XCoordFormatEnum.Duration
        uiXaxisFormatNone.Checked = opt.ValueInteger(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None) = XCoordFormatEnum.None
        uiXaxisFormatTime.Checked = opt.ValueInteger(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None) = XCoordFormatEnum.FormattedTime
        ' Showing dates takes priority over the x-axis format, so the format submenu is disabled
        ' while dates are on.
        uiXaxisFormatMenu.Enabled = Not uiShowDates.Checked
        uiScaleChannelsIndependently.Checked = opt.IsTrue(GphChannelUCOptionEnum.ScaleLinesIndependently, False)
    End Sub

    ''' <summary>
    ''' Kept as strings so that the combo value can be compared directly with _curGridHeight.
    ''' </summary>
    Private Function GetGridHeightList() As List(Of String)
        Dim grids As New List(Of String)
        grids.Add("100")
        grids.Add("500")
        grids.Add("1000")
        grids.Add("1500")
        grids.Add("2000")
        grids.Add("2500")
        grids.Add("5000")

        Return grids
    End Function

    ''' <summary>
    ''' The list must stay in ascending order of span. XAxisChanged picks the first entry at least
    ''' as wide as the visible range. Months are fixed day counts, for example 1 month = 30 days and
    ''' 12 month = 365 days.
    ''' </summary>
    Private Function GetWindowSizeList() As List(Of WindowSize)
        Dim winsizes As New List(Of WindowSize)
        ' displayed in reverse order
        winsizes.Add(New WindowSize("25 msec", TimeSpan.FromMilliseconds(25)))
        winsizes.Add(New WindowSize("50 msec", TimeSpan.FromMilliseconds(50)))
        winsizes.Add(New WindowSize("100 msec", TimeSpan.FromMilliseconds(100)))
        winsizes.Add(New WindowSize("250 msec", TimeSpan.FromMilliseconds(250)))
        winsizes.Add(New WindowSize("500 msec", TimeSpan.FromMilliseconds(500)))
        winsizes.Add(New WindowSize("1 sec", TimeSpan.FromSeconds(1)))
        winsizes.Add(New WindowSize("2 sec", TimeSpan.FromSeconds(2)))
        winsizes.Add(New WindowSize("5 sec", TimeSpan.FromSeconds(5)))
        winsizes.Add(New WindowSize("10 sec", TimeSpan.FromSeconds(10)))
        winsizes.Add(New WindowSize("30 sec", TimeSpan.FromSeconds(30)))
        winsizes.Add(New WindowSize("1 min", TimeSpan.FromMinutes(1)))
        winsizes.Add(New WindowSize("2 min", TimeSpan.FromMinutes(2)))
        winsizes.Add(New WindowSize("5 min", TimeSpan.FromMinutes(5)))
        winsizes.Add(New WindowSize("10 min", TimeSpan.FromMinutes(10)))
        winsizes.Add(New WindowSize("30 min", TimeSpan.FromMinutes(30)))
        winsizes.Add(New WindowSize("1 hr", TimeSpan.FromHours(1)))
        winsizes.Add(New WindowSize("2 hr", TimeSpan.FromHours(2)))
        winsizes.Add(New WindowSize("5 hr", TimeSpan.FromHours(5)))
        winsizes.Add(New WindowSize("12 hr", TimeSpan.FromHours(12)))
        winsizes.Add(New WindowSize("1 day", TimeSpan.FromDays(1)))
        winsizes.Add(New WindowSize("2 day", TimeSpan.FromDays(2)))
        winsizes.Add(New WindowSize("5 day", TimeSpan.FromDays(5)))
        winsizes.Add(New WindowSize("1 week", TimeSpan.FromDays(7)))
        winsizes.Add(New WindowSize("2 week", TimeSpan.FromDays(14)))
        winsizes.Add(New WindowSize("1 month", TimeSpan.FromDays(30)))
        winsizes.Add(New WindowSize("3 month", TimeSpan.FromDays(90)))
        winsizes.Add(New WindowSize("6 month", TimeSpan.FromDays(180)))
        winsizes.Add(New WindowSize("12 month", TimeSpan.FromDays(365)))

        Return winsizes
    End Function

    ''' <summary>
    ''' Reflects a height reported by the graph. _ignoreEvents keeps UpdateGridHeight from sending
    ''' it back as a new choice.
    ''' </summary>
    Private Sub GridHeightChanged(ByVal hgt As Integer)
        _ignoreEvents = True
        uiGridHeight.EditValue = hgt.ToString
        _curGridHeight = hgt.ToString
        _ignoreEvents = False
    End Sub


    ''' <summary>
    ''' Visibility Never removes the item from the menu; Always restores it.
    ''' </summary>
    Private Sub HideShowMenu(ByVal menuid As GphChannelMenuEnum, ByVal show As Boolean)

        Dim itemVisibility As DevExpress.XtraBars.BarItemVisibility = DevExpress.XtraBars.BarItemVisibility.Never
        If (show) Then
            itemVisibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If

        Select Case menuid
            Case GphChannelMenuEnum.FileSave
                uiFileSave.Visibility = itemVisibility
            Case GphChannelMenuEnum.FileSaveAs
                uiFileSaveAs.Visibility = itemVisibility
            Case GphChannelMenuEnum.StopMonitoring
                uiStopMonitoring.Visibility = itemVisibility
            Case GphChannelMenuEnum.StartMonitoring
                uiStartMonitoring.Visibility = itemVisibility
            Case GphChannelMenuEnum.View
                uiViewMenu.Visibility = itemVisibility
            Case GphChannelMenuEnum.ViewChannelDataProperties
                uiViewChannelProps.Visibility = itemVisibility
            Case GphChannelMenuEnum.ViewTimeInformation
                uiViewTimeInfo.Visibility = itemVisibility
            Case GphChannelMenuEnum.XAxisShowDates
                uiShowDates.Visibility = itemVisibility
            Case Else

        End Select
    End Sub

    Private Sub InitializeMenus(ByVal gcuc As GphChannelUC)
        ' zoom level is closely coupled to the display time
        ' initialize the zoom level menu items from the lowest zoom level,
        ' smallest numerical value to the highest zoom level && largest numerical value.
        uiWindowSizeRepository.Items.AddRange(GetWindowSizeList)

        'init the grid height menu items
        uiGridHeightRepository.Items.AddRange(GetGridHeightList())

        ' Set the captions to show time mode captions
        uiXaxisFormatDuration.Caption = uiXaxisFormatDuration.Caption & String.Format(" ({0})", TimeSpan.FromSeconds(345).ToString)
        ' With 345 s, the Duration caption gains " (00:05:45)" and this caption gains " (5 min, 45
        ' s)".
        uiXaxisFormatTime.Caption = uiXaxisFormatTime.Caption & String.Format(" ({0} min, {1} s)", TimeSpan.FromSeconds(345).Minutes, TimeSpan.FromSeconds(345).Seconds)

        ' Pushes the check states set in the designer to the graph. Of these, only Zoom Channels
        ' starts checked.
        SetDefaultOptions()

        ' If it is in realtime mode then hide the window size
        If _realtimeMode Then
            uiShowDates.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiXaxisFormatMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiWindowSizeLabel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiWindowSize.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiViewTimeInfo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ' In real-time mode these options are forced off, matching the menu items hidden
            ' above.
            _gcuc.SetOption(GphChannelUCOptionEnum.XAxisShowDates, False, False)
            _gcuc.SetOption(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None, False)
            _gcuc.SetOption(GphChannelUCOptionEnum.ShowTimeInformation, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Every option is sent with False as the last argument, unlike the menu handlers, which pass
    ''' True.
    ''' </summary>
    Private Sub SetDefaultOptions()
        _gcuc.SetOption(GphChannelUCOptionEnum.SetTrackBarToCursorColors, uiSetSliderColor.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.SnapCursor, uiSnapToPoint.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.DisplayLineNames, uiDisplayChannelNames.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.SetTrackBarToSelectedLineColor, uiSetChannelSliderColor.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.BoldSelected, uiHighlightSelected.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.ZoomAllChannels, uiZoomChannels.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowDataPoints, uiDisplayDataPoints.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowDataPointsOnMouseOver, uiShowPointValues.Checked, False)
        ' The line type is fixed to Interpolated here rather than read from the line-type check
        ' items.
        _gcuc.SetOption(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.Interpolated, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.XAxisShowDates, uiShowDates.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowGridLines, Not uiHideGridLines.Checked, False)
        _gcuc.SetOption(GphChannelUCOptionEnum.ScaleLinesIndependently, uiScaleChannelsIndependently.Checked, False)

        'time window is small by default
        uiViewTimeInfo.Checked = True
    End Sub

    Private Sub ShowTimeInformation(ByVal show As Boolean)
        uiHeaderUC.ShowTimeInformation(show)
    End Sub

    ''' <summary>
    ''' The window-size and grid-height combos of the options menu send their choice to the graph.
    ''' </summary>
    Private Sub uiWindowSizeRepository_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateWinSize(TryCast(CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem, WindowSize))
    End Sub

    Private Sub uiGridHeightRepository_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateGridHeight(CStr(CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem))
    End Sub

    ''' <summary>
    ''' Skipped while the graph itself is driving the combo, and when the chosen height equals the
    ''' last one the graph reported.
    ''' </summary>
    Private Sub UpdateGridHeight(ByVal gridHeight As String)
        If _ignoreEvents OrElse _curGridHeight = gridHeight Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.GridHeight, gridHeight, True)
    End Sub

    ''' <summary>
    ''' Nothing is sent for an empty selection, before the graph has reported a width, or when the
    ''' label matches the current size. _curWinSize changes only in XAxisChanged, never here.
    ''' </summary>
    Private Sub UpdateWinSize(ByVal winSize As WindowSize)
        If winSize Is Nothing OrElse _curWinSize Is Nothing OrElse winSize.Text = _curWinSize.Text Then Exit Sub
        ' send the selection to change the graph
        _gcuc.SetOption(GphChannelUCOptionEnum.WindowSize, winSize.Value, True)
    End Sub

    ''' <summary>
    ''' Keeps the window-size combo in step with the graph's visible x range.
    ''' </summary>
    Private Sub XAxisChanged(ByVal min As Single, ByVal max As Single)
        ' This is called each time the _gcuc.RefreshGraph method is called
        ' This is called as soon as the menu set window size is selected; prior to the graph refreshing (graph<->uc is asynchronous)
        _ignoreEvents = True
        ' Set the zoom level selected index to the closest higher one.

        ' Get the window size while the min & max values are in datetime
        Dim winWidth As Single = max - min

        ' The comparison treats max - min as milliseconds. For example, min 1000 and max 1300 give
        ' 300, so "500 msec" is chosen. A width beyond 365 days matches nothing, and the combo and
        ' _curWinSize keep their old values.
        For Each winSize As WindowSize In uiWindowSizeRepository.Items
            If winSize.Value.TotalMilliseconds >= winWidth Then
                uiWindowSize.EditValue = winSize
                _curWinSize = winSize
                Exit For
            End If
        Next

        ' Cleared only after the loop, so the EditValue change above is not treated as a user
        ' selection.
        _ignoreEvents = False
    End Sub

    ''' <summary>
    ''' The owner is told first, while the graph still holds its data; Destroy then clears it.
    ''' </summary>
    Private Sub EvntView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FormClose)
        Destroy()
    End Sub

    ''' <summary>
    ''' Owners handling FormShown see the graph before RealTimeMode is applied.
    ''' </summary>
    Private Sub EvntView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RaiseEvent FormShown()
        uiGphChannelUC.RealTimeMode = _realtimeMode
    End Sub
    ''' <summary>
    ''' The timer runs once per RefreshGraph event, because it disables itself here. With the 500 ms
    ''' interval, the redraw follows about half a second later. When minimized, nothing happens and
    ''' GraphRefreshed is not called.
    ''' </summary>
    Private Sub uiRefreshGraph_Tick(sender As Object, e As EventArgs) Handles uiRefreshGraph.Tick
        ' force the graph to refresh - hack 
        ' Sets the graph to run again until the window is maximized again
        uiRefreshGraph.Enabled = False

        If Me.WindowState = FormWindowState.Normal Then
            ' Changing the size of the form on code eliminates the bug of the graph no being displayed (size 0).
            ' Notice that the resize at those times come from the from the designer with width = 0.

            ' Don't resize the graph channel while the graph is resizing
            uiGphChannelUC.IgnoreResize = True

            Me.Width += 1 ' If width -= 1, this line throws an error, the next line neither.
            Me.Refresh()    ' Not only that, this line is crucial. Don't remove it or order.
            Me.Width -= 1
            Me.Refresh()

            ' Resize handling is restored before GraphRefreshed so that the graph lays out at the
            ' restored width.
            uiGphChannelUC.IgnoreResize = False
            uiGphChannelUC.GraphRefreshed()
        ElseIf WindowState = FormWindowState.Maximized Then
            ' Do the release here; minimized state has random test failure issue (SR 1559)
            uiGphChannelUC.GraphRefreshed()
        End If
    End Sub
    Private Sub SetSelected(ByVal idx As Integer, ByVal id As Integer, ByVal name As String) Handles uiGphChannelUC.SelLineChanged
        uiHeaderUC.SetSelectedLine(idx, id, name)
    End Sub

    ''' <summary>
    ''' The header reports the height it needs, and its panel is resized to match.
    ''' </summary>
    Private Sub ShowHideTimeInfo(ByVal hgt As Integer) Handles uiHeaderUC.ShowHideTimeWindow
        uiGphHeaderPanel.Height = hgt
    End Sub

    ''' <summary>
    ''' The header is updated first, then the window-size combo.
    ''' </summary>
    Private Sub uiGphChannelUC_XaxisChanged(min As Single, max As Single) Handles uiGphChannelUC.XAxisChanged
        ' pass on the changes to the header (time info)
        uiHeaderUC.XAxisChanged(min, max)
        XAxisChanged(min, max)
    End Sub

    Private Sub uiGphChannelUC_GridHeightChanged(hgt As Integer) Handles uiGphChannelUC.GridHeightChanged
        GridHeightChanged(hgt)
    End Sub
    Private Sub StartEndDateChanged(ByVal dtSTart As DateTime, ByVal dtEnd As DateTime) Handles uiGphChannelUC.StartEndDateChanged
        uiHeaderUC.StartEndDateChanged(dtSTart, dtEnd)
    End Sub

    ''' <summary>
    ''' Setting Enabled on a timer that is already running does not restart it, so refresh events
    ''' within the interval share one tick.
    ''' </summary>
    Private Sub evtRefreshGraph() Handles uiGphChannelUC.RefreshGraph
        ' After an update to the data (like adding more => fitpointsinview); update the graph
        ' setting this to true will start the uirefreshgraph timer
        uiRefreshGraph.Enabled = True
    End Sub

    ''' <summary>
    ''' Syncs the menu with the graph. The resulting CheckedChanged sends the same state back to the
    ''' graph.
    ''' </summary>
    Private Sub uiGphChannelUC_ZoomAllStateChanged(chk As Boolean) Handles uiGphChannelUC.ZoomAllStateChanged
        uiZoomChannels.Checked = chk
    End Sub

    Private Sub uiGphChannelUC_ScaleInd(chk As Boolean) Handles uiGphChannelUC.ScaleChannelsIndependentlyChanged
        uiScaleChannelsIndependently.Checked = chk
    End Sub

#Region " File "
    ''' <summary>
    ''' Closes the window.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiFileClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileClose.ItemClick
        ' Closing raises FormClosing, which notifies the owner and calls Destroy.
        Me.Close()
    End Sub

    Private Sub uiFileSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileSave.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FileSave)
    End Sub

    ''' <summary>
    ''' Should save the content of the graph control as an image file (extension can be either .JPG, .BMP, .PNG, .GIF, or .TIFF)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiFileSaveAs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileSaveAs.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FileSaveAs)
    End Sub

    ''' <summary>
    ''' Only one of Start and Stop is visible at a time. They swap before the owner is told.
    ''' </summary>
    Private Sub uiStartMonitoring_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiStartMonitoring.ItemClick
        uiStartMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        uiStopMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.StartMonitoring)
    End Sub

    Private Sub uiStopMonitoring_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiStopMonitoring.ItemClick
        uiStartMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        uiStopMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.StopMonitoring)
    End Sub
#End Region

#Region " View "
    ' Cursor or selection went out of view. Return the cursor or selection to view
    Private Sub uiGotoCursor1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoCursor1.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.GotoCursor1, Nothing)
    End Sub

    Private Sub uiGotoCursor2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoCursor2.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.GotoCursor2, Nothing)
    End Sub

    Private Sub uiGotoSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoSelection.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.GotoSelectedItem, Nothing)
    End Sub

    ''' <summary>
    ''' Show the time information (The cursor & selection section)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiViewTimeInfo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewTimeInfo.ItemClick
        ' The header is shown or hidden before the graph is told, so both follow the same check
        ' state.
        ShowTimeInformation(uiViewTimeInfo.Checked)
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowTimeInformation, uiViewTimeInfo.Checked, True)
    End Sub

    Private Sub uiViewChannelProps_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewChannelProps.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.ViewChannelDataProperties)
    End Sub

    Private Sub uiMoveCursor1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveCursor1.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.MoveCursor1IntoView, Nothing)
    End Sub

    Private Sub uiMoveCursor2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveCursor2.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.MoveCursor2IntoView, Nothing)
    End Sub

    Private Sub uiMoveSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveSelection.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.MoveSelectedItemIntoView, Nothing)
    End Sub
#End Region

#Region " Graph Control Options "
    ''' <summary>
    ''' Under options cursors context menu.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiSetSliderColor_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetSliderColor.CheckedChanged
        ' Bound to CheckedChanged rather than ItemClick, so this also runs when the state is set
        ' from code, as in SetOptions.
        _gcuc.SetOption(GphChannelUCOptionEnum.SetTrackBarToCursorColors, uiSetSliderColor.Checked, True)
    End Sub

    Private Sub uiSnapToPoint_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSnapToPoint.CheckedChanged
        _gcuc.SetOption(GphChannelUCOptionEnum.SnapCursor, uiSnapToPoint.Checked, True)
    End Sub

    ''' <summary>
    ''' Under options channels context menu.
    ''' Change the visibility of the channel names
    ''' </summary>
    ''' <param name="sender"></param>
    Private Sub uiDisplayChannelNames_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDisplayChannelNames.CheckedChanged
        ' _gcuc is Nothing after Destroy. Check changes made while the form closes are dropped.
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.DisplayLineNames, uiDisplayChannelNames.Checked, True)
    End Sub

    Private Sub uiSetChannelSliderColor_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetChannelSliderColor.CheckedChanged
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.SetTrackBarToSelectedLineColor, uiSetChannelSliderColor.Checked, True)
    End Sub

    Private Sub uiHighlightSelected_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHighlightSelected.CheckedChanged
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.BoldSelected, uiHighlightSelected.Checked, True)
    End Sub

    ''' <summary>
    ''' Should set the scales of the channels graphed to the channel's default scale.
    ''' </summary>
    ''' <param name="sender"></param>
    Private Sub uiSetDefaultScale_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetDefaultScale.ItemClick
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.ProcessAction(GphChannelUCActionEnum.SetChannelsToDefaultScale, Nothing)
    End Sub

    Private Sub uiZoomChannels_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiZoomChannels.CheckedChanged
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.ZoomAllChannels, uiZoomChannels.Checked, True)
    End Sub

    Private Sub uiScaleChannelsIndependently_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiScaleChannelsIndependently.CheckedChanged
        If _gcuc Is Nothing Then Exit Sub
        _gcuc.SetOption(GphChannelUCOptionEnum.ScaleLinesIndependently, uiScaleChannelsIndependently.Checked, True)
    End Sub

    Private Sub uiDisplayDataPoints_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDisplayDataPoints.CheckedChanged
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowDataPoints, uiDisplayDataPoints.Checked, True)
    End Sub

    Private Sub uiShowPointValues_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiShowPointValues.CheckedChanged
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowDataPointsOnMouseOver, uiShowPointValues.Checked, True)
    End Sub
#End Region

#Region " Line Type Menu Options "

    ''' <summary>
    ''' Bound to CheckedChanged, so this runs both when the item is checked and when it is
    ''' unchecked.
    ''' </summary>
    Private Sub uiLineTypeNone_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeNone.CheckedChanged
        If uiLineTypeNone.Checked Then _gcuc.SetOption(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.None, True)
    End Sub

    Private Sub uiLineTypeStep_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeStep.CheckedChanged
        If uiLineTypeStep.Checked Then _gcuc.SetOption(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.Step, True)
    End Sub

    Private Sub uiLineTypeInterpolated_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeInterpolated.CheckedChanged
        If uiLineTypeInterpolated.Checked Then _gcuc.SetOption(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.Interpolated, True)
    End Sub

    Private Sub uiLineTypeSmooth_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeSmooth.CheckedChanged
        If uiLineTypeSmooth.Checked Then _gcuc.SetOption(GphChannelUCOptionEnum.ConnectingLineType, ZGphUtils.Line.LineType.Smooth, True)
    End Sub
#End Region

#Region " Option X-Axis "
    Private Sub uiAutoFitxAxis_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiAutoFitxAxis.ItemClick
        _gcuc.ProcessAction(GphChannelUCActionEnum.AutoFitXAxis, Nothing)
    End Sub

    Private Sub uiShowDates_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiShowDates.CheckedChanged
        ' change the format of the datetime displayed on the X axis - these are mutually exclusive
        _gcuc.SetOption(GphChannelUCOptionEnum.XAxisShowDates, uiShowDates.Checked, True)
        uiXaxisFormatMenu.Enabled = Not uiShowDates.Checked
    End Sub

    Private Sub uiXaxisFormatNone_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatNone.CheckedChanged
        ' X-axis should have formated time on the scale lables. These are mutually exclusive and XAxisShowDates superceds this option
        If uiXaxisFormatNone.Checked Then
            ' Within group 2, the item being unchecked also raises CheckedChanged. Only the newly
            ' checked item sends its format.
            _gcuc.SetOption(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None, True)
        End If
    End Sub

    Private Sub uiXaxisFormatDuration_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatDuration.CheckedChanged
        ' X-axis should have formated time on the scale lables. These are mutually exclusive and XAxisShowDates superceds this option
        If uiXaxisFormatDuration.Checked Then
            _gcuc.SetOption(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.Duration, True)
        End If
    End Sub

    Private Sub uiXaxisFormatTime_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatTime.CheckedChanged
        ' X-axis should have formated time on the scale lables. These are mutually exclusive and XAxisShowDates superceds this option
        If uiXaxisFormatTime.Checked Then
            _gcuc.SetOption(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.FormattedTime, True)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' The menu-bar item and the popup item share this handler.
    ''' </summary>
    Private Sub uiXAxisSetWindowSize_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXAxisSetWindowSize.ItemClick, uiSetXWindowSizePopup.ItemClick
        ZGphUtils.SetGraphScale(uiGphChannelUC.GraphControl, 0, 1, 0, 0)
    End Sub

    Private Sub uiHideGridLines_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHideGridLines.CheckedChanged
        ' Inverted for the same reason as in SetOptions.
        _gcuc.SetOption(GphChannelUCOptionEnum.ShowGridLines, Not uiHideGridLines.Checked, True)
    End Sub

    Private Sub uiSetBackColor_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetBackColor.ItemClick
        ' Cancelling the dialog leaves the background colour unchanged. Using disposes the dialog
        ' either way.
        Using cd As New ColorDialog
            If cd.ShowDialog = DialogResult.OK Then
                _gcuc.SetOption(GphChannelUCOptionEnum.BackgroundColor, cd.Color, True)
            End If
        End Using
    End Sub

End Class
