''' <summary>
''' Keys for the graph control's settings, each given an explicit value; 3 and 6 are unused,
''' BackgroundColor is 101, XAxisMaxSize is 1000 and the later options start at 1002. The second
''' group adds aliases that reuse an earlier member's value, so ShowDates and XAxisShowDates are
''' both 10 and compare equal. DefaultZGphBackColor and InitialZGphBackColor both equal
''' BackgroundColor (101), so code cannot tell them apart. ToString on a shared value may return any
''' of its names.
''' </summary>
Friend Enum GphChannelUCOptionEnum
    BoldSelected = 0
    DisplayLineNames = 1
    SetTrackBarToSelectedLineColor = 2
    SetTrackBarToCursorColors = 4
    SampleRate = 5
    AutoGenColors = 7
    ZoomAllChannels = 8
    ZoomFactor = 9
    XAxisShowDates = 10
    YCoordFormat = 11
    SnapCursor = 12
    XAxisStartDate = 13
    StartDate = 14
    ShowTimeInformation = 15
    WindowSize = 16
    GridHeight = 17
    XCoordFormat = 18
    ScaleLinesIndependently = 19
    PreTriggerSampleCount = 20
    ShowTriggerPosition = 21
    BackgroundColor = 101
    XAxisMaxSize = 1000
    'New Zedgraph Options
    ShowGridLines = 1002
    ShowDataPoints = 1003
    ConnectingLineType = 1004
    ShowDataPointsOnMouseOver = 1005
    ' The same options under the names the graph control reads them by.
    ShowDates = XAxisShowDates
    HighLightSelected = BoldSelected
    AutoScaleAllChannels = ScaleLinesIndependently
    GridLines = ShowGridLines
    StartOfSession = StartDate
    ShowSlChColor = SetTrackBarToSelectedLineColor
    ShowCustomCursorColor = SetTrackBarToCursorColors
    ShowLineName = DisplayLineNames
    MaxHistoricalWindowSize = XAxisMaxSize
    HorizontalTimeAxisFormatMode = XCoordFormat
    DefaultZGphBackColor = BackgroundColor
    InitialZGphBackColor = BackgroundColor
    TriggerPosition = PreTriggerSampleCount
    SnapToPointOnLine = SnapCursor
    ShowPoints = ShowDataPoints
    RandomLineColors = AutoGenColors
    LineType = ConnectingLineType
End Enum
