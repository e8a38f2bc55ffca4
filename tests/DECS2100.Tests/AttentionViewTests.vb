Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>Viewing an attention (Attentions view, View) opens the logger's data view the device names for it.</summary>
Public Class AttentionViewTests

    <Fact>
    Public Sub ViewingTheDataLoggersAttentionOpensItsGraphView()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)

        ' As AttentionsViewController does when the records of the block it views are read.
        CType(app, IApplication).OpenAttentionView("DATA_LOGGER", app.Attentions.GetDocument("DATA_LOGGER"))
        Dim view As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "DATA_LOGGER")
        Assert.Equal("EventView", view.GetType().Name)
        view.Close()
        app.ClosePlugin()
        shell.Close()
    End Sub

End Class
