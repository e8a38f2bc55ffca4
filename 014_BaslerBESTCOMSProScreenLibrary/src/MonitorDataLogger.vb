' Turns a MonitorDocument's channel data into graph points for a data logger base class, with one
' line per channel. A sample's x value is its index times the document's tick interval in
' milliseconds. GetLineData rebuilds a whole line and moves CurX to its end. OnTaskComplete turns
' each batch of newly added samples into points starting at CurX, raises DataAvailable for each
' channel, then advances CurX. Since both paths share CurX, a full rebuild followed by batches
' keeps x values continuous.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Friend NotInheritable Class MonitorDataLogger
    Inherits BaseDataLogger

    ''' <summary>
    ''' WithEvents together with the Handles clause on OnTaskComplete subscribes to
    ''' OnDataPointsAdded whenever this field is assigned.
    ''' </summary>
    Private WithEvents _monitorDoc As MonitorDocument

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("MonitorDataLogger")

#Region "Constructors"

    Public Sub New(app As IApplication, monitorDoc As MonitorDocument)
        MyBase.New(app)
        _monitorDoc = monitorDoc
        ' CurX is reset before Initialize runs, so points built from the first batch begin at x =
        ' 0.
        CurX = 0
        Initialize()
    End Sub

#End Region

#Region "Member Variables"

    Public Overrides Sub Destroy()
        MyBase.Destroy()
        ' Removing the handler detaches the data handler. Other members need the
        ' document afterwards.
        If _monitorDoc IsNot Nothing Then RemoveHandler _monitorDoc.OnDataPointsAdded, AddressOf OnTaskComplete
    End Sub

    Public Overrides Function GetLineColor(lineid As Integer) As Color
        Select Case lineid Mod 10
            Case 0 : Return Color.YellowGreen
            Case 1 : Return Color.Cyan
            Case 2 : Return Color.OrangeRed
            Case 3 : Return Color.Magenta
            Case 4 : Return Color.Purple
            Case 5 : Return Color.Blue
            Case 6 : Return Color.Yellow
            Case 7 : Return Color.Aqua
            Case 8 : Return Color.Beige
            Case 9 : Return Color.HotPink
            Case Else : Return Utilities.ColorUtils.GetRandomRGBColor()
        End Select
    End Function

    Public Overrides Function GetLineCount() As Integer
        Return _monitorDoc.DataChannels.Count
    End Function

    Public Overrides Function GetLineData(lineId As Integer) As List(Of ZGphPoint)

        Dim pts = New List(Of ZGphPoint)

        Try
            If _monitorDoc.DataChannels.Count = 0 Then Return pts

            ' With a 100 ms tick interval, sample 3 is placed at x = 300.
            Dim ms = CSng(GetSampleRate.TotalMilliseconds)

            'Specified by control
            Dim val = _monitorDoc.DataChannels(lineId).Data
            For i = 0 To val.Count - 1
                pts.Add(New ZGphPoint(i * ms, val(i)))
            Next
            'Set cur x -- this smells
            CurX = pts.Count * ms

            Return pts
        Catch ex As Exception
            ' Any failure, such as an out-of-range lineId, is logged, and the points built so far
            ' are returned.
            LogEvent(ex)
        End Try

        Return pts

    End Function

    Public Overrides Function GetLineName(lineid As Integer) As String
        Return _monitorDoc.DataChannels(lineid).Name
    End Function

    Public Overrides Function GetPointCount() As Integer
        ' Assumption --> All lines will have the same number of data
        If GetLineCount() > 0 Then
            ' Channel 0's sample count stands for every line.
            Return _monitorDoc.DataChannels(0).Data.Count
        Else
            Return 0
        End If
    End Function

    Public Function DataExists() As Boolean
        If _monitorDoc.DataChannels.Count = 0 Then
            Return False
        End If

        If _monitorDoc.DataChannels(0).Data.Count = 0 Then
            Return False
        End If

        Return True
    End Function


#End Region


#Region "Retrieve Properties"

    Private Function GetBlock() As String
        Return _monitorDoc.EventBlock
    End Function

    Private Function GetController() As String
        Return _monitorDoc.ControllerID
    End Function

    Public Function GetStartDate() As DateTime
        Return Date.Now
    End Function

#End Region


#Region "Event Handlers"

    Public Event DataAvailable(lineid As Integer, pt As List(Of ZGphPoint))

    Private Sub OnTaskComplete(lst As List(Of MonitorChannel)) Handles _monitorDoc.OnDataPointsAdded
        Dim ms = CSng(GetSampleRate.TotalMilliseconds)
        For lineId = 0 To lst.Count - 1
            Dim data As New List(Of ZGphPoint)
            For xid = 0 To lst(lineId).Data.Count - 1
                data.Add(New ZGphPoint(CurX + xid * ms, lst(lineId).Data(xid)))
            Next
            RaiseEvent DataAvailable(lineId, data)
        Next

        If lst.Count > 0 Then
            ' CurX advances only after every channel's event is raised, so all channels in a batch
            ' share the same starting x.
            CurX += lst(0).Data.Count * ms
        End If

    End Sub

    Public Overrides Function GetSampleRate() As TimeSpan
        Return _monitorDoc.TickInterval
    End Function


    Public Property CurX As Single = 0

    Public Overrides Function AutoGenColors() As Boolean
        Return False
    End Function

#End Region

End Class
