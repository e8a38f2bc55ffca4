' Hosts a graph user control (uiEventControl) in a form and keeps the form's DevExpress bar menus
' in step with that control's graph options. Menu clicks and check changes become SetOption or
' ProcessAction calls on the control. File, monitoring, channel-property and close actions are
' passed outward through the MenuItemClicked event. Changes reported by the control (grid height,
' x-axis range, zoom-all, independent scaling) are written back into the menu editors, and a flag
' plus cached values keep those write-backs from being sent to the control again. After
' construction, Initialize must run to initialize the control, size it and build the menus, which
' pushes the menu defaults into the control.
Imports System.Numerics
Imports Basler.BESTCOMSPro.Utilities.ZGphUtils

Partial Friend Class EventView
    ''' <summary>
    ''' Only builds the designer controls; the graph control and menus are not ready until
    ''' Initialize is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Raised while this form writes a control-reported value into a menu editor, so that
    ''' UpdateGridHeight ignores the resulting selection change instead of sending the same value
    ''' back.
    ''' </summary>
    Private _ignoreEvents As Boolean
    ''' <summary>
    ''' Last grid height as text, either reported by the control or written from it. It starts
    ''' empty, so the first height the user picks always differs and is sent.
    ''' </summary>
    Private _curGridHeight As String = String.Empty
    ''' <summary>
    ''' Window size that best matched the control's last reported x-axis span. It stays Nothing
    ''' until the first XAxisChanged, and UpdateWinSize does nothing while it is Nothing.
    ''' </summary>
    Private _curWinSize As WindowSizeUtils.WindowSize

    ''' <summary>
    ''' Menu identifiers raised through MenuItemClicked or used by HideShowMenu. Values are grouped
    ''' by hundreds: file and monitoring items from 0, with 2 skipped so that StopMonitoring is 3,
    ''' StartMonitoring 4 and ClearGraph 5; View items from 100; x-axis items from 200.
    ''' </summary>
    Friend Enum GphChannelMenuEnum
        FileSave
        FileSaveAs
        StopMonitoring = 3
        StartMonitoring
        ClearGraph
        FormClose = 6

        [View] = 100
        ViewChannelDataProperties
        ViewTimeInformation

        XAxisShowDates = 200
    End Enum

#Region " Fields "

    ''' <summary>
    ''' Raised for FileSave, FileSaveAs, StartMonitoring, StopMonitoring, ViewChannelDataProperties
    ''' and FormClose, so that the owner of this form carries out those actions.
    ''' </summary>
    Friend Event MenuItemClicked(ByVal id As GphChannelMenuEnum)

#End Region

#Region " Properties "

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.EventView")

    ''' <summary>
    ''' Read only by InitializeMenus, which hides the date, x-axis format, window-size and
    ''' time-information items when it is True and forces the matching options off.
    ''' </summary>
    Private Property RealTimeMode As Boolean = False

    Friend ReadOnly Property GraphUserControl As GphChannelUC
        Get
            Return uiEventControl.uiGphChannelUC
        End Get
    End Property

    ''' <summary>
    ''' The inner control's option set, which SetOptions reads to set the menu check states.
    ''' </summary>
    Friend ReadOnly Property Options() As GraphOptions
        Get
            Return uiEventControl.uiGphChannelUC.Options
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Order matters: the control is initialized first, then the icon is loaded from the
    ''' MainLibrary assembly by name, then the control is sized and the menus are built. The menu
    ''' step sends option values to the control, so it must come last.
    ''' </summary>
    Friend Sub Initialize(Optional ByVal fileName As String = "")
        uiEventControl.Initialize()

        Dim curAssembly As System.Reflection.Assembly = Reflection.Assembly.Load("Basler.BESTCOMSPro.MainLibrary")
        Me.Icon = Utilities.ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico", curAssembly)

        ' With an empty or missing file name, the designer title is kept.
        If Not String.IsNullOrEmpty(fileName) Then
            Me.Text = fileName
        End If

        ' ClientRectangle always has Left and Top at 0, so Right and Bottom passed here act as
        ' width and height, and the control fills the client area.
        uiEventControl.SetBounds(Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Right, Me.ClientRectangle.Bottom, BoundsSpecified.All)
        InitializeMenus()
    End Sub

    ''' <summary>
    ''' The owner becomes the MDI parent only when it is an MDI container. Otherwise the form opens
    ''' on its own, and the owner is not recorded anywhere.
    ''' </summary>
    Public Sub Show(ByVal owner As Form)
        If owner IsNot Nothing AndAlso owner.IsMdiContainer Then
            Me.MdiParent = owner
        End If

        MyBase.Show()
    End Sub

    ''' <summary>
    ''' processImmediately defaults to False, so callers can set several options before the graph is
    ''' updated.
    ''' </summary>
    Friend Sub SetOption(ByVal id As GraphOption, ByVal val As Object, Optional ByVal processImmediately As Boolean = False)
        uiEventControl.SetOption(id, val, processImmediately)
    End Sub

    ''' <summary>
    ''' Does the reverse of SetDefaultOptions: it reads the control's current options back into the
    ''' menu check states. An option that is missing reads as False, or as 0 for the integer ones.
    ''' </summary>
    Friend Sub SetOptions()
        uiSetSliderColor.Checked = Options.IsTrue(GraphOption.SetTrackBarToCursorColors, False)
        uiSnapToPoint.Checked = Options.IsTrue(GraphOption.SnapCursor, False)
        uiDisplayChannelNames.Checked = Options.IsTrue(GraphOption.DisplayLineNames, False)
        uiSetChannelSliderColor.Checked = Options.IsTrue(GraphOption.SetTrackBarToSelectedLineColor, False)
        uiHighlightSelected.Checked = Options.IsTrue(GraphOption.BoldSelected, False)
        uiZoomChannels.Checked = Options.IsTrue(GraphOption.ZoomAllChannels, False)

        uiDisplayDataPoints.Checked = Options.IsTrue(GraphOption.ShowDataPoints, False)
        uiShowPointValues.Checked = Options.IsTrue(GraphOption.ShowDataPointsOnMouseOver, False)
        ' Each line-type item is checked only when the stored integer equals its LineType. With
        ' the option unset, the default 0 checks whichever type has the value 0, if any.
        uiLineTypeNone.Checked = (Options.ValueInteger(GraphOption.ConnectingLineType, 0) = Line.LineType.None)
        uiLineTypeStep.Checked = (Options.ValueInteger(GraphOption.ConnectingLineType, 0) = Line.LineType.Step)
        uiLineTypeInterpolated.Checked = (Options.ValueInteger(GraphOption.ConnectingLineType, 0) = Line.LineType.Interpolate)
        uiLineTypeSmooth.Checked = (Options.ValueInteger(GraphOption.ConnectingLineType, 0) = Line.LineType.Smooth)

        uiShowDates.Checked = Options.IsTrue(GraphOption.XAxisShowDates, False)
        ' The menu item means "hide", so it is checked when ShowGridLines is false.
        uiHideGridLines.Checked = Not Options.IsTrue(GraphOption.ShowGridLines, False)
        uiXaxisFormatDuration.Checked = (Options.ValueInteger(GraphOption.XCoordFormat, 0) = XCoordFormatEnum.Duration)
        uiXaxisFormatNone.Checked = (Options.ValueInteger(GraphOption.XCoordFormat, 0) = XCoordFormatEnum.None)
        uiXaxisFormatTime.Checked = (Options.ValueInteger(GraphOption.XCoordFormat, 0) = XCoordFormatEnum.FormattedTime)
        uiXaxisFormatMenu.Enabled = Not uiShowDates.Checked 'Can only format the x-axis data points when they are not displaying dates

        uiScaleChannelsIndependently.Checked = Options.IsTrue(GraphOption.ScaleLinesIndependently, False)
    End Sub

    ''' <summary>
    ''' Heights are kept as strings because the combo items, _curGridHeight and UpdateGridHeight all
    ''' compare them as text. Each call builds a new list.
    ''' </summary>
    Private Shared Function GetGridHeightList() As List(Of String)
        Dim gridHeightList As New List(Of String)
        gridHeightList.Add("100")
        gridHeightList.Add("500")
        gridHeightList.Add("1000")
        gridHeightList.Add("1500")
        gridHeightList.Add("2000")
        gridHeightList.Add("2500")
        gridHeightList.Add("5000")

        Return gridHeightList
    End Function

    ''' <summary>
    ''' Called when the control reports a new height. Example: the control reports 1000, so the
    ''' editor shows "1000" and _curGridHeight becomes "1000". If the user later picks "1000" again,
    ''' nothing is sent; picking "1500" sends GridHeight "1500" to the control straight away.
    ''' </summary>
    Private Sub GridHeightChanged(ByVal height As Integer)
        _ignoreEvents = True
        Me.uiGridHeight.EditValue = height.ToString
        _curGridHeight = height.ToString
        _ignoreEvents = False
    End Sub

    ''' <summary>
    ''' Maps a menu id to its bar item and shows it always or never. Ids with no case here, such as
    ''' ClearGraph and FormClose, are ignored.
    ''' </summary>
    Private Sub HideShowMenu(ByVal menuID As GphChannelMenuEnum, ByVal show As Boolean)
        Dim viz As DevExpress.XtraBars.BarItemVisibility = DevExpress.XtraBars.BarItemVisibility.Never
        If show Then
            viz = DevExpress.XtraBars.BarItemVisibility.Always
        End If

        Select Case menuID
            Case GphChannelMenuEnum.FileSave
                uiFileSave.Visibility = viz
            Case GphChannelMenuEnum.FileSaveAs
                uiFileSaveAs.Visibility = viz
            Case GphChannelMenuEnum.StopMonitoring
                uiStopMonitoring.Visibility = viz
            Case GphChannelMenuEnum.StartMonitoring
                uiStartMonitoring.Visibility = viz
            Case GphChannelMenuEnum.View
                uiViewMenu.Visibility = viz
            Case GphChannelMenuEnum.ViewChannelDataProperties
                uiViewChannelProps.Visibility = viz
            Case GphChannelMenuEnum.ViewTimeInformation
                uiViewTimeInfo.Visibility = viz
            Case GphChannelMenuEnum.XAxisShowDates
                uiShowDates.Visibility = viz
        End Select
    End Sub

    ''' <summary>
    ''' Fills the window-size and grid-height combos, then adds a sample value to the x-axis format
    ''' captions. 345 seconds is 5 minutes 45 seconds, so the duration caption gains " (00:05:45)"
    ''' from TimeSpan.ToString. The formatted-time caption fills minutes 5 and seconds 45 into the
    ''' text that MLString.ml_string returns for id 156 with the literal given.
    ''' </summary>
    Private Sub InitializeMenus()

        Me.uiWindowSizeRepository.Items.AddRange(WindowSizeUtils.GetWindowSizeList.ToArray)
        Me.uiGridHeightRepository.Items.AddRange(GetGridHeightList)

        'Make sure the time format menu items show times in a user-friendly way
        Me.uiXaxisFormatDuration.Caption &= String.Format(" ({0})", TimeSpan.FromSeconds(345.0).ToString)
        Me.uiXaxisFormatTime.Caption &= String.Format(MLString.ml_string(156, " ({0} min, {1} s)"),
                                                      TimeSpan.FromSeconds(345.0).Minutes,
                                                      TimeSpan.FromSeconds(345.0).Seconds)

        ' Must run before the real-time block, so that block's XAxisShowDates and other values
        ' replace the defaults sent here.
        SetDefaultOptions()

        'Hide some extra stuff if in real-time mode
        If RealTimeMode Then
            uiShowDates.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiXaxisFormatMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            uiWindowSizeLabel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            uiWindowSize.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            uiViewTimeInfo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            ' These options are queued without immediate processing, like the defaults before
            ' them.
            uiEventControl.SetOption(GraphOption.XAxisShowDates, False, False)
            uiEventControl.SetOption(GraphOption.XCoordFormat, XCoordFormatEnum.None, False)
            uiEventControl.SetOption(GraphOption.ShowTimeInformation, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Sends the designer's initial check states to the control without processing them
    ''' immediately. ConnectingLineType is always set to Interpolate, whatever line-type item is
    ''' checked, and XCoordFormat is not set here.
    ''' </summary>
    Private Sub SetDefaultOptions()

        With uiEventControl
            .SetOption(GraphOption.SetTrackBarToCursorColors, uiSetSliderColor.Checked, False)
            .SetOption(GraphOption.SnapCursor, uiSnapToPoint.Checked, False)
            .SetOption(GraphOption.DisplayLineNames, uiDisplayChannelNames.Checked, False)
            .SetOption(GraphOption.SetTrackBarToSelectedLineColor, uiSetChannelSliderColor.Checked, False)
            .SetOption(GraphOption.BoldSelected, uiHighlightSelected.Checked, False)
            .SetOption(GraphOption.ZoomAllChannels, uiZoomChannels.Checked, False)

            .SetOption(GraphOption.ShowDataPoints, uiDisplayDataPoints.Checked, False)
            .SetOption(GraphOption.ShowDataPointsOnMouseOver, uiShowPointValues.Checked, False)
            .SetOption(GraphOption.ConnectingLineType, Line.LineType.Interpolate, False)

            .SetOption(GraphOption.XAxisShowDates, uiShowDates.Checked, False)
            .SetOption(GraphOption.ShowGridLines, Not uiHideGridLines.Checked, False)
            .SetOption(GraphOption.ScaleLinesIndependently, uiScaleChannelsIndependently.Checked, False)

        End With

        ' Only the menu check is set here. No ShowTimeInformation option is sent until the item is
        ' clicked.
        uiViewTimeInfo.Checked = True

    End Sub

    Private Sub ShowTimeInformation(ByVal show As Boolean)
        uiEventControl.ShowTimeInformation(show)
    End Sub

    ''' <summary>
    ''' Sends the height as text with immediate processing. It skips writes made by
    ''' GridHeightChanged and any value equal to the cached one.
    ''' </summary>
    Private Sub UpdateGridHeight(ByVal gridHeight As String)
        If Not _ignoreEvents AndAlso _curGridHeight <> gridHeight Then
            uiEventControl.SetOption(GraphOption.GridHeight, gridHeight, True)
        End If
    End Sub

    ''' <summary>
    ''' Compares sizes by their Text, so choosing the size already shown does nothing. Value is sent
    ''' with immediate processing, and it must have TotalMilliseconds, as used in the x-axis
    ''' handler.
    ''' </summary>
    Private Sub UpdateWinSize(ByVal winSize As WindowSizeUtils.WindowSize)
        If winSize IsNot Nothing AndAlso _curWinSize IsNot Nothing AndAlso winSize.Text <> _curWinSize.Text Then
            uiEventControl.SetOption(GraphOption.WindowSize, winSize.Value, True)
        End If
    End Sub

    'The main menu items like "File" and the File Save, SaveAs, and Close buttons belong to this form and not the channel UC, so that's where the logic for those menu items has to go.
    Private Sub EventView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including File > Close. The close arguments are not passed on, so
        ' handlers of MenuItemClicked cannot cancel the close.
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FormClose)
    End Sub

