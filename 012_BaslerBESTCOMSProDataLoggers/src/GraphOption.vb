''' <summary>
''' Integer keys for graph display settings, such as selection highlighting, cursor snapping, zoom,
''' axis formats, colors and data-point display. The values are not contiguous: some numbers are
''' skipped, and two groups sit at 101–102 and 1000–1005, so code should not loop over a range. The
''' alias members at the end reuse earlier values, so converting a number back to a name may return
''' either name.
''' </summary>
Friend Enum GraphOption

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
   NormalizePhaseAngle = 102

   XAxisMaxSize = 1000
   ShowGridLines = 1002
   ShowDataPoints = 1003
   ConnectingLineType = 1004
   ShowDataPointsOnMouseOver = 1005

   ''' <summary>
   ''' The span of x shown in real-time mode, a TimeSpan.
   ''' </summary>
   RealTimeSpan = 22

   ''' <summary>
   ''' Other names the views use for the options above.
   ''' </summary>
   HighlightSelected = BoldSelected
   SnapCursorsToPoints = SnapCursor
   ShowDates = XAxisShowDates
   DataStartDateTime = StartDate
   HeightGridValue = GridHeight
   EnableZoomForAllCurves = ZoomAllChannels
   XAxisGridVisible = ShowGridLines
   ShowDataSymbols = ShowDataPoints
   Symbols = ShowDataPoints
   LineType = ConnectingLineType
   LineStyle = ConnectingLineType
End Enum
