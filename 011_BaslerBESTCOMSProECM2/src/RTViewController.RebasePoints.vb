Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph

Partial Public Class RTViewController

    ''' <summary>
    ''' Keeps each graph's recorded points within the capture duration: a curve holding more than
    ''' _GphCapturePointSize points loses its oldest ones.
    ''' </summary>
    Private Sub RebasePoints()
        If _GphCapturePointSize <= 0 Then Return
        For Each gph As RTMGraphUC In _rtmview.GetGraphControls(False)
            Dim zgph As ZedGraphControl = gph.GetZedGraph()
            Dim curve As CurveItem = ZGphUtils.FindCurve(zgph, ALLPOINTS_CURVE)
            If curve IsNot Nothing AndAlso curve.Points.Count > _GphCapturePointSize Then
                ZGphUtils.Line.TrimPointsBeginning(zgph, ALLPOINTS_CURVE, curve.Points.Count - _GphCapturePointSize)
            End If
        Next
    End Sub

End Class
