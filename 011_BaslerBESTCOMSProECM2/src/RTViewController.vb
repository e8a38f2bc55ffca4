' Drives a real-time monitor screen of six graphs that plot sample buffers polled from a
' device-side monitor block. InitCustom captures the view and blocks and derives sample timing
' from settings, and the view's shown event then builds the graphs in LoadDefaultView.
' StartGraphing resets the graphs and starts a UI timer whose ticks pull buffers through
' OnDataAvailable into ParseAndGraphPoints; StopGraphing halts and rescrolls them. Each channel's
' next buffer continues at the last X stored in _ChannelXPos, and _paramChanged marks graphs to
' reset on the next start. Display options and per-graph workspace settings are kept in user
' settings, and the curves can be imported or exported as graph files, CSV or COMTRADE.
Imports Basler.BESTCOMSPro.ccTool.App
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph
Imports System.Threading
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' View Controller layer
''' </summary>
Partial Public Class RTViewController
    Inherits BaseEZSettingsController

#Region "Variables"
    ''' <summary>
    ''' Name of the one curve each graph holds; appending, lookup, cursors, scrolling and every
    ''' export find the plotted data by this name.
    ''' </summary>
    Private Const ALLPOINTS_CURVE As String = "curve"
    Private Const RTM_CATEGORY As String = "RTM_MON"
    Private Const PARM_LIST_NAME As String = "uiParamList"
    ''' <summary>
    ''' Graph controls are named this prefix plus their 1-based number, and GetGraphControl and
    ''' GetGraphId recover the number by stripping the prefix, e.g. "uiGph3" gives 3.
    ''' </summary>
    Private Const GPHPREFIX As String = "uiGph"
    ''' <summary>
    ''' Captured from the view text in InitCustom; an import appends the file name to it for the
    ''' tab, and clearing the graphs restores it.
    ''' </summary>
    Private _formTitle As String
    Private WithEvents _rtmBlock As RTMBlock
    Private _rtmLogicBlock As RTMLogicBlock
    Private WithEvents _rtmview As RTView = Nothing
    ''' <summary>
    ''' Held by both OnDataAvailable and StopGraphing so that stopping the block never interleaves
    ''' with processing a buffer.
    ''' </summary>
    Private _syncLock As New Object
    ''' <summary>
    ''' gph1 to gph6 are the inner graph controls of graphs 1 to 6, set in LoadDefaultView; their
    ''' GraphScrolled events drive scroll syncing and _scrollTimer_Tick repaints them.
    ''' </summary>
    Private WithEvents gph1 As ZGraph
    Private WithEvents gph2 As ZGraph
    Private WithEvents gph3 As ZGraph
    Private WithEvents gph4 As ZGraph
    Private WithEvents gph5 As ZGraph
    Private WithEvents gph6 As ZGraph
    ''' <summary>
    ''' Filled in LoadDefaultView with the ZedGraph control inside gph1 to gph6, indexed by graph
    ''' number minus one, and cleared in Destroy.
    ''' </summary>
    Private _gphScroll(5) As ZedGraphControl
    ''' <summary>
    ''' Seconds between samples, refreshed from the logic block's rate in CalcGraphDataParams; the X
    ''' step per plotted sample is this times _tint, e.g. 0.001 * 1.024 = 0.001024 s.
    ''' </summary>
    Private SAMPLERATE As Single = 0.001
    ''' <summary>
    ''' Set in CalcGraphDataParams to the configured TINTusec divided by 1000, so 1024 gives 1.024;
    ''' it only scales the X step per sample.
    ''' </summary>
    Private _tint As Single = 1.024
    ''' <summary>
    ''' Last X value plotted for each channel, indexed by channel minus one; the next buffer for
    ''' that channel is appended starting at this X, so time keeps running across buffers and
    ''' restarts.
    ''' </summary>
    Private _ChannelXPos(5) As Single
    ''' <summary>
    ''' Gates UpdateScreen and OnDataAvailable so that neither touches the graphs before
    ''' LoadDefaultView has built them.
    ''' </summary>
    Private _GraphsLoaded As Boolean
    Private _GphCaptureMinutes As Integer = 30
    ''' <summary>
    ''' Point-count argument handed to AddPoints, sized so a full capture at the 5 ms minimum period
    ''' fits: 30 minutes gives 60 * 30 / 0.005 = 360000 points.
    ''' </summary>
    Private _GphCapturePointSize As Integer = 0
    Private Const _GphDisplayMinutes As Single = 5.0F
    ''' <summary>
    ''' Lets UpdateScreen run InitGraphTitles once, on the first update after the graphs exist.
    ''' </summary>
    Private _GphTitlesInit As Boolean = False
    ''' <summary>
    ''' Shortest sample period in milliseconds; InitRTMForGraphing raises faster device rates to it
    ''' and CalcGraphDataParams sizes the curve capacity from it.
    ''' </summary>
    Private Const _GphMinSampleRateMsec As Integer = 5

#Region "Options menu Default Values"
    ''' <summary>
    ''' Defaults used until LoadDefaultView reads the saved values; DisplayOptions edits these
    ''' fields and writes them back to user settings.
    ''' </summary>
    Private _OptionsDisplayCount As Integer = 6
    Private _OptionsLayoutType As ControlLayoutUC.EnumLayoutType = ControlLayoutUC.EnumLayoutType.Display2Cols
    Private _OptionsControlHeight As Integer = 200
    Private _OptionsSyncGraphScroll As Boolean = True
    Private _OptionsShowGraphGridlines As Boolean = True
    ''' <summary>
    ''' XMin and XMax hold a manual X range as text; both empty means the time-division list picks
    ''' the window, and LoadDefaultView clears both when either is saved as "-1".
    ''' </summary>
    Private _OptionsXMin As String = (-1).ToString
    Private _OptionsXMax As String = (-1).ToString
    Private _OptionsCaptureDuration As Integer = 15
    ' 0 = light background, 1 = dark background
    Private _OptionsBackgroundColor As Integer = 0
    Private _OptionsShowXAxisValues As Boolean = True
    ''' <summary>
    ''' When true, starting a capture resets every graph and starts its X again at 0 instead of
    ''' continuing from the last position.
    ''' </summary>
    Private _OptionsRestartGraph As Boolean = False
#End Region

    ' zoom index
    Private Const _TimeDivIdxDef As Integer = 4

    ' selected time-div index
    Private _TimeDivIdx As Integer = _TimeDivIdxDef
    Private _syncFlag As Boolean
    ''' <summary>
    ''' Per-graph flag, indexed by graph number minus one, set by ParamChanged; ClearGraphs resets
    ''' the flagged graphs on the next start while keeping their X position.
    ''' </summary>
    Private _paramChanged(5) As Boolean
    ''' <summary>
    ''' Poll timer: each tick rereads the poll rate and calls OnDataAvailable. Being a Forms timer,
    ''' it ticks on the UI thread.
    ''' </summary>
    Private WithEvents _rtmUpdateTimer As New System.Windows.Forms.Timer
    Private _rtmUpdateRate As TimeSpan = TimeSpan.FromMilliseconds(250)
    ''' <summary>
    ''' Set while LoadDefaultView builds the graphs so that index changes on the time-division list
    ''' do not rescale half-built graphs.
    ''' </summary>
    Private _ignoreTimeDivChange As Boolean
    ''' <summary>
    ''' Makes the first OnDataAvailable call ClearParamChanged exactly once.
    ''' </summary>
    Private _daInitialized As Boolean = False
    ''' <summary>
    ''' Copy of the last workspace dictionary, taken on the first DeSerializeWorkspace call and
    ''' reapplied whenever LoadDefaultView rebuilds the graphs.
    ''' </summary>
    Private _settingsDict As IDictionary(Of String, String)
    ''' <summary>
    ''' Coalesces repaints after synced scrolling: SyncScrollBars only moves the axes and raises
    ''' _scrollingFlag, and this timer repaints all six graphs at most every 50 ms.
    ''' </summary>
    Private WithEvents _scrollTimer As New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = False}
    ''' <summary>
    ''' 1 while synced scale changes await a repaint, 0 otherwise; changed only through Interlocked.
    ''' </summary>
    Private _scrollingFlag As Integer = 0
    Private _scrollLock As New Object
    ''' <summary>
    ''' Table that GetComTradeChannelData reads from while SaveComtradeDataFile writes the COMTRADE
    ''' data file.
    ''' </summary>
    Private _dt As DataTable
#End Region

#Region "Overrides"

    ''' <summary>
    ''' Stops the scroll timer first so no tick runs against graph fields that are about to be
    ''' cleared, then releases the graphs and detaches from the monitor block before the base
    ''' teardown.
    ''' </summary>
    Public Overrides Sub Destroy()


        If _scrollTimer IsNot Nothing Then
            _scrollTimer.Stop()
            _scrollTimer.Dispose()
            _scrollTimer = Nothing
        End If


        gph1 = Nothing
        gph2 = Nothing
        gph3 = Nothing
        gph4 = Nothing
        gph5 = Nothing
        gph6 = Nothing
        _gphScroll(0) = Nothing
        _gphScroll(1) = Nothing
        _gphScroll(2) = Nothing
        _gphScroll(3) = Nothing
        _gphScroll(4) = Nothing
        _gphScroll(5) = Nothing


        ' Detach needs the block reference, so it must come before the field is cleared.
        _rtmBlock.Detach(Me)
        _rtmBlock = Nothing
        _rtmLogicBlock = Nothing
        _rtmview = Nothing
        If _settingsDict IsNot Nothing Then
            _settingsDict.Clear()
            _settingsDict = Nothing
        End If

        MyBase.Destroy()
    End Sub

    Protected Overrides Sub InitCustom()
        ' The view and both blocks must be set before CalcGraphDataParams, which reads the rate
        ' from _rtmLogicBlock.
        _rtmview = DirectCast(Me.View, RTView)
        _rtmBlock = DirectCast(Me.App, IECM2).RTMBlock
        _rtmLogicBlock = New RTMLogicBlock(Me.App, ConfigurationType)

        ' Taken before any import appends a file name to the tab, so clearing the graphs can
        ' restore it.
        _formTitle = _rtmview.Text

        AutoRefreshEnabled = True


        'get settings from config
        CalcGraphDataParams()


        GetAppSettings()

        MyBase.InitCustom()
    End Sub

    ' calculate the sample rate and others from config settings
    Private Sub CalcGraphDataParams()
        ' Recomputed on every OnDataAvailable call as well, so changes to capture minutes, rate or
        ' TINT take effect on the next buffer.
        _GphCaptureMinutes = UserSettings.Get().RealTimeMonitor.CaptureDurationMinutes
        SAMPLERATE = _rtmLogicBlock.GetRate()
        _tint = UserSettings.Get.Core.TINTusec / 1000.0F
        ' VB's "/" divides as floating point, so 5 / 1000 is 0.005 rather than 0; with 30 minutes
        ' this gives 1800 / 0.005 = 360000.
        _GphCapturePointSize = CInt(60 * _GphCaptureMinutes / (_GphMinSampleRateMsec / 1000))
    End Sub

    ''' <summary>
    ''' Empty override; the graph controls of this screen are created in LoadDefaultView instead.
    ''' </summary>
    Protected Overrides Sub EZLibraryInitControls()
    End Sub

    ''' <summary>
    ''' Base screen updates run only after the graphs exist; LoadDefaultView sets _GraphsLoaded
    ''' briefly so one update happens while it builds, and titles are set on the first such update.
    ''' </summary>
    Protected Overrides Sub UpdateScreen()
        If _GraphsLoaded Then
            MyBase.UpdateScreen()
            If _GphTitlesInit = False Then
                InitGraphTitles()
                _GphTitlesInit = True
            End If
        End If
    End Sub

    Private Sub FormShown() Handles _rtmview.EvtFormShown
        ' Marks the screen unavailable before building, so nothing acts as running until
        ' ProcessUpdateAllControls sees the device state.
        _rtmview.State = RTView.RunStates.NotAvailable
        LoadDefaultView()
    End Sub

    Protected Overrides Sub EZLibararyUpdateAllControls()
        MyBase.EZLibararyUpdateAllControls()
        ProcessUpdateAllControls()
    End Sub

    ''' <summary>
    ''' Keeps the view state in step with the device. While data is collecting or complete, a
    ''' running block with a view not yet running starts graphing, a stopped block with a running
    ''' view stops it, and an unavailable view becomes Halted; any other device state leaves the
    ''' screen NotAvailable.
    ''' </summary>
    Private Sub ProcessUpdateAllControls()

        ' if screen is not editable, set the state and exit
        If Not Me.IsScreenEditable Then
            _rtmview.State = RTView.RunStates.NotAvailable
            Return
        End If

        ' We're editable, now check if we're online.
        Select Case App.DeviceState.State
            Case ccTool.DeviceState.CollectingData, ccTool.DeviceState.DataCollectionComplete
                If Me.IsRTMRunning Then
                    If _rtmview.State <> RTView.RunStates.Running Then
                        ' StartGraphing also attaches and starts the block, so this path runs when
                        ' the block was started from elsewhere and the view has not yet caught up.
                        StartGraphing()
                    End If
                Else
                    If _rtmview.State = RTView.RunStates.Running Then
                        StopGraphing()
                    Else
                        If _rtmview.State = RTView.RunStates.NotAvailable Then
                            _rtmview.State = RTView.RunStates.Halted
                        End If
                    End If
                End If
            Case Else
                ' We're not connected to a unit. Leave this screen disabled.
                _rtmview.State = RTView.RunStates.NotAvailable
        End Select


    End Sub

    ''' <summary>
    ''' The time-division list stays enabled even when everything else is read-only, so the window
    ''' can still be changed while viewing data.
    ''' </summary>
    Public Overrides Sub SetControlsReadOnlyProperty(ro As Boolean)
        MyBase.SetControlsReadOnlyProperty(ro)
        _rtmview.uiTimeDiv.Enabled = True
    End Sub

    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()

        _ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()
    End Sub

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Forced clearing resets all six graphs but keeps each channel's X position, then stops any
    ''' running capture.
    ''' </summary>
    Private Sub _rtmview_EvtClearGraphs() Handles _rtmview.EvtClearGraphs
        'reset title of the window
        DirectCast(Me.View, DockContent).TabText = _formTitle
        DirectCast(Me.View, DockContent).ToolTipText = _formTitle
        ClearGraphs(True)
        StopGraphing()
    End Sub

    ''' <summary>
    ''' Shows the options dialog filled with the current values; on OK it copies the results back,
    ''' applies them to the layout and graphs, and saves them to user settings. Nothing changes on
    ''' cancel.
    ''' </summary>
    Private Sub DisplayOptions() Handles _rtmview.EvtDisplayOptions
        Using options As New RTDisplayOptions()
            With options
                .IsRunning = Me.IsRTMRunning()
                .GraphHeight = _rtmview.uiLayout.ControlHeight
                .GraphCount = _rtmview.uiLayout.DisplayCount
                .DisplayType = _rtmview.uiLayout.LayoutType
                .XMin = _OptionsXMin
                .XMax = _OptionsXMax
                .SyncGraphScroll = _OptionsSyncGraphScroll
                .ShowXAxis = _OptionsShowXAxisValues
                .ShowGraphGridlines = _OptionsShowGraphGridlines
                .GraphBackColor = GetBackgroundColorType()
                .CaptureDuration = _OptionsCaptureDuration.ToString()
                .RestartGraph = _OptionsRestartGraph
                If .ShowDialog(_rtmview) = DialogResult.OK Then
                    _OptionsControlHeight = .GraphHeight
                    _OptionsDisplayCount = .GraphCount
                    _OptionsLayoutType = .DisplayType
                    _OptionsXMin = .XMin
                    _OptionsXMax = .XMax
                    ' An empty manual range hands the window back to the time-division list,
                    ' restoring the last index or the default index 4 when none was selected; a
                    ' manual range sets the index to -1, which TimeDivChanged ignores.
                    If String.IsNullOrEmpty(.XMin) And String.IsNullOrEmpty(.XMax) Then
                        _rtmview.uiTimeDiv.SelectedIndex = If(_TimeDivIdx < 0, _TimeDivIdxDef, _TimeDivIdx)
                    Else
                        _rtmview.uiTimeDiv.SelectedIndex = -1
                    End If
                    _OptionsSyncGraphScroll = .SyncGraphScroll
                    _OptionsShowXAxisValues = .ShowXAxis
                    _OptionsShowGraphGridlines = .ShowGraphGridlines
                    _OptionsBackgroundColor = .GraphBackColor
                    _OptionsCaptureDuration = CInt(.CaptureDuration)
                    _OptionsRestartGraph = .RestartGraph

                    ' Layout properties are set and the options applied before Render so the
                    ' rebuilt layout shows the new values.
                    _rtmview.uiLayout.ControlHeight = _OptionsControlHeight
                    _rtmview.uiLayout.DisplayCount = _OptionsDisplayCount
                    _rtmview.uiLayout.LayoutType = _OptionsLayoutType

                    ApplyOptionsToAllGraphs()

                    _rtmview.uiLayout.Render()

                    ' Compared with the saved value before it is overwritten, so a changed
                    ' duration is detected here.
                    If Not _OptionsCaptureDuration.Equals(UserSettings.Get.RealTimeMonitor.CaptureDurationMinutes) Then
                        UserSettings.Get().RealTimeMonitor.CaptureDurationMinutes = _OptionsCaptureDuration
                        ' InitGraphsHScroll reads the duration from user settings, so the setting
                        ' must be written before this call.
                        InitGraphsHScroll()
                    End If

                    UserSettings.Get().RealTimeMonitor.GraphHeight = _OptionsControlHeight
                    UserSettings.Get().RealTimeMonitor.DisplayCount = _OptionsDisplayCount
                    UserSettings.Get().RealTimeMonitor.LayoutStyle = CInt(_OptionsLayoutType)
                    UserSettings.Get().RealTimeMonitor.XMin = _OptionsXMin
                    UserSettings.Get().RealTimeMonitor.XMax = _OptionsXMax
                    UserSettings.Get().RealTimeMonitor.SyncScroll = _OptionsSyncGraphScroll
                    ' Stored inverted because the setting records hiding the X scale, not showing
                    ' it.
                    UserSettings.Get().RealTimeMonitor.HideXAxisScale = Not _OptionsShowXAxisValues
                    UserSettings.Get().RealTimeMonitor.ShowGridLines = _OptionsShowGraphGridlines
                    UserSettings.Get().RealTimeMonitor.BackgroundColor = _OptionsBackgroundColor
                    UserSettings.Get().RealTimeMonitor.ResetGraphOnStart = _OptionsRestartGraph
                End If
            End With
        End Using
    End Sub


    Protected Sub ExportComtrade() Handles _rtmview.EvtExportComtrade
        Export2ComTrade()
    End Sub

    Private Sub ExportCSV() Handles _rtmview.EvtExportCSV
        Export2Csv()
    End Sub

    ''' <summary>
    ''' Lets the user pick a graph file, then clears all graphs and loads the file into all six
    ''' ZedGraph controls, hidden ones included, behind a wait dialog. The window title gets the
    ''' file name and every graph switches to viewing-file mode.
    ''' </summary>
    Private Sub ImportGraphs() Handles _rtmview.EvtImportGraphs
        Using Log.VerboseCall()
            Dim fileName As String = String.Empty
            Dim filter As String = MLString.ml_string(514, "Graph (*.gph)|*.gph")
            Using openFileDialog As New OpenFileDialog
                With openFileDialog
                    .Filter = filter
                    .FilterIndex = 1
                    'Set the initial file path to the last saved value.
                    .RestoreDirectory = True
                    .InitialDirectory = AppDatabase.ReadSettingShared(AppSettingsEnum.LastPath)
                    If .ShowDialog() = DialogResult.OK Then
                        fileName = .FileName
                    End If
                End With
            End Using

            If Not String.IsNullOrWhiteSpace(fileName) Then
                'change the title of the window to include the name of this file
                DirectCast(Me.View, DockContent).TabText = _formTitle & " - " & System.IO.Path.GetFileNameWithoutExtension(fileName)
                DirectCast(Me.View, DockContent).ToolTipText = _formTitle & " - " & System.IO.Path.GetFileNameWithoutExtension(fileName)
                Using ls As New WaitView
                    Dim description As String = MLString.ml_string(515, "Loading graph file")
                    ls.Initialize(description, description, "*EMPTY*", False, 100, 1, True,
                                  Sub(closeFormDelegate, waitview, args)
                                      ClearGraphs(True)
                                      ZGphUtilsRptIO.ImportFile(GetZedGraphControls(False), fileName)
                                      closeFormDelegate()
                                  End Sub, Nothing)
                    ls.UseWaitCursor = True
                    ls.ShowDialog(Me.View)
                End Using
                ' Reapplies the selected time window and the display options to the freshly loaded
                ' curves.
                _rtmview.ForceTimeDivChangeEvent()
                ApplyOptionsToAllGraphs()

                'if the max time on any one graph > X axis window?
                Dim maxTime As Double = Double.MinValue
                For Each gph In _rtmview.GetGraphControls(False)
                    gph.RunState = RTMGraphUC.RunStates.ViewingFile
                    gph.uiGphUC.RefreshCursors()

                    Dim curve As CurveItem = Nothing
                    curve = ZGphUtils.FindCurve(gph.GetZedGraph(), ALLPOINTS_CURVE)
                    ' Points are appended in time order, so the last point holds the curve's end
                    ' time; maxTime ends as the latest end over all graphs.
                    maxTime = Math.Max(maxTime, curve.Points(curve.Points.Count - 1).X)
                Next

                ' A file longer than the capture window gets a scroll range covering it all, e.g.
                ' with 15 minutes (900 s) and a file ending at 1200 s the range becomes 0 to 1200,
                ' or to the largest time division if that is bigger.
                If maxTime > UserSettings.Get.RealTimeMonitor.CaptureDurationMinutes * 60 Then
                    For Each gph In _rtmview.GetGraphControls(False)
                        SetHScroll(gph.GetZedGraph(), 0, maxTime)
                    Next
                End If
                _rtmview.State = RTView.RunStates.ViewingFile
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Graphs are reset and the poll timer started before the block is attached and started, so the
    ''' first buffer lands on cleared graphs.
    ''' </summary>
    Private Sub StartGraphing() Handles _rtmview.EvtStartGraphing
        InitGraphsForGraphing()
        InitRTMForGraphing()
    End Sub

    ''' <summary>
    ''' Stops the block and the poll timer and detaches before leaving real-time mode, so no further
    ''' buffer is plotted while the graphs are rebased and rescrolled for browsing.
    ''' </summary>
    Private Sub StopGraphing() Handles _rtmview.EvtStopGraphing
        SyncLock _syncLock


            _rtmBlock.Stop()
            _rtmUpdateTimer.Stop()
            _rtmBlock.Detach(Me)
            Me.SetGraphsToRealTimeMode(False)
            Me.SetRunState(RTMGraphUC.RunStates.Halted)
            UpdateGraphsWithAllPoints()

        End SyncLock
    End Sub

    ''' <summary>
    ''' Index -1 stands for a manual X range set in the options and is left alone. A real selection
    ''' drops the manual range and gives each graph the window 0 to the selected span, e.g. 10 s,
    ''' along with matching zoom limit, cursors and axis title.
    ''' </summary>
    Private Sub TimeDivChanged(ByVal value As TimeSpan) Handles _rtmview.EvtTimeDivChanged
        If Not _ignoreTimeDivChange Then
            _TimeDivIdx = _rtmview.uiTimeDiv.SelectedIndex
            ' we need this in case we activate it if we are manually setting min and max
            If _rtmview.uiTimeDiv.SelectedIndex <> -1 Then
                _OptionsXMax = String.Empty
                _OptionsXMin = String.Empty
                For Each gph As RTMGraphUC In _rtmview.GetGraphControls(False)
                    ZGphUtils.SetXMinMax(gph.GetZedGraph(), 0, CSng(value.TotalSeconds))
                    gph.DefaultXWindowSize = CSng(value.TotalSeconds)
                    ZGphUtils.Refresh(gph.GetZedGraph())
                    gph.uiGphUC.SetZoomXMax(CInt(value.TotalSeconds))
                    gph.uiGphUC.SyncCursors()
                    ShowXAxisTitle(gph.GetZedGraph, _OptionsShowXAxisValues)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins the parameter names of the visible graphs with "|" in the same order as
    ''' GetZedGraphControls(True) lists the graphs in the report.
    ''' </summary>
    Private Sub PrintGraphs() Handles _rtmview.EvtPrintGraphs
        Dim selectedParameters As String = String.Empty
        For Each rtmGph As RTMGraphUC In _rtmview.GetGraphControls(True)
            If Not String.IsNullOrEmpty(selectedParameters) Then
                selectedParameters &= "|"
            End If
            selectedParameters &= rtmGph.GetParamSelectedText(False)
        Next
        ZGphUtilsRptIO.GenerateReport(MLString.ml_string(284, "Analysis (Real-Time Monitor)"), GetZedGraphControls(True), selectedParameters)
    End Sub

    ''' <summary>
    ''' The chosen filter index picks the format: 1 graph file, 2 CSV, 3 COMTRADE, so the filter
    ''' string order must match the case numbers below.
    ''' </summary>
    Private Sub SaveGraphs() Handles _rtmview.EvtSaveGraphs
        Dim fileName As String = String.Empty
        Dim filterIndex As Integer = 1
        Dim filter As String = MLString.ml_string(514, "Graph (*.gph)|*.gph")
        filter &= "|"
        filter &= MLString.ml_string(635, "CSV Files (*.csv)|*.csv")
        filter &= "|"
        filter &= MLString.ml_string(634, "IEEE COMTRADE (*.cfg)|*.cfg")
        Using saveFileDialog As New SaveFileDialog()
            With saveFileDialog
                .Filter = filter
                .FilterIndex = filterIndex
                .RestoreDirectory = True
                .InitialDirectory = AppDatabase.ReadSettingShared(AppSettingsEnum.LastPath)
                If .ShowDialog(Me.View) = DialogResult.OK Then
                    fileName = .FileName
                    filterIndex = .FilterIndex
                End If
            End With
        End Using
        Select Case filterIndex
            Case 1
                'GPH
                ZGphUtilsRptIO.ExportToFileSystem(GetZedGraphControls(False), fileName)
            Case 2
                'CSV
                Export2Csv(fileName)
            Case 3
                'COMTRADE
                Export2ComTrade(fileName)
        End Select


    End Sub

    ''' <summary>
    ''' Stops polling, saves the selected time-division index for the next session, and unhooks and
    ''' destroys each graph, removing the ParamChanged handler added in CreateGraph.
    ''' </summary>
    Private Sub _rtmview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _rtmview.FormClosing
        If _rtmUpdateTimer IsNot Nothing Then
            _rtmUpdateTimer.Stop()
            _rtmUpdateTimer.Dispose()
        End If
        UserSettings.Get.RealTimeMonitor.TimeDivIndex = _rtmview.uiTimeDiv.SelectedIndex
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            RemoveHandler gph.ParamChanged, AddressOf ParamChanged
            gph.Destroy()
        Next
    End Sub

