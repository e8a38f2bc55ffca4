' Hosts a graph channel control and a header control, forwarding the graph's events to the header
' and re-raising several of them to the container, while public calls go straight to the graph. A
' refresh request from the graph only enables a timer; the timer's tick then resizes this control
' to the parent's client area and tells the graph it was refreshed. RealTimeMode must be set
' before Initialize, which copies it into the graph and then hands the graph to the header.
Partial Friend Class EventControl
#Region "Declarations"
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.EventControl")
#End Region

#Region "Events"
    Public Event GridHeightChanged(ByVal height As Integer)
    Public Event ScaleChannelsIndependentlyChanged(ByVal checkedState As Boolean)
    Public Event XAxisChanged(ByVal min As Single, ByVal max As Single)
    Public Event ZoomAllStateChanged(ByVal checkedState As Boolean)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Read only by Initialize, so changing it afterwards does not reach the graph.
    ''' </summary>
    Private _RealTimeMode As Boolean = False
    Public Property RealTimeMode() As Boolean
        Get
            Return _RealTimeMode
        End Get
        Set(ByVal value As Boolean)
            _RealTimeMode = value
        End Set
    End Property
#End Region

#Region "Methods"
    Public Sub Initialize()
        ' The graph gets its mode before the header is initialized with a reference to it.
        Me.uiGphChannelUC.RealTimeMode = Me.RealTimeMode
        Me.uiHeaderUC.Initialize(Me.uiGphChannelUC)
    End Sub

    Public Sub ProcessAction(ByVal id As GphChannelUCActionEnum, Optional val As Object = Nothing)
        uiGphChannelUC.ProcessAction(id, val)
    End Sub

    Public Sub SetOption(ByVal id As GraphOption, ByVal val As Object, Optional processImmediately As Boolean = False)
        uiGphChannelUC.SetOption(id, val, processImmediately)
    End Sub

    Public Sub ShowTimeInformation(ByVal show As Boolean)
        Me.uiHeaderUC.ShowTimeInformation(show)
    End Sub
#End Region

#Region "Private Methods"

#Region "Event Handlers"
    Private Sub uiRefreshGraph_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRefreshGraph.Tick
        Using log.VerboseCall()
            ' Disabling first makes the timer one-shot, so any number of RefreshGraph events
            ' before a tick collapse into a single resize and GraphRefreshed call.
            uiRefreshGraph.Enabled = False

            ' The graph is told to ignore the resize caused by the SetBounds call, and is set back
            ' right after it.
            Me.uiGphChannelUC.IgnoreResize = True
            Me.SetBounds(Me.Parent.ClientRectangle.Left, Me.Parent.ClientRectangle.Top, Me.Parent.ClientRectangle.Right, Me.Parent.ClientRectangle.Bottom, System.Windows.Forms.BoundsSpecified.All)
            Me.uiGphChannelUC.IgnoreResize = False

            Me.uiGphChannelUC.GraphRefreshed()
        End Using
    End Sub

    Private Sub SetSelected(ByVal idx As Integer, ByVal id As Integer, ByVal name As String) Handles uiGphChannelUC.SelLineChanged
        Me.uiHeaderUC.SetSelectedLine(idx, id, name)
    End Sub

    Private Sub ShowHideTimeInfo(ByVal hgt As Integer) Handles uiHeaderUC.ShowHideTimeWindow
        Me.uiGphHeaderPanel.Height = hgt
    End Sub

    Private Sub uiGphChannelUC_XAxisChanged(ByVal min As Single, ByVal max As Single) Handles uiGphChannelUC.XAxisChanged
        Me.uiHeaderUC.XAxisChanged(min, max)
        RaiseEvent XAxisChanged(min, max)
    End Sub

    Private Sub uiGphChannelUC_GridHeightChanged(ByVal hgt As Integer) Handles uiGphChannelUC.GridHeightChanged
        RaiseEvent GridHeightChanged(hgt)
    End Sub

    Private Sub StartEndDateChanged(ByVal dtSTart As DateTime, ByVal dtEnd As DateTime) Handles uiGphChannelUC.StartEndDateChanged
        Me.uiHeaderUC.StartEndDateChanged(dtSTart, dtEnd)
    End Sub

    Private Sub evtRefreshGraph() Handles uiGphChannelUC.RefreshGraph
        ' Only enables the timer, deferring the resize and refresh notice to uiRefreshGraph_Tick.
        uiRefreshGraph.Enabled = True
    End Sub

    Private Sub uiGphChannelUC_ZoomAllStateChanged(checkedState As Boolean) Handles uiGphChannelUC.ZoomAllStateChanged
        RaiseEvent ZoomAllStateChanged(checkedState)
    End Sub
    Private Sub uiGphChannelUC_ScaleInd(checkedState As Boolean) Handles uiGphChannelUC.ScaleChannelsIndependentlyChanged
        RaiseEvent ScaleChannelsIndependentlyChanged(checkedState)
    End Sub
#End Region

#End Region

End Class