#End Region

#Region " Event Methods "

#Region " UC Events "

    Private Sub uiEventControl_GridHeightChanged(ByVal height As Integer) Handles uiEventControl.GridHeightChanged
        GridHeightChanged(height)
    End Sub

    Private Sub uiEventControl_ScaleChannelsIndependentlyChanged(ByVal checkedState As Boolean) Handles uiEventControl.ScaleChannelsIndependentlyChanged
        Me.uiScaleChannelsIndependently.Checked = checkedState
    End Sub

    ''' <summary>
    ''' Treats the span max - min as milliseconds and selects the first item, in list order, whose
    ''' length is at least that span. For a list holding 1 s, 5 s and 10 s, a range of 0 to 4500
    ''' selects 5 s. If no item is long enough, the editor and _curWinSize keep their earlier
    ''' values.
    ''' </summary>
    Private Sub uiEventControl_XAxisChanged(ByVal min As Single, ByVal max As Single) Handles uiEventControl.XAxisChanged

        _ignoreEvents = True
        Dim winSizeMilliseconds As Single = max - min

        'Determine which window size enumeration best fits the size we were given.
        For Each winsize As WindowSizeUtils.WindowSize In Me.uiWindowSizeRepository.Items
            If winsize.Value.TotalMilliseconds >= winSizeMilliseconds Then
                Me.uiWindowSize.EditValue = winsize
                _curWinSize = winsize
                Exit For
            End If
        Next

        _ignoreEvents = False
    End Sub

    Private Sub uiEventControl_ZoomAllStateChanged(ByVal chk As Boolean) Handles uiEventControl.ZoomAllStateChanged
        Me.uiZoomChannels.Checked = chk
    End Sub

