' Polling worker that runs until interruption is requested. On each pass it asks GetData for a
' string per mapping, stores it in RTData.Value and pushes it to the controls, then sleeps
' Interval milliseconds.
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Worker that periodically refreshes the values of the mapped controls.
''' </summary>
Public Class RealTimeWorker_Controls
    Inherits RealTimeWorker

#Region "Constructors"

    Public Sub New(ByVal dEx As RTDataExchange, Optional ByVal intervalBetweenSamples As Integer = 750, Optional simulateData As Boolean = False)
        _dataEx = dEx
        Interval = intervalBetweenSamples
        Simulate = simulateData
    End Sub

#End Region

#Region "Properties"

    Protected ReadOnly Property _dataEx As RTDataExchange

    Public Property Interval As Integer = 750

    Public Property Simulate As Boolean = False

#End Region

#Region "Protected Methods"

    Protected Overrides Function DoWork(ByVal objUser As Object) As Integer
        ' Leaving this loop falls off the end of DoWork, which returns the Integer default 0,
        ' equal to DoWorkStatus.Success.
        Do
            If Me.InterruptionRequested Then Exit Do
            For Each itm As RTData In _dataEx.RTMData()
                If Me.InterruptionRequested Then Exit For
                itm.Value = GetData(itm.Key, itm)
                ' Every mapping is refreshed after each single read, so a pass over n mappings
                ' performs n full refreshes.
                _dataEx.UpdateControls()
            Next
            System.Threading.Thread.Sleep(Interval)
        Loop
    End Function

    Protected Overridable Function GetData(ByVal key As Integer, ByVal data As RTData) As String
        If Simulate Then
            ' Simulated values run from 0 to 99; without simulation the empty string is returned.
            Dim rnd As New Random(Now.Millisecond)
            System.Threading.Thread.Sleep(50)
            Return rnd.Next(0, 100).ToString
        End If
        Return String.Empty
    End Function

#End Region

End Class