#End Region

#Region "Private/Helper Functions"

    ''' <summary>
    ''' Called on each poll tick. Buffer i of the block's next batch goes to graph i + 1, and any
    ''' exception is logged so one bad buffer does not stop later ticks.
    ''' </summary>
    Private Sub OnDataAvailable()
        SyncLock _syncLock

            CalcGraphDataParams()
            If Not _GraphsLoaded Then Return
            ' Returns when the view is gone or closing, since the graphs may already be disposed.
            If (_rtmview Is Nothing OrElse _rtmview.IsDisposing) Then Return
            If Not _daInitialized Then
                ClearParamChanged()
                _daInitialized = True
            End If
            Try

                Dim RTMbuffers As List(Of RTMChannel) = _rtmBlock.GetNextBuffer()
                If RTMbuffers IsNot Nothing AndAlso RTMbuffers.Count > 0 Then
                    For i = 0 To RTMbuffers.Count - 1

                        Dim graph As RTMGraphUC = GetGraphControl(i + 1)
                        If graph IsNot Nothing Then
                            Me.ParseAndGraphPoints(graph, RTMbuffers.Item(i).Data, i + 1)
                        Else
                            Log.WarnFormat("Lost control {0}", i + 1)
                        End If
                    Next
                End If
            Catch ex As Exception
                Log.Error(ex)
            End Try
        End SyncLock
    End Sub

    Private Sub ParseAndGraphPoints(wingph As RTMGraphUC, pts As IEnumerable(Of Single), chnl As Integer)
        Dim zgph As ZedGraphControl = wingph.GetZedGraph
        ' An empty buffer changes nothing, not even the channel's X position.
        If pts.Count = 0 Then Return

        Dim sym As SymbolType = SymbolType.Default
        If (wingph.uiGphUC.DisplayDataPoints = True) Then
            sym = SymbolType.Circle
        End If

        ' adjust x-axis
        Dim xpos As Single = _ChannelXPos(chnl - 1)

        ' Green-yellow on a dark background and black on a light one, so the line stays visible.
        Dim lineColor As Color = CType(IIf(wingph.uiGphUC.IsBackgroundDark(), Color.GreenYellow, Color.Black), Color)
        ZGphUtils.Line.AddPoints(zgph, pts, xpos, SAMPLERATE * _tint, ALLPOINTS_CURVE, lineColor, sym, _GphCapturePointSize)

        Dim line As CurveItem = ZGphUtils.FindCurve(zgph, ALLPOINTS_CURVE)
        If Not line Is Nothing Then
            Dim Xmx As Single = Convert.ToSingle(line.Points(line.Points.Count - 1).X)
            line = Nothing
            ' Saved so the next buffer for this channel continues from here.
            _ChannelXPos(chnl - 1) = Xmx

            ' Once the curve passes the capture window the scroll range trails the newest data,
            ' e.g. with 15 minutes and Xmx = 1000 s the range becomes 100 to 1000.
            If Xmx > _OptionsCaptureDuration * 60 AndAlso zgph.IsShowHScrollBar Then
                ZGphUtils.InitHScroll(zgph, (Xmx - _OptionsCaptureDuration * 60), Xmx)
            End If

            ' Graphs beyond the display count still collect points but are not recolored or
            ' scrolled, e.g. with a count of 4, graphs 5 and 6.
            If chnl <= _OptionsDisplayCount Then
                ZGphUtils.Line.SetColor(zgph, ALLPOINTS_CURVE, lineColor)
                ZGphUtils.Line.SetLineVisible(zgph, ALLPOINTS_CURVE, True)
                ZGphUtils.ScrollXIntoView(zgph, Xmx, 100)
            End If
        Else
            Log.WarnFormat("Unable to find curve ({0}) in graph {1}", ALLPOINTS_CURVE, wingph.Name)
        End If
    End Sub

    ''' <summary>
    ''' Linear search over all graph controls by name suffix, so "uiGph12" never matches id 1;
    ''' returns Nothing and logs a warning if no graph matches.
    ''' </summary>
    Private Function GetGraphControl(ByVal id As Integer) As RTMGraphUC
        For Each rtmGraphControl As RTMGraphUC In _rtmview.GetAllGraphControls
            If Replace(rtmGraphControl.Name, GPHPREFIX, String.Empty) = id.ToString Then
                Return rtmGraphControl
            End If
        Next
        Log.WarnFormat("GetGraphControl: Unable to find graph {0}", id)
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs after stopping. With synced scrolling every graph scrolls to the furthest X of any
    ''' channel so they all show the same time; otherwise each graph scrolls to the end of its own
    ''' curve.
    ''' </summary>
    Private Sub UpdateGraphsWithAllPoints()
        RebasePoints()
        InitGraphsHScroll()
        If _OptionsSyncGraphScroll Then
            Dim Xmx As Double = 0.0R
            For n As Integer = 0 To 5
                Xmx = Math.Max(Xmx, _ChannelXPos(n))
            Next
            For n As Integer = 0 To 5
                Dim gph As RTMGraphUC = GetGraphControl(n + 1)
                If gph IsNot Nothing Then
                    ZGphUtils.ScrollXIntoView(gph.GetZedGraph(), Xmx, 100)
                End If
            Next
        Else
            For n As Integer = 0 To 5
                Dim gph As RTMGraphUC = GetGraphControl(n + 1)
                If gph IsNot Nothing Then
                    Dim zgph As ZedGraphControl = gph.GetZedGraph()
                    Dim curve As CurveItem = ZGphUtils.FindCurve(zgph, ALLPOINTS_CURVE)
                    If curve IsNot Nothing Then
                        ZGphUtils.ScrollXIntoView(zgph, curve.Points(curve.Points.Count - 1).X, 100)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the ZedGraph control of each graph in the view's order, by default visible graphs
    ''' only.
    ''' </summary>
    Private Function GetZedGraphControls(Optional ByVal visibleOnly As Boolean = True) As List(Of ZedGraphControl)
        Dim rtnValue As List(Of ZedGraphControl) = New List(Of ZedGraphControl)

        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(visibleOnly)
            rtnValue.Add(gph.GetZedGraph())
        Next
        Return rtnValue
    End Function

    Private Function GetMaxTimeDiv() As Integer
        Return _rtmview.GetMaxTimeDiv()
    End Function

    ''' <summary>
    ''' Flags the graph whose parameter changed so the next start resets it; the graph's name must
    ''' carry its number after the prefix.
    ''' </summary>
    Private Sub ParamChanged(ByVal sender As RTMGraphUC)
        Dim ID As Integer = GetGraphId(sender)
        _paramChanged(ID - 1) = True

        'Turn on * in name
        sender.UpdateTitle(True)
    End Sub

    ''' <summary>
    ''' Clears the flags only when restart-on-start is set or forced; otherwise they survive so
    ''' ClearGraphs can reset just the changed graphs.
    ''' </summary>
    Private Sub ClearParamChanged(Optional ByVal force As Boolean = False)
        If _OptionsRestartGraph OrElse force Then
            For n = 0 To 5
                _paramChanged(n) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reset the values of the graph (y values to 0) when the start button is pressed only.
    ''' Not reset the X values.
    ''' </summary>
    ''' <param name="force">Possible params corresponding to the param_column of gphX table</param>
    ''' <remarks></remarks>
    Private Sub ClearGraphs(Optional ByVal force As Boolean = False)
        ' id counts the graphs in the view's order and indexes _paramChanged and _ChannelXPos, so
        ' the list must run in graph-number order. A graph resets when restart-on-start is set,
        ' its parameter changed, or force is given; X starts at 0 only for restart-on-start
        ' without force and otherwise continues from the channel's last X.
        Dim id As Integer = 0
        For Each rtmGraphControl As RTMGraphUC In _rtmview.GetGraphControls(False)
            If _OptionsRestartGraph OrElse _paramChanged(id) OrElse force Then
                Dim Xstart As Single = 0.0R
                If Not _OptionsRestartGraph OrElse force Then
                    Xstart = _ChannelXPos(id)
                End If
                rtmGraphControl.ResetGraph()
                _ChannelXPos(id) = Xstart
                _paramChanged(id) = False
            End If
            id += 1
        Next
    End Sub


    Private Sub SetGraphsToRealTimeMode(ByVal realTimeMode As Boolean)
        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(False)
            ' The current Y auto-minimum setting is passed through so switching modes keeps it.
            Dim minauto As Boolean = gph.uiGphUC.uiGph.GraphPane.YAxis.Scale.MinAuto
            gph.uiGphUC.RealTimeMode(realTimeMode, minauto, False)
            ' Zoom and pan are off while data streams in and back on when halted.
            ZGphUtils.EnableHVZoomAndPan(gph.uiGphUC.GetZedGraphControl(), Not realTimeMode)
            Dim zGph As ZedGraphControl = gph.uiGphUC.GetZedGraphControl()
            Me.ShowXAxisTitle(zGph, _OptionsShowXAxisValues)
            ZGphUtils.Refresh(zGph)

        Next
        If realTimeMode Then
            _rtmview.State = RTView.RunStates.Running
        Else
            _rtmview.State = RTView.RunStates.Halted
        End If
    End Sub

    ''' <summary>
    ''' The name must end in digits after the prefix, otherwise CInt throws.
    ''' </summary>
    Private Function GetGraphId(ByVal gph As RTMGraphUC) As Integer
        Return CInt(Replace(gph.Name, GPHPREFIX, String.Empty))
    End Function

    ''' <summary>
    ''' Get the background color value
    ''' </summary>
    ''' <returns>-1 = mix of backgrounds
    ''' 0 = light background
    ''' 1 = dark background</returns>
    ''' <remarks></remarks>
    Private Function GetBackgroundColorType() As Integer
        ' Returns 1 when every visible graph is dark, 0 when every one is light and -1 for a mix;
        ' with no visible graphs both counts are 0, so the first test matches and 1 is returned.
        Const MIX_COLOR As Integer = -1
        Dim lightCount As Integer
        Dim darkCount As Integer
        Dim visibleGraphCount As Integer = _rtmview.GetGraphControls(True).Count
        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(True)
            If gph.uiGphUC.IsBackgroundDark Then
                darkCount += 1
            End If
            If Not gph.uiGphUC.IsBackgroundDark Then
                lightCount += 1
            End If
        Next
        Dim rslt As Integer
        If visibleGraphCount = darkCount Then
            rslt = 1
        ElseIf visibleGraphCount = lightCount Then
            rslt = 0
        Else
            rslt = MIX_COLOR
        End If
        Return rslt
    End Function

    ''' <summary>
    ''' Fixes the X scale bounds so the window set by the time division or options holds, hides
    ''' titles and legend, formats Y labels as "g4" and starts with gridlines hidden until the
    ''' gridline option is applied.
    ''' </summary>
    Private Sub StyleGraph(ByVal gph As ZedGraphControl)
        Dim pane As GraphPane = gph.GraphPane
        pane.Title.IsVisible = False
        pane.Legend.IsVisible = False
        Dim xfill As Fill = New Fill(Color.White)
        pane.XAxis.Scale.MinAuto = False
        pane.XAxis.Scale.MaxAuto = False
        pane.XAxis.Title.IsVisible = False
        pane.YAxis.Title.IsVisible = False
        ZGphUtils.SetGraphFontSize(gph, 10)
        pane.IsFontsScaled = False

        pane.YAxis.Scale.MagAuto = False
        pane.YAxis.Scale.FormatAuto = False
        pane.YAxis.Scale.Format = "g4"
        pane.XAxis.MajorGrid.IsVisible = False
        pane.XAxis.MajorGrid.Color = Color.LightSlateGray
        pane.YAxis.MajorGrid.IsVisible = False
        pane.YAxis.MajorGrid.Color = Color.LightSlateGray
    End Sub

    ''' <summary>
    ''' Sets the graph's window to 0 through the span selected in the time-division list and stores
    ''' it as the default window size.
    ''' </summary>
    Private Sub SetGraphWindow(ByVal gph As RTMGraphUC)
        Dim sWindow As TimeSpan = CType(_rtmview.uiTimeDiv.SelectedValue, TimeSpan)
        Dim sWindowSizeSec As Double = sWindow.TotalSeconds
        If (IsNumeric(sWindowSizeSec)) Then
            ZGphUtils.SetXMinMax(gph.GetZedGraph(), 0, sWindowSizeSec)
            gph.DefaultXWindowSize = CSng(sWindowSizeSec)
        End If
    End Sub

    ''' <summary>
    ''' Sets the run state on every control in the layout, hidden ones included.
    ''' </summary>
    Private Sub SetRunState(ByVal state As RTMGraphUC.RunStates)
        For Each v As RTMGraphUC In _rtmview.uiLayout.GetAllControls()
            v.RunState = state
        Next
    End Sub

    ''' <summary>
    ''' Applies background, X-axis display, the manual X range when at least one bound is set, and
    ''' gridlines to all six graphs. A background value of -1 matches no case in
    ''' SetGraphBackgoundColor, so a mixed set keeps each graph's own color.
    ''' </summary>
    Private Sub ApplyOptionsToAllGraphs()
        SetGraphBackgoundColor(_OptionsBackgroundColor)
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            ShowXAxisTitle(gph.GetZedGraph, _OptionsShowXAxisValues)
        Next
        If Not (String.IsNullOrEmpty(_OptionsXMin) And String.IsNullOrEmpty(_OptionsXMax)) Then
            SetAllGraphsMinMax(_OptionsXMin, _OptionsXMax)
        End If
        SetAllGraphsGridLines(_OptionsShowGraphGridlines)
    End Sub

    ''' <summary>
    ''' Builds graph id with the name the lookups rely on, a scroll range covering the capture
    ''' duration (30 minutes gives 0 to 1800 s), auto Y scaling, and a run state matching the block.
    ''' The ParamChanged handler added here is removed in the form closing handler.
    ''' </summary>
    Private Function CreateGraph(ByVal id As Integer) As RTMGraphUC
        Using Log.VerboseCall()
            Dim gph As New RTMGraphUC
            gph.Name = GPHPREFIX + id.ToString
            gph.ID = id
            StyleGraph(gph.GetZedGraph)
            ZGphUtils.InitHScroll(gph.GetZedGraph, 0, CSng(UserSettings.Get.RealTimeMonitor.CaptureDurationMinutes * 60))
            ZGphUtils.SetAutoYMinMax(gph.GetZedGraph, True)
            gph.UpdateTitle(True)
            gph.ShowCloseButton(False)
            gph.uiGphUC.MenuSetYScaleEnabled = True
            gph.uiGphUC.YCURSORFORMAT = "{0:0.0000}"
            gph.uiGphUC.XCURSORFORMAT = "{0:0.0000}"
            gph.uiGphUC.DELTACURSORFORMAT = "{0:0.00000}"
            gph.uiGphUC.ActiveCurveName = ALLPOINTS_CURVE

            AddHandler gph.ParamChanged, AddressOf ParamChanged
            If Me.IsRTMRunning Then
                gph.RunState = RTMGraphUC.RunStates.Running
            Else
                gph.RunState = RTMGraphUC.RunStates.Halted
            End If
            Return gph
        End Using
    End Function

    Private Function Export2DataTable(Optional ByVal visibleOnly As Boolean = True) As DataTable

        ' gather the datapoints (sort by time)
        Dim col2valdict As New SortedDictionary(Of Double, Dictionary(Of Integer, Double))()
        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(visibleOnly)
            Dim line As CurveItem = ZGphUtils.FindCurve(gph.GetZedGraph(), ALLPOINTS_CURVE)
            If line IsNot Nothing AndAlso line.Points IsNot Nothing Then
                For colidx As Integer = 0 To line.Points.Count - 1
                    Dim colval As Dictionary(Of Integer, Double) = Nothing
                    Dim xval As Double = Math.Round(line.Points(colidx).X, 3)
                    If Not col2valdict.TryGetValue(xval, colval) Then
                        colval = New Dictionary(Of Integer, Double)
                        colval.Add(gph.ID, line.Points(colidx).Y)
                        col2valdict.Add(xval, colval)
                    Else
                        colval.Add(gph.ID, line.Points(colidx).Y)
                    End If
                Next
            End If
        Next

        ' create an empty data table
        Dim dt As New DataTable() With {.Locale = Thread.CurrentThread.CurrentCulture}

        ' create the column headings
        Dim xval1 As Double = 0.0
        dt.Columns.Add("X (seconds)", xval1.GetType())
        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(visibleOnly)
            ' Commas in the parameter name become spaces so the heading cannot split into extra
            ' CSV columns.
            dt.Columns.Add(String.Format("{0} - {1}", gph.ID, gph.GetParamSelectedText(False).Replace(",", " ")), xval1.GetType())
        Next

        ' create the rows
        For Each keyvalKey As KeyValuePair(Of Double, Dictionary(Of Integer, Double)) In col2valdict
            Dim row As DataRow = dt.NewRow()
            row(0) = keyvalKey.Key ' create the x-value
            ' Cells are addressed by graph ID, so column n must belong to graph n; a graph with no
            ' point at a given time leaves its cell DBNull.
            For Each idval As KeyValuePair(Of Integer, Double) In keyvalKey.Value
                ' the graph id is the column index
                row(idval.Key) = idval.Value
            Next
            dt.Rows.Add(row)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Resets each scroll range to the saved capture duration and shows the scrollbar on every
    ''' graph except those whose state is NotAvailable.
    ''' </summary>
    Private Sub InitGraphsHScroll()
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            Dim zedGph As ZedGraphControl = gph.GetZedGraph
            ZGphUtils.InitHScroll(zedGph, 0, CSng(UserSettings.Get.RealTimeMonitor.CaptureDurationMinutes * 60))
            zedGph.IsShowHScrollBar = (gph.RunState <> RTMGraphUC.RunStates.NotAvailable)
        Next
    End Sub
    Private Sub InitGraphTitles()
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            gph.UpdateTitle(True)
        Next
    End Sub

    ''' <summary>
    ''' Flags are cleared before ClearGraphs only when restart-on-start is set, so without it the
    ''' changed graphs are still reset. The poll timer starts at the current poll rate and the
    ''' scroll repaint timer is stopped.
    ''' </summary>
    Private Sub InitGraphsForGraphing()
        ClearParamChanged()
        ClearGraphs()
        SetGraphsToRealTimeMode(True)
        SetRunState(RTMGraphUC.RunStates.Running)
        InitGraphsHScroll()

        _rtmUpdateTimer.Interval = Convert.ToInt32(_rtmUpdateRate.TotalMilliseconds)
        _rtmUpdateTimer.Start()
        _scrollTimer.Stop()
    End Sub

    ''' <summary>
    ''' A device rate faster than the 5 ms minimum is raised to it, e.g. a rate of 0.001 s (1 ms)
    ''' becomes 5 ms. All channels are enabled, then the controller attaches before the block
    ''' starts, so the first buffers can be collected.
    ''' </summary>
    Private Sub InitRTMForGraphing()

        ' determine the SERVER sample rate 
        Dim srate As TimeSpan = TimeSpan.FromSeconds(_rtmLogicBlock.GetRate())
        If srate.TotalMilliseconds < TimeSpan.FromMilliseconds(_GphMinSampleRateMsec).TotalMilliseconds Then
            _rtmBlock.Rate = TimeSpan.FromMilliseconds(_GphMinSampleRateMsec)
        End If

        ' it appears that we need to enable all channels
        For Each ch In _rtmBlock.Channels
            ch.Enabled = True
        Next

        ' set the state
        _rtmBlock.Attach(Me)
        ' start the device
        _rtmBlock.Start()
    End Sub

    Private Function IsRTMRunning() As Boolean
        ' run the rtm display
        Return _rtmBlock.IsRunning
    End Function

    ''' <summary>
    ''' Reads the saved options, falling back to the defaults if reading fails, then builds the six
    ''' graphs, wires the scroll sources, sets the X window, and reapplies any stored workspace. The
    ''' Finally block ensures the loading panel hides and the load flags are set even after an
    ''' error.
    ''' </summary>
    Private Sub LoadDefaultView()
        Try
            Try

                _OptionsDisplayCount = UserSettings.Get().RealTimeMonitor.DisplayCount
                _OptionsControlHeight = UserSettings.Get().RealTimeMonitor.GraphHeight
                Try
                    _OptionsLayoutType = CType(UserSettings.Get().RealTimeMonitor.LayoutStyle, ControlLayoutUC.EnumLayoutType)
                Catch ex As Exception
                    'keep the default layout, in case other application use old version of library stored a NOT supported value
                End Try
                _OptionsShowGraphGridlines = UserSettings.Get().RealTimeMonitor.ShowGridLines
                _OptionsSyncGraphScroll = UserSettings.Get().RealTimeMonitor.SyncScroll
                _OptionsXMin = UserSettings.Get().RealTimeMonitor.XMin
                _OptionsXMax = UserSettings.Get().RealTimeMonitor.XMax
                If _OptionsXMin = (-1).ToString Or _OptionsXMax = (-1).ToString Then
                    _OptionsXMin = String.Empty
                    _OptionsXMax = String.Empty
                End If
                _OptionsCaptureDuration = UserSettings.Get().RealTimeMonitor.CaptureDurationMinutes
                _OptionsBackgroundColor = UserSettings.Get.RealTimeMonitor.BackgroundColor
                _OptionsShowXAxisValues = Not UserSettings.Get().RealTimeMonitor.HideXAxisScale
                _OptionsRestartGraph = UserSettings.Get.RealTimeMonitor.ResetGraphOnStart
            Catch ex As Exception
                'do not load the option values, use the default ones
            End Try

            ' Index changes made while the graphs are rebuilt must not reach TimeDivChanged.
            _ignoreTimeDivChange = True
            _TimeDivIdx = UserSettings.Get().RealTimeMonitor.TimeDivIndex
            With _rtmview.uiLayout
                .ClearControls()
                .AddControl(Me.CreateGraph(1))
                .AddControl(Me.CreateGraph(2))
                .AddControl(Me.CreateGraph(3))
                .AddControl(Me.CreateGraph(4))
                .AddControl(Me.CreateGraph(5))
                .AddControl(Me.CreateGraph(6))
                .ControlHeight = _OptionsControlHeight
                .DisplayCount = _OptionsDisplayCount
                .LayoutType = _OptionsLayoutType
                ApplyOptionsToAllGraphs()
                .Render()
            End With

            Me.dataEx.InitControls()
            ' Raised only around this UpdateScreen call so that it runs against the new graphs,
            ' then lowered until loading finishes.
            _GraphsLoaded = True
            UpdateScreen()
            _GraphsLoaded = False
            Me._rtmview.uiLoadingPanel.Visible = False
            gph1 = GetGraphControl(1).uiGphUC
            gph2 = GetGraphControl(2).uiGphUC
            gph3 = GetGraphControl(3).uiGphUC
            gph4 = GetGraphControl(4).uiGphUC
            gph5 = GetGraphControl(5).uiGphUC
            gph6 = GetGraphControl(6).uiGphUC

            _gphScroll(0) = gph1.uiGph
            _gphScroll(1) = gph2.uiGph
            _gphScroll(2) = gph3.uiGph
            _gphScroll(3) = gph4.uiGph
            _gphScroll(4) = gph5.uiGph
            _gphScroll(5) = gph6.uiGph

            ' Cleared before the index is set below, so the restored selection does reach
            ' TimeDivChanged.
            _ignoreTimeDivChange = False

            ' Both bounds must be set to use the manual range; otherwise the saved time division
            ' is restored and the window event forced to size the graphs.
            If Not String.IsNullOrEmpty(_OptionsXMin) AndAlso Not String.IsNullOrEmpty(_OptionsXMax) Then
                SetAllGraphsMinMax(_OptionsXMin, _OptionsXMax)
                _rtmview.uiTimeDiv.SelectedIndex = -1
            Else
                _rtmview.uiTimeDiv.SelectedIndex = _TimeDivIdx

                ' set correct time-div window size
                _rtmview.ForceTimeDivChangeEvent()

            End If

            For Each gph In {gph1, gph2, gph3, gph4, gph5, gph6}
                gph.ShowCursors = False
            Next

            If _settingsDict IsNot Nothing Then
                Me.DeSerializeWorkspace(_settingsDict)
            End If
            _GraphsLoaded = True
        Catch ex As Exception
            Log.Error(ex)
        Finally
            _ignoreTimeDivChange = False
            _GraphsLoaded = True
            _rtmview.uiLoadingPanel.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Sets the gridline option on all six graphs, hidden ones included.
    ''' </summary>
    Private Sub SetAllGraphsGridLines(ByVal gridlineson As Boolean)
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            gph.uiGphUC.ShowGridLines = gridlineson
        Next
    End Sub

    ''' <summary>
    ''' The bounds are parsed from text with CDbl for the axis and CInt for the scroll range, e.g.
    ''' "0" and "120" give a window 0 to 120 s, scrollable to at least the largest time division.
    ''' </summary>
    Private Sub SetAllGraphsMinMax(ByVal min As String, ByVal max As String)
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            Dim zgph As ZedGraphControl = gph.GetZedGraph
            ZGphUtils.SetAutoXMinMax(zgph, False)
            ZGphUtils.SetXMinMax(zgph, CDbl(min), CDbl(max))
            SetHScroll(zgph, CInt(min), CInt(max))
        Next
    End Sub

    ''' <summary>
    ''' 0 sets light, 1 sets dark, and any other value, such as -1 for a mix, leaves the graphs
    ''' unchanged.
    ''' </summary>
    Private Sub SetGraphBackgoundColor(ByVal colorType As Integer)
        For Each gph As RTMGraphUC In _rtmview.GetAllGraphControls
            Select Case colorType
                Case 0
                    gph.uiGphUC.SetBackgroundColorLight()
                Case 1
                    gph.uiGphUC.SetBackgroundColorDark()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The scroll range always starts at 0 and reaches at least the largest time division, e.g.
    ''' with a largest division of 60 s, max 30 gives 0 to 60 and max 1200 gives 0 to 1200.
    ''' </summary>
    Private Sub SetHScroll(ByVal zGph As ZedGraphControl, ByVal min As Double, ByVal max As Double)
        Dim maxTimeDiv As Integer = GetMaxTimeDiv()
        If CInt(max) < maxTimeDiv Then

            ZGphUtils.InitHScroll(zGph, 0, CSng(maxTimeDiv))
        Else

            ZGphUtils.InitHScroll(zGph, 0, CSng(max))
        End If
    End Sub

    ''' <summary>
    ''' The title always shows the time per division, while the option only controls the scale
    ''' labels; a step of 2 reads "2.0 sec per division" and a step of 0.2 reads "200 msec per
    ''' division".
    ''' </summary>
    Private Sub ShowXAxisTitle(ByVal zGph As ZedGraphControl, ByVal show As Boolean)
        zGph.GraphPane.XAxis.Title.IsVisible = True
        zGph.GraphPane.XAxis.Scale.IsVisible = show
        If zGph.GraphPane.XAxis.Scale.MajorStep >= 1 Then
            zGph.GraphPane.XAxis.Title.Text = String.Format(MLString.ml_string(286, "{0:0.0} sec per division"), zGph.GraphPane.XAxis.Scale.MajorStep)
        Else
            zGph.GraphPane.XAxis.Title.Text = String.Format(MLString.ml_string(285, "{0} msec per division"), zGph.GraphPane.XAxis.Scale.MajorStep * 1000)
        End If
    End Sub

    ''' <summary>
    ''' Produces an empty label for every value.
    ''' </summary>
    Private Function XScaleFormatEvent(ByVal pane As GraphPane, ByVal axis As Axis, ByVal val As Double, ByVal index As Integer) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Offers a dated default name and the last used folder if one is saved, then exports the
    ''' visible graphs as CSV.
    ''' </summary>
    Private Sub Export2Csv()
        Dim lastPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.LastPath)
        Dim defaultFilter As String = MLString.ml_string(282, "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*")
        Dim defaultFileName As String = String.Format("rtm_{0:yyyyMMdd}.csv", DateTime.Now)

        Using saveFile As New SaveFileDialog()
            With saveFile
                If Not String.IsNullOrEmpty(lastPath) Then
                    .InitialDirectory = lastPath
                End If
                .FileName = defaultFileName
                .Filter = defaultFilter
                If .ShowDialog() = DialogResult.OK Then
                    Export2Csv(.FileName)
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' A blank name exports nothing; only the visible graphs are written, and a table without
    ''' columns is not saved.
    ''' </summary>
    Private Sub Export2Csv(ByVal fileName As String)
        If Not String.IsNullOrWhiteSpace(fileName) Then
            Using dt As DataTable = Export2DataTable()
                If dt IsNot Nothing AndAlso dt.Columns.Count > 0 Then
                    CsvFileUtils.SaveCsvFile(fileName, dt)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Offers a dated default .cfg name in the last used folder and exports COMTRADE only when the
    ''' dialog is confirmed.
    ''' </summary>
    Private Sub Export2ComTrade()
        Dim lastPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.LastPath)
        Dim defaultFilter As String = MLString.ml_string(634, "IEEE COMTRADE (*.cfg)|*.cfg")
        Dim defaultFileName As String = String.Format("rtm_{0:yyyyMMdd}.cfg", DateTime.Now)
        Using saveFile As SaveFileDialog = New SaveFileDialog() With {.FileName = defaultFileName, .Filter = defaultFilter, .InitialDirectory = lastPath}
            If saveFile.ShowDialog() = DialogResult.OK Then
                defaultFileName = saveFile.FileName
                Export2ComTrade(defaultFileName)
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Writes the header file, then the config file, and writes the data file only when the config
    ''' was saved, since the data file is laid out by that config.
    ''' </summary>
    Private Sub Export2ComTrade(ByVal fileName As String)
        If Not String.IsNullOrWhiteSpace(fileName) Then
            Dim hdrdata As New Dictionary(Of String, String)
            hdrdata.Add("Software", ":BESTCOMSPro")
            hdrdata.Add("Created", DateTime.Now.ToString)
            hdrdata.Add("Application Area", ": Real Time Monitoring")

            ' save the header file
            SaveComtradeHdrFile(fileName, hdrdata)

            ' save the config file
            Dim cfg As MainLibrary.ComTradeFile.Config = SaveComtradeCfgFile(fileName)

            ' save the data file
            If cfg IsNot Nothing Then
                SaveComtradeDataFile(fileName, cfg)
            End If
        End If
    End Sub
    Private Sub SaveComtradeHdrFile(ByVal fname As String, ByVal data As Dictionary(Of String, String))
        ComTradeFile.Header.Save(fname, data)
    End Sub

    ''' <summary>
    ''' Builds one channel per visible graph that has a curve, takes the point count from the first
    ''' such channel, and derives the time stamp factor from the sample rate and that count. Errors
    ''' are logged and Nothing is returned, which skips the data file.
    ''' </summary>
    Private Function SaveComtradeCfgFile(ByVal fileName As String) As MainLibrary.ComTradeFile.Config
        Try
            ' save the config file
            Dim chdrs As New List(Of ComTradeFile.ConfigChannel)
            Dim pntCnt As Integer = 0

            ' gather the channel headers
            For Each gph As RTMGraphUC In _rtmview.GetGraphControls(True)
                Dim cfg As ComTradeFile.ConfigChannel = GetConfigChannel(gph)
                If cfg IsNot Nothing Then
                    chdrs.Add(cfg)
                    If pntCnt = 0 Then
                        pntCnt = cfg.PointCount
                    End If
                End If
            Next

            Dim cdat As New ComTradeFile.Config()
            With cdat
                .ControllerName = Me.App.DeviceName
                .DataDate = DateTime.Now
                .PointCount = pntCnt
                .SampleRateSec = Me.SAMPLERATE
                .TimeStampFactor = ComTradeFile.Config.CalcTimeStampFactor(Me.SAMPLERATE, .PointCount)
                .Save(fileName, chdrs)
            End With
            Return cdat
        Catch ex As Exception
            Log.Error(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing when the graph has no curve. The two values filled by GetYMinMax become the
    ''' channel's min and max, from which the multiplier is calculated; the units are taken from the
    ''' parameter name between "{" and "}".
    ''' </summary>
    Private Function GetConfigChannel(ByVal rtmgph As RTMGraphUC) As ComTradeFile.ConfigChannel
        Try
            Dim curveItem As CurveItem = ZGphUtils.FindCurve(rtmgph.GetZedGraph(), ALLPOINTS_CURVE)
            If curveItem Is Nothing Then
                Return Nothing
            End If

            Dim ch As New ComTradeFile.ConfigChannel()
            With ch
                Dim xmin As Single = Nothing, xmax As Single = Nothing, ydefaultvalue As Single = Nothing
                Utilities.ZGphUtils.Line.GetYMinMax(curveItem, xmin, xmax, ydefaultvalue)
                .MinValue = xmin
                .MaxValue = xmax
                .Name = rtmgph.GetParamSelectedText(False)
                .Multiplier = ComTradeFile.ConfigChannel.CalcMultipler(.MinValue, .MaxValue)
                .PointCount = curveItem.Points.Count
                .Units = Utilities.StringExtensions.Substring(.Name, "{", "}")
            End With
            Return ch
        Catch ex As Exception
            Log.Error(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Data callback for the COMTRADE writer: channel chl reads column chl + 1, because column 0
    ''' holds time, and i is the row, e.g. chl 0 and i 10 read row 10, column 1. Running past the
    ''' rows or columns sets eod and still returns True, a missing value is written as 0, and any
    ''' exception returns False.
    ''' </summary>
    Private Function GetComTradeChannelData(ByVal chl As Integer, ByVal i As Integer, ByRef data As Double, ByRef eod As Boolean, ByVal userObj As Object) As Boolean
        Try
            If _dt Is Nothing OrElse _dt.Columns.Count < chl + 1 OrElse i >= _dt.Rows.Count Then
                eod = True
                Return True
            End If
            Dim row As DataRow = _dt.Rows(i)
            If row IsNot Nothing Then
                If Not IsDBNull(row(chl + 1)) Then
                    data = CDbl(row(chl + 1))
                Else
                    data = 0
                End If
            End If
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Sub SaveComtradeDataFile(ByVal fileName As String, ByVal cfg As ComTradeFile.Config)
        ' Must be built before saving because the callback reads the table; it covers only the
        ' visible graphs, like the config channels.
        _dt = Export2DataTable()
        If _dt Is Nothing Then
            Return
        End If
        ComTradeFile.Data.Save(fileName, Nothing, AddressOf GetComTradeChannelData, cfg)
        _dt.Clear()
        _dt.Dispose()
    End Sub

    ''' <summary>
    ''' Each graph's scroll handler copies its X range to the other five when synced scrolling is
    ''' on; the handlers below differ only in which graph is the source.
    ''' </summary>
    Private Sub gph1Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph1.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph1, {gph2, gph3, gph4, gph5, gph6})
        End If
    End Sub

    Private Sub gph2Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph2.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph2, {gph1, gph3, gph4, gph5, gph6})
        End If
    End Sub

    Private Sub gph3Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph3.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph3, {gph1, gph2, gph4, gph5, gph6})
        End If
    End Sub

    Private Sub gph4Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph4.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph4, {gph1, gph2, gph3, gph5, gph6})
        End If
    End Sub

    Private Sub gph5Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph5.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph5, {gph1, gph2, gph3, gph4, gph6})
        End If
    End Sub

    Private Sub gph6Scrolled(ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gph6.GraphScrolled
        If _OptionsSyncGraphScroll Then
            SyncScrollBars(gph6, {gph1, gph2, gph3, gph4, gph5})
        End If
    End Sub

    ''' <summary>
    ''' Copies the source's X range to each destination under _scrollLock, then raises the repaint
    ''' flag and starts the timer, so a burst of scroll events ends in one repaint per timer tick.
    ''' </summary>
    Private Sub SyncScrollBars(ByVal source As ZGraph, ByVal destination() As ZGraph)
        If _OptionsSyncGraphScroll Then
            SyncLock _scrollLock
                For Each dest In destination
                    dest.uiGph.GraphPane.XAxis.Scale.Min = source.uiGph.GraphPane.XAxis.Scale.Min
                    dest.uiGph.GraphPane.XAxis.Scale.Max = source.uiGph.GraphPane.XAxis.Scale.Max
                Next
                Interlocked.Exchange(_scrollingFlag, 1)
                _scrollTimer.Start()
            End SyncLock
        End If
    End Sub
    Private Sub _scrollTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _scrollTimer.Tick
        ' Resets the flag only if it was 1, so one repaint serves all scrolls since the last tick.
        ' The timer keeps ticking until InitGraphsForGraphing or Destroy stops it.
        If Interlocked.CompareExchange(_scrollingFlag, 0, 1) = 1 Then
            SyncLock _scrollLock
                For Each gph In {gph1, gph2, gph3, gph4, gph5, gph6}
                    gph.uiGph.Invalidate()
                Next
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Poll interval comes from the saved setting in milliseconds.
    ''' </summary>
    Private Sub GetAppSettings()
        _rtmUpdateRate = TimeSpan.FromMilliseconds(UserSettings.Get.RealTimeMonitor.PollRate_msec)
    End Sub

    Private Sub _rtmUpdateTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _rtmUpdateTimer.Tick
        ' update app settings
        GetAppSettings()

        ' keep the timer interval updated
        If _rtmUpdateTimer.Interval <> _rtmUpdateRate.TotalMilliseconds Then
            _rtmUpdateTimer.Interval = CInt(_rtmUpdateRate.TotalMilliseconds)
        End If

        Me.OnDataAvailable()
    End Sub

    ''' <summary>
    ''' Keys are the graph name plus a suffix, e.g. "uiGph1_AutoMode". Only the first call stores a
    ''' copy for LoadDefaultView to reapply after a rebuild; later calls do not replace it.
    ''' </summary>
    Friend Sub DeSerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        Const SHOWGRIDLINES_KEY As String = "_ShowGridLines"
        Const SHOWCURSORS_KEY As String = "_ShowCursors"
        Const LINETYPE_KEY As String = "_LineType"
        Const SHOWPOINTVALUES_KEY As String = "_ShowPointValues"
        Const SHOWDATAPOINTS_KEY As String = "_ShowDataPoints"
        Const DARKBACKGROUND_KEY As String = "_DarkBackground"
        Const AUTOMODE_KEY As String = "_AutoMode"
        Const MINSCALE_KEY As String = "_MinScale"
        Const MAXSCALE_KEY As String = "_MaxScale"
        Dim value As String = String.Empty

        If _settingsDict Is Nothing Then
            _settingsDict = New Dictionary(Of String, String)(dict)
        End If

        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(False)

            ' Y Scale Settings
            Dim automode As Boolean = True
            Dim minscale As Single = 0.0
            Dim maxscale As Single = 0.0
            ' Boolean.TryParse sets its result to False when parsing fails, so an unreadable
            ' auto-mode value switches to a fixed scale. Min and max are read only for a fixed
            ' scale and stay 0 when absent.
            If dict.TryGetValue(gph.Name + AUTOMODE_KEY, value) Then
                Boolean.TryParse(value, automode)
            End If
            If Not automode Then
                If dict.TryGetValue(gph.Name + MINSCALE_KEY, value) Then
                    Single.TryParse(value, minscale)
                End If
                If dict.TryGetValue(gph.Name + MAXSCALE_KEY, value) Then
                    Single.TryParse(value, maxscale)
                End If
            End If
            Utilities.ZGphUtils.SetGraphScaleSettings(gph.GetZedGraph(), 1, Tuple.Create(automode, minscale, maxscale))

            ' gridlines
            Dim showGridLines As Boolean = True
            ' Gridlines, point values, data points and background change only when their key is
            ' present, so absent keys keep the graph's current state.
            If dict.TryGetValue(gph.Name + SHOWGRIDLINES_KEY, value) Then
                Boolean.TryParse(value, showGridLines)
                gph.uiGphUC.ShowGridLines = showGridLines
            End If

            ' line type
            If dict.TryGetValue(gph.Name + LINETYPE_KEY, value) Then
                ' The case-insensitive Enum.Parse throws when the text names no line type.
                Dim ltype As ZGphUtils.Line.LineType = CType([Enum].Parse(GetType(Utilities.ZGphUtils.Line.LineType), value, True), Utilities.ZGphUtils.Line.LineType)
                gph.uiGphUC.LineType = ltype
            End If

            ' show point values
            Dim showPointValues As Boolean
            If dict.TryGetValue(gph.Name + SHOWPOINTVALUES_KEY, value) Then
                Boolean.TryParse(value, showPointValues)
                gph.uiGphUC.ShowPointValues = showPointValues
            End If

            ' show data points
            Dim showDataPoints As Boolean
            If dict.TryGetValue(gph.Name + SHOWDATAPOINTS_KEY, value) Then
                Boolean.TryParse(value, showDataPoints)
                gph.uiGphUC.DisplayDataPoints = showDataPoints
            End If

            ' dark background
            Dim dkBkg As Boolean
            If dict.TryGetValue(gph.Name + DARKBACKGROUND_KEY, value) Then
                Boolean.TryParse(value, dkBkg)
                If dkBkg Then
                    gph.uiGphUC.SetBackgroundColorDark()
                Else
                    gph.uiGphUC.SetBackgroundColorLight()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same name-plus-suffix keys that DeSerializeWorkspace reads, for every graph,
    ''' hidden ones included. It uses Add, so the dictionary must not already hold these keys or the
    ''' call throws.
    ''' </summary>
    Friend Sub SerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        Const SHOWGRIDLINES_KEY As String = "_ShowGridLines"
        Const SHOWCURSORS_KEY As String = "_ShowCursors"
        Const LINETYPE_KEY As String = "_LineType"
        Const SHOWPOINTVALUES_KEY As String = "_ShowPointValues"
        Const SHOWDATAPOINTS_KEY As String = "_ShowDataPoints"
        Const DARKBACKGROUND_KEY As String = "_DarkBackground"
        Const AUTOMODE_KEY As String = "_AutoMode"
        Const MINSCALE_KEY As String = "_MinScale"
        Const MAXSCALE_KEY As String = "_MaxScale"

        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(False)

            ' Y Scale Settings
            Dim scaleSettings As Tuple(Of Boolean, Single, Single) = Utilities.ZGphUtils.GetGraphScaleSettings(gph.GetZedGraph(), 1)
            dict.Add(gph.Name + AUTOMODE_KEY, scaleSettings.Item1.ToString())
            dict.Add(gph.Name + MINSCALE_KEY, scaleSettings.Item2.ToString())
            dict.Add(gph.Name + MAXSCALE_KEY, scaleSettings.Item3.ToString())

            ' gridlines
            Dim showgridlines As Boolean = Utilities.ZGphUtils.Line.GridLinesVisible(gph.GetZedGraph())
            dict.Add(String.Concat(gph.Name, SHOWGRIDLINES_KEY), showgridlines.ToString())

            ' line type
            dict.Add(String.Concat(gph.Name, LINETYPE_KEY), gph.uiGphUC.LineType.ToString())

            ' show point values
            dict.Add(String.Concat(gph.Name, SHOWPOINTVALUES_KEY), gph.uiGphUC.ShowPointValues.ToString())

            ' show data points
            dict.Add(String.Concat(gph.Name, SHOWDATAPOINTS_KEY), gph.uiGphUC.DisplayDataPoints.ToString())

            ' dark background
            dict.Add(String.Concat(gph.Name, DARKBACKGROUND_KEY), gph.uiGphUC.IsBackgroundDark().ToString())

        Next
    End Sub
#End Region
End Class
