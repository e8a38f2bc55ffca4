' Runs a live monitoring window that graphs data streamed from a device. Initialize creates a
' MonitorDataLogger for the device and monitor document, and builds an EvntView form that holds a
' graph channel control and a header control. When the form is first shown, FormShown fills the
' graph options from the logger's settings, initializes the graph and enables monitoring. After
' that, DataAvailable events from the logger are moved onto the UI thread, which loads every line
' once and then appends points. Three shared flags gate that path: _MonitoringEnabled,
' _IsFormShown and _dataInitialized. Closing from the menu stops monitoring, writes the options
' back to the logger settings, closes the logger and drops every reference.
Imports System.Threading
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports Basler.TracerX


Friend Class GphChannelMonitorController

#Region " Construction and Destruction "

    Private _app As IApplication                                            ' The application device
    ''' <summary>
    ''' Set only at the very end of FormShown; DataAvailable ignores events until then, so points
    ''' never reach a graph that has not been initialized.
    ''' </summary>
    Private _IsFormShown As Boolean = False
    ''' <summary>
    ''' Turned on by FormShown and the start menu item, and off by the stop and close items;
    ''' DataAvailable drops data while it is False.
    ''' </summary>
    Private _MonitoringEnabled As Boolean = False
    Private WithEvents _mdl As MonitorDataLogger                            ' Class used to obtain real time data from the device
    Private _lineCount As Integer = 0
    Private WithEvents _gphchannel As GphChannelUC
    Private WithEvents _gphheader As GphChannelHeaderUC
    Private WithEvents _frm As EvntView
    ''' <summary>
    ''' The option object read from the graph in FormShown; MenuItemClicked passes the same instance
    ''' to SaveOptions when the form closes.
    ''' </summary>
    Private _gcOpt As GphChannelUC.GCOptClass
    ''' <summary>
    ''' Becomes True only after LoadInitialData has added at least one line, so DataAvailable
    ''' retries the full load until the logger reports lines.
    ''' </summary>
    Private _dataInitialized As Boolean = False
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.GphChannelMonitorController")

    ''' <summary>
    ''' Must run before the form is shown: it creates the logger whose settings, sample rate and
    ''' start date FormShown reads, and it returns the form for the caller to display.
    ''' </summary>
    Public Function Initialize(ByVal app As IApplication, ByVal mondoc As MonitorDocument) As EvntView
        _app = app
        _mdl = New MonitorDataLogger(app, mondoc)
        _frm = InitEvntView()
        Return _frm
    End Function

    ''' <summary>
    ''' Shuts down the logger before clearing the fields; assigning Nothing to the WithEvents fields
    ''' also unhooks their event handlers, so no more logger or form events reach this instance.
    ''' </summary>
    Public Sub Destroy()
        If _mdl IsNot Nothing Then
            _mdl.Destroy()
        End If
        _mdl = Nothing
        _app = Nothing
        _gphchannel = Nothing
        _gphheader = Nothing
        _frm = Nothing
        _gcOpt = Nothing
    End Sub

#End Region

