''' <summary>
''' One row of a list of rows (e.g. one GOOSE trip). UpdateUI redraws the row from its data;
''' RefreshButtons lets the row's buttons follow the row's own enabled state.
''' </summary>
Public Class BasMultiRowControl
    Inherits UserControl

    Public Overridable Sub UpdateUI()
        Invalidate(True)
    End Sub

    Protected Sub RefreshButtons()
        For Each b As Button In Controls.OfType(Of Button)()
            b.Enabled = Enabled
        Next
    End Sub

End Class