#End Region

#Region " Menu Events "

    Private Sub uiFileClose_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileClose.ItemClick
        Me.Close()
    End Sub

    Private Sub uiFileSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileSave.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FileSave)
    End Sub

    Private Sub uiFileSaveAs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiFileSaveAs.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.FileSaveAs)
    End Sub

    Private Sub uiStartMonitoring_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiStartMonitoring.ItemClick
        ' Swaps the two items before raising the event, so that only the action still available is
        ' shown.
        uiStartMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        uiStopMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        RaiseEvent MenuItemClicked(GphChannelMenuEnum.StartMonitoring)

    End Sub

    Private Sub uiStopMonitoring_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiStopMonitoring.ItemClick
        uiStartMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        uiStopMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.StopMonitoring)
    End Sub

    ''' <summary>
    ''' The cursor and selection "go to" items pass their action to the control with no argument.
    ''' </summary>
    Private Sub uiGotoCursor1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoCursor1.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.GotoCursor1, Nothing)
    End Sub

    Private Sub uiGotoCursor2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoCursor2.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.GotoCursor2, Nothing)
    End Sub

    Private Sub uiGotoSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiGotoSelection.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.GotoSelectedItem, Nothing)
    End Sub

    ''' <summary>
    ''' Shows or hides the time panel at once and also records the choice as an option, so that
    ''' SetOptions and later reads of Options stay in step.
    ''' </summary>
    Private Sub uiViewTimeInfo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewTimeInfo.ItemClick
        ShowTimeInformation(uiViewTimeInfo.Checked)
        uiEventControl.SetOption(GraphOption.ShowTimeInformation, uiViewTimeInfo.Checked, True)
    End Sub

    Private Sub uiViewChannelProps_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewChannelProps.ItemClick
        RaiseEvent MenuItemClicked(GphChannelMenuEnum.ViewChannelDataProperties)
    End Sub

    ''' <summary>
    ''' The "move into view" items pass their action with no argument, like the "go to" items.
    ''' </summary>
    Private Sub uiMoveCursor1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveCursor1.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.MoveCursor1IntoView, Nothing)
    End Sub

    Private Sub uiMoveCursor2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveCursor2.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.MoveCursor2IntoView, Nothing)
    End Sub

    Private Sub uiMoveSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiMoveSelection.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.MoveSelectedItemIntoView, Nothing)
    End Sub

    Private Sub uiSetSliderColor_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetSliderColor.ItemClick
        uiEventControl.SetOption(GraphOption.SetTrackBarToCursorColors, uiSetSliderColor.Checked, True)
    End Sub

    Private Sub uiSnapToPoint_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSnapToPoint.CheckedChanged
        uiEventControl.SetOption(GraphOption.SnapCursor, uiSnapToPoint.Checked, True)
    End Sub

    Private Sub uiDisplayChannelNames_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDisplayChannelNames.CheckedChanged
        ' This form's own handlers can fire during InitializeComponent, before the control field
        ' is assigned.
        If uiEventControl IsNot Nothing Then ' handle situation where the event fires before the usercontrol exists
            uiEventControl.SetOption(GraphOption.DisplayLineNames, uiDisplayChannelNames.Checked, True)
        End If
    End Sub

    Private Sub uiSetChannelSliderColor_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetChannelSliderColor.CheckedChanged
        If uiEventControl IsNot Nothing Then ' handle situation where the event fires before the usercontrol exists
            uiEventControl.SetOption(GraphOption.SetTrackBarToSelectedLineColor, uiSetChannelSliderColor.Checked, True)
        End If
    End Sub

    Private Sub uiHighlightSelected_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHighlightSelected.CheckedChanged
        If uiEventControl IsNot Nothing Then
            uiEventControl.SetOption(GraphOption.BoldSelected, uiHighlightSelected.Checked, True)
        End If
    End Sub

    Private Sub uiSetDefaultScale_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetDefaultScale.ItemClick
        If uiEventControl IsNot Nothing Then
            uiEventControl.ProcessAction(GphChannelUCActionEnum.SetChannelsToDefaultScale, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Handles ItemClick, not CheckedChanged, and reads the check state as it is after the click.
    ''' </summary>
    Private Sub uiZoomChannels_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiZoomChannels.ItemClick
        If uiEventControl IsNot Nothing Then
            uiEventControl.SetOption(GraphOption.ZoomAllChannels, uiZoomChannels.Checked, True)
        End If
    End Sub

    Private Sub uiScaleChannelsIndependently_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiScaleChannelsIndependently.CheckedChanged
        If uiEventControl IsNot Nothing Then
            uiEventControl.SetOption(GraphOption.ScaleLinesIndependently, uiScaleChannelsIndependently.Checked, True)
        End If
    End Sub

    Private Sub uiDisplayDataPoints_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDisplayDataPoints.CheckedChanged
        uiEventControl.SetOption(GraphOption.ShowDataPoints, uiDisplayDataPoints.Checked, True)
    End Sub

    Private Sub uiShowPointValues_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiShowPointValues.CheckedChanged
        uiEventControl.SetOption(GraphOption.ShowDataPointsOnMouseOver, uiShowPointValues.Checked, True)
    End Sub

    ''' <summary>
    ''' The four line-type handlers act only for the item that has just become checked. Unchecking
    ''' the previous item in the group sends nothing, so the control gets one value for each change.
    ''' </summary>
    Private Sub uiLineTypeNone_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeNone.CheckedChanged
        If uiLineTypeNone.Checked Then uiEventControl.SetOption(GraphOption.ConnectingLineType, Line.LineType.None, True)
    End Sub

    Private Sub uiLineTypeStep_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeStep.CheckedChanged
        If uiLineTypeStep.Checked Then uiEventControl.SetOption(GraphOption.ConnectingLineType, Line.LineType.Step, True)
    End Sub

    Private Sub uiLineTypeInterpolated_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeInterpolated.CheckedChanged
        If uiLineTypeInterpolated.Checked Then uiEventControl.SetOption(GraphOption.ConnectingLineType, Line.LineType.Interpolate, True)
    End Sub

    Private Sub uiLineTypeSmooth_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiLineTypeSmooth.CheckedChanged
        If uiLineTypeSmooth.Checked Then uiEventControl.SetOption(GraphOption.ConnectingLineType, Line.LineType.Smooth, True)
    End Sub

    Private Sub uiAutoFitxAxis_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiAutoFitxAxis.ItemClick
        uiEventControl.ProcessAction(GphChannelUCActionEnum.AutoFitXAxis, Nothing)
    End Sub

    ''' <summary>
    ''' Showing dates disables the x-axis format submenu, the same rule SetOptions applies.
    ''' </summary>
    Private Sub uiShowDates_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiShowDates.ItemClick
        uiEventControl.SetOption(GraphOption.XAxisShowDates, uiShowDates.Checked, True)
        uiXaxisFormatMenu.Enabled = Not uiShowDates.Checked 'Can only format the x-axis data points when they are not displaying dates
    End Sub

    ''' <summary>
    ''' The format handlers follow the line-type pattern: only the newly checked item sends its
    ''' value.
    ''' </summary>
    Private Sub uiXAxisFormatNone_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatNone.CheckedChanged
        If uiXaxisFormatNone.Checked Then
            uiEventControl.SetOption(GraphOption.XCoordFormat, XCoordFormatEnum.None, True)
        End If
    End Sub

    Private Sub uiXAxisFormatDuration_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatDuration.CheckedChanged
        If uiXaxisFormatDuration.Checked Then
            uiEventControl.SetOption(GraphOption.XCoordFormat, XCoordFormatEnum.Duration, True)
        End If
    End Sub

    Private Sub uiXAxisFormatTime_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiXaxisFormatTime.CheckedChanged
        If uiXaxisFormatTime.Checked Then
            uiEventControl.SetOption(GraphOption.XCoordFormat, XCoordFormatEnum.FormattedTime, True)
        End If
    End Sub

    ''' <summary>
    ''' Calls SetGraphScale from the imported ZGphUtils module on the inner graph control with fixed
    ''' arguments.
    ''' </summary>
    Private Sub uiXAxisSetWindowSize_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetXWindowSizePopup.ItemClick
        SetGraphScale(uiEventControl.uiGphChannelUC.GraphControl, 0, 1, 0.0, 0.0)
    End Sub

    Private Sub uiHideGridLines_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHideGridLines.ItemClick
        ' The check means "hide", so the value sent is inverted.
        uiEventControl.SetOption(GraphOption.ShowGridLines, Not uiHideGridLines.Checked, True)
    End Sub

    ''' <summary>
    ''' The dialog is disposed by Using. Any result other than OK leaves the background unchanged.
    ''' </summary>
    Private Sub uiSetBackColor_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetBackColor.ItemClick
        Using cd As New ColorDialog()
            Dim res As DialogResult = cd.ShowDialog()
            If res = DialogResult.OK Then
                uiEventControl.SetOption(GraphOption.BackgroundColor, cd.Color, True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The sender is the in-place ComboBoxEdit, not the repository item. Any other sender, or a
    ''' selection that is not a WindowSize, is ignored.
    ''' </summary>
    Private Sub uiWindowSizeRepository_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiWindowSizeRepository.SelectedIndexChanged
        If sender IsNot Nothing AndAlso TypeOf sender Is DevExpress.XtraEditors.ComboBoxEdit Then
            If CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem IsNot Nothing AndAlso TypeOf CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem Is WindowSizeUtils.WindowSize Then
                Dim winSize As WindowSizeUtils.WindowSize = CType(CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem, WindowSizeUtils.WindowSize)
                UpdateWinSize(winSize)
            End If
        End If
    End Sub

    ''' <summary>
    ''' List entries are strings, so the String check passes for them. Whether the value is actually
    ''' sent is decided by UpdateGridHeight.
    ''' </summary>
    Private Sub uiGridHeightRepository_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiGridHeightRepository.SelectedIndexChanged
        If sender IsNot Nothing AndAlso TypeOf sender Is DevExpress.XtraEditors.ComboBoxEdit Then
            If CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem IsNot Nothing AndAlso TypeOf CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem Is String Then
                Dim gridHeight As String = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).SelectedItem
                UpdateGridHeight(gridHeight)
            End If
        End If
    End Sub

#End Region

#End Region

End Class
