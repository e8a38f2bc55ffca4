Imports DevExpress.XtraPrinting

''' <summary>
''' Shows a printable component as a document in the print preview, from which it can be printed.
''' </summary>
Public Class SimpleReportPreview
    Implements IDisposable

    Private ReadOnly _printingSystem As New PrintingSystem()

    Public Sub GenerateReport(ByVal title As String, ByVal link As PrintableComponentLink)
        link.CreateDocument(_printingSystem)
        Using preview As New PrintPreviewDialog(_printingSystem)
            preview.Text = title
            preview.ShowDialog()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TryCast(_printingSystem, IDisposable)?.Dispose()
    End Sub

End Class