#Region " Properties "

    Private ReadOnly Property isFormShown As Boolean
        Get
            Return _IsFormShown
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Blocks the calling thread, polling once per second until the logger has data, then loads it
    ''' once; it stops early when monitoring is turned off or the form is disposed.
    ''' </summary>
    Private Sub CheckForData()
        ' Check for data in the logger. If no data, wait one second
        ' If form is closed or disposed, then we want to end the thread
        If _frm Is Nothing Then
            Exit Sub
        End If

        Do Until Not _MonitoringEnabled Or _frm.IsDisposed
            If _mdl.DataExists = False Then
                Thread.Sleep(1000)
            Else
                LoadInitialData()
                Exit Do
            End If
        Loop

    End Sub

    Private Sub CloseController()
        _mdl.Close()

    End Sub

    Private Delegate Sub DataAvailableDelegate(ByVal lineid As Integer, ByVal pts As List(Of ZGphPoint))
    Private Sub DataAvailable(ByVal lineid As Integer, ByVal pts As List(Of ZGphPoint)) Handles _mdl.DataAvailable
        ' Works on a local copy of the form so that a Destroy on another thread cannot set the
        ' field to Nothing between the checks below.
        Dim frm As EvntView = _frm
        If frm IsNot Nothing Then
            If _MonitoringEnabled = True Then
                If frm.IsDisposed = False Then
                    If isFormShown Then
                        Try
                            ' When the call comes from a non-UI thread, the method calls itself
                            ' again through the form's Invoke with the same arguments; the second
                            ' pass runs on the UI thread and does the actual graph update.
                            If frm.InvokeRequired = True Then
                                frm.Invoke(New DataAvailableDelegate(AddressOf DataAvailable), New Object() {lineid, pts})
                            Else
                                If Not _dataInitialized Then
                                    LoadInitialData()
                                End If
                                _gphchannel.AddPts(lineid, pts)
                                _gphchannel.ShowData(lineid)
                            End If
                        Catch ex As Exception
                            log.Error(ex)
                        End Try
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The order matters: the options must be complete before the graph's Initialize consumes them,
    ''' and _IsFormShown is set only after the graph is ready.
    ''' </summary>
    Private Sub FormShown() Handles _frm.FormShown
        _MonitoringEnabled = True
        With _gphchannel
            _gcOpt = .GetOptions
            _gcOpt.SetOption(GphChannelUCOptionEnum.SampleRate, _mdl.GetSampleRate)
            _gcOpt.SetOption(GphChannelUCOptionEnum.StartDate, _mdl.GetStartDate)
            ' The 9999 cap and the hidden trigger marker are fixed for live data; LoadOptions then
            ' adds the user's saved settings on top.
            _gcOpt.SetOption(GphChannelUCOptionEnum.XAxisMaxSize, 9999)
            _gcOpt.SetOption(GphChannelUCOptionEnum.ShowTriggerPosition, False)
            LoadOptions(_gcOpt)

            .Initialize(_gcOpt)

            _frm.HideMenu(GphChannelMenuEnum.FileSave)
            _frm.HideMenu(GphChannelMenuEnum.FileSaveAs)
            _frm.HideMenu(GphChannelMenuEnum.ViewChannelDataProperties)
            _frm.HideMenu(GphChannelMenuEnum.ViewTimeInformation)
            _frm.HideMenu(GphChannelMenuEnum.XAxisShowDates)


            _frm.ShowMenu(GphChannelMenuEnum.StopMonitoring)
            _gphheader.ShowTimeInformation(False)
        End With

        _IsFormShown = True
        ' the data logger is buffering data, so the "front-end" in this class took a while to come to the front
        '   if _mdl has data, makes sure that data gets inserted into the form
        If _mdl.DataExists = True Then
            LoadInitialData()
        End If


    End Sub

    ''' <summary>
    ''' Resets the logger's x position to 0 so that points added after a clear start again at the
    ''' left of the graph.
    ''' </summary>
    Private Sub GraphCleared() Handles _gphchannel.GraphCleared
        _mdl.CurX = 0
    End Sub

    Private Function InitEvntView() As EvntView
        Dim frm As New EvntView

        With frm
            ' The controls are taken before the form's Initialize so their WithEvents handlers are
            ' already attached.
            _gphchannel = .GetGraphChannel
            _gphheader = .GetHeader
            .Initialize(True)
        End With
        Return frm
    End Function

    Private Sub LoadInitialData()
        ' Moves itself onto the UI thread, because it touches the graph and the form caption.
        If _frm.InvokeRequired = True Then
            _frm.Invoke(New MethodInvoker(AddressOf LoadInitialData))
            Exit Sub
        End If
        With _gphchannel
            _lineCount = _mdl.GetLineCount
            ' With no lines yet it returns without setting _dataInitialized, so the next
            ' DataAvailable call tries again.
            If _lineCount = 0 Then
                Exit Sub
            End If
            ' Three passes: every line is created before any points are added, and only then is
            ' each line displayed; for example, 3 lines gives AddLine 0..2, then AddPts 0..2, then
            ' ShowData 0..2.
            For x As Integer = 0 To _lineCount - 1
                .AddLine(x, _mdl.GetLineName(x), _mdl.GetLineColor(x), True)
            Next
            For x As Integer = 0 To _lineCount - 1
                .AddPts(x, _mdl.GetLineData(x))
            Next
            For x As Integer = 0 To _lineCount - 1
                _gphchannel.ShowData(x)
            Next

            _frm.Text = MLString.ml_string(1009, "Real Time Data")

        End With
        _dataInitialized = True


    End Sub

    ''' <summary>
    ''' Copies the logger's saved settings into the graph options and hands them to the form; the
    ''' grid height uses 200 when the setting is marked auto, and the window is fixed at 25 seconds.
    ''' </summary>
    Private Sub LoadOptions(ByVal opt As GphChannelUC.GCOptClass)
        Dim s As DataLoggerSettings = _mdl.GetSettings

        opt.SetOption(GphChannelUCOptionEnum.BoldSelected, s.Line_BoldSelected)
        opt.SetOption(GphChannelUCOptionEnum.SetTrackBarToSelectedLineColor, s.SelectedItem_SetSliderColor)
        opt.SetOption(GphChannelUCOptionEnum.ShowTimeInformation, s.General_ViewTimePane)
        opt.SetOption(GphChannelUCOptionEnum.SetTrackBarToCursorColors, s.Cursor_SetSliderColor)
        opt.SetOption(GphChannelUCOptionEnum.DisplayLineNames, s.Label_DisplayNames)
        opt.SetOption(GphChannelUCOptionEnum.XAxisShowDates, False)

        opt.SetOption(ZGphOptionsEnum.BackgroundColor, s.Gph_Color)
        opt.SetOption(ZGphOptionsEnum.LineMouseOverShowData, s.Line_MouseOverShowPts)
        opt.SetOption(ZGphOptionsEnum.LineType, s.Line_Type)
        opt.SetOption(ZGphOptionsEnum.LineShowSymbols, s.Line_ShowSymbols)
        opt.SetOption(GphChannelUCOptionEnum.SnapCursor, s.Cursor_SnapToDataPoint)
        opt.SetOption(GphChannelUCOptionEnum.ZoomAllChannels, s.Line_ZoomAll)
        opt.SetOption(GphChannelUCOptionEnum.ScaleLinesIndependently, s.Channel_ScaleLinesIndependently)
        opt.SetOption(GphChannelUCOptionEnum.ShowGridLines, Not s.Gph_HideGrid)
        'only want to set show grid height value if it is set on the Graph screen - default to 200 if it isn't
        If Not s.IsAuto(s.Gph_GridHeight) Then
            opt.SetOption(GphChannelUCOptionEnum.GridHeight, s.Gph_GridHeight)
        Else
            opt.SetOption(GphChannelUCOptionEnum.GridHeight, 200)
        End If
        opt.SetOption(GphChannelUCOptionEnum.XCoordFormat, XCoordFormatEnum.None)
        opt.SetOption(GphChannelUCOptionEnum.WindowSize, TimeSpan.FromSeconds(25))

        _frm.SetOptions(opt)

    End Sub

    ''' <summary>
    ''' On close the steps run in this order: monitoring stops first so incoming DataAvailable calls
    ''' exit, the options are saved while _gcOpt and the logger still exist, then the logger is
    ''' closed and Destroy clears the references.
    ''' </summary>
    Private Sub MenuItemClicked(ByVal id As GphChannelMenuEnum) Handles _frm.MenuItemClicked
        Dim FileName As String = String.Empty

        Select Case id
            Case GphChannelMenuEnum.StartMonitoring
                StartMonitoring()
            Case GphChannelMenuEnum.StopMonitoring
                StopMonitoring()
            Case GphChannelMenuEnum.ClearGraph
            Case GphChannelMenuEnum.FormClose
                StopMonitoring()
                SaveOptions(_gcOpt)
                CloseController()
                Destroy()
        End Select

    End Sub

    ''' <summary>
    ''' The reverse of LoadOptions, written into the logger's settings object with
    ''' Screen_SaveSettings marked True.
    ''' </summary>
    Private Sub SaveOptions(ByVal opt As GphChannelUC.GCOptClass)
        Dim s As DataLoggerSettings = _mdl.GetSettings()
        s.Screen_SaveSettings = True

        s.Line_BoldSelected = opt.IsTrue(GphChannelUCOptionEnum.BoldSelected)
        s.SelectedItem_SetSliderColor = opt.IsTrue(GphChannelUCOptionEnum.SetTrackBarToSelectedLineColor)
        s.Cursor_SetSliderColor = opt.IsTrue(GphChannelUCOptionEnum.SetTrackBarToCursorColors)
        s.Label_DisplayNames = opt.IsTrue(GphChannelUCOptionEnum.DisplayLineNames)

        s.Gph_Color = opt.Value(ZGphOptionsEnum.BackgroundColor)
        s.Line_MouseOverShowPts = opt.IsTrue(ZGphOptionsEnum.LineMouseOverShowData)
        s.Line_Type = opt.ValueInteger(ZGphOptionsEnum.LineType)
        s.Line_ShowSymbols = opt.IsTrue(ZGphOptionsEnum.LineShowSymbols)
        s.Cursor_SnapToDataPoint = opt.IsTrue(GphChannelUCOptionEnum.SnapCursor)
        ' The grid height falls back to 200 when unset; the grid is treated as shown by default,
        ' so an unset option saves Gph_HideGrid as False.
        s.Gph_GridHeight = opt.ValueInteger(GphChannelUCOptionEnum.GridHeight, 200)

        s.Line_ZoomAll = opt.IsTrue(GphChannelUCOptionEnum.ZoomAllChannels)
        s.Gph_HideGrid = Not opt.IsTrue(GphChannelUCOptionEnum.ShowGridLines, True)
        s.Channel_ScaleLinesIndependently = opt.IsTrue(GphChannelUCOptionEnum.ScaleLinesIndependently)

        ' The time pane is always saved as off, whatever the form showed.
        s.General_ViewTimePane = False
    End Sub

    Private Sub StartMonitoring()
        _MonitoringEnabled = True
    End Sub

    Private Sub StopMonitoring()
        _MonitoringEnabled = False
    End Sub

#End Region

End Class
