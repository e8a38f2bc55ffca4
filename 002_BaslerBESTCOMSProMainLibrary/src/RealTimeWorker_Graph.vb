' Worker that builds points for each mapping for x from 0 to MaxPoints - 1 and hands them over in
' batches through RTData.Values and UpdateControl. The mapped graphs therefore grow in steps
' rather than point by point. GetData returns an empty list outside simulation; in simulation it
' returns one point per x from a waveform chosen by SimulateDataId. Interval is the pause after
' each batch, not between samples. Interruption is checked once per x and once per mapping while a
' batch is being sent.
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Worker that samples points and feeds them to the mapped graphs.
''' </summary>
Public Class RealTimeWorker_Graph
    Inherits RealTimeWorker

#Region "Constructors"

    ''' <summary>
    ''' MaxPoints stays 9999, SampleSize 10 and Interval 250.
    ''' </summary>
    Public Sub New(ByVal dEx As RTDataExchange, Optional simulatedata As Boolean = False)
        _dataEx = dEx
        Simulate = simulatedata
    End Sub

    Public Sub New(ByVal dEx As RTDataExchange, ByVal maxPointsToReturn As Integer, ByVal sampleSizePerInterval As Integer, ByVal intervalBetweenSamples As Integer, Optional simulatedata As Boolean = False)
        MaxPoints = maxPointsToReturn
        SampleSize = sampleSizePerInterval
        Interval = intervalBetweenSamples
        Simulate = simulatedata
        _dataEx = dEx
    End Sub

#End Region

#Region "Properties"

    Public Property SimulateDataId As Integer = 0

    Public Property Simulate As Boolean = False

    Public Property Interval As Integer = 250

    Public Property MaxPoints As Integer = 9999

    Public Property SampleSize As Integer = 10

    Protected Property dataEx As RTDataExchange

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Points of each mapping go into their own list, which is flushed when x is a nonzero
    ''' multiple of SampleSize, and at the last x. With 10, the first flush holds x 0 to 10 and
    ''' later ones 10 samples each. If SampleSize is 0 or less, nothing is sent.
    ''' </summary>
    Protected Overrides Function DoWork(ByVal objUser As Object) As Integer
        Dim PointsToSample As New Dictionary(Of Integer, List(Of ZGphPoint))
        ' When the loop ends, DoWork falls off its end and returns the Integer default 0,
        ' DoWorkStatus.Success, even after an interruption.
        For x As Integer = 0 To MaxPoints - 1
            If (Me.InterruptionRequested) Then Exit For
            For Each itm As RTData In _dataEx.RTMData()
                ' Mappings that share a key share one list, so each adds its points to it and each
                ' receives the combined batch.
                If Not PointsToSample.ContainsKey(itm.Key) Then PointsToSample(itm.Key) = New List(Of ZGphPoint)
                PointsToSample(itm.Key).AddRange(GetData(x, itm.Key))
            Next
            If (SampleSize > 0) Then
                If ((x Mod SampleSize = 0) And (x <> 0)) Or (x = MaxPoints - 1) Then
                    For Each itm As RTData In _dataEx.RTMData()
                        ' check cancel here
                        If (Me.InterruptionRequested) Then Exit For
                        ' Every mapping receives its own list.
                        Dim v As New List(Of ZGphPoint)
                        ' A mapping without a list, for instance one added to the live list
                        ' mid-batch, gets an empty batch, which DataExchange_ThreadSafe returns on
                        ' before adding points.
                        If PointsToSample.ContainsKey(itm.Key) Then v.AddRange(PointsToSample(itm.Key))
                        itm.Values = v
                        _dataEx.UpdateControl(itm.Key)
                    Next
                    System.Threading.Thread.Sleep(Me.Interval)
                    ' Clearing after each send means every batch holds only the points sampled
                    ' since the previous one, which suits the exchange's default append mode.
                    PointsToSample.Clear()
                End If
            End If

        Next
    End Function

    Protected Overridable Function GetData(ByVal i As Integer, ByVal key As Integer) As List(Of ZGphPoint)
        Dim rv As New List(Of ZGphPoint)
        If Not Simulate Then

        Else
            Select Case Me.SimulateDataId
                Case 1
                    Dim x As Double = i * 1.0
                    ' Each waveform repeats every 20 samples because its argument is i·π/10. For
                    ' example, case 1 at i = 0 gives (50 + 20) / 100 = 0.7, and the default case
                    ' at i = 5 gives (50 + 70) / 100 = 1.2.
                    Dim y As Double = Math.Cos(i * Math.PI / 10) * 50 + 20
                    rv.Add(New ZGphPoint(x, y / 100))

                Case 2
                    Dim x As Double = i * 1.0
                    Dim y As Double = Math.Cos(i * Math.PI / 10) * 50 + 20 + Math.Sin(i * Math.PI / 10) * 50
                    rv.Add(New ZGphPoint(x, y / 100))

                Case 3
                    Dim x As Double = i * 1.0
                    Dim y As Double = Math.Sin(i * Math.PI / 10) * 50 + 20 + Math.Sin(i * Math.PI / 10) * 10
                    rv.Add(New ZGphPoint(x, y / 100))

                Case Else
                    Dim x As Double = i * 1.0
                    Dim y As Double = Math.Sin(i * Math.PI / 10) * 50 + 70
                    rv.Add(New ZGphPoint(x, y / 100))
            End Select
        End If
        Return rv
    End Function

#End Region

End Class
