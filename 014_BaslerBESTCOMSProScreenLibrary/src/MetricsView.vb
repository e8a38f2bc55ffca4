' Relays a reset click to listeners of this view as a ResetMetrics event.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.TracerX
Friend Class MetricsView
#Region "Reset"
    Public Event ResetMetrics(ByVal sender As Object)
    Private Sub uiReset_Click(sender As Object, e As System.EventArgs) Handles uiReset.Click
        ' Passes the view, not the button, as sender.
        RaiseEvent ResetMetrics(Me)
    End Sub
#End Region
End Class
