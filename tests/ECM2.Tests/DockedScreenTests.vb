Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' A limiter screen opens as a document of the main window's settings panel, as the explorer tree
''' opens it.
''' </summary>
Public Class DockedScreenTests

    <Theory>
    <InlineData(GetType(Basler.BESTCOMSPro.ECM2.OEL3StepConfigurationView))>
    <InlineData(GetType(Basler.BESTCOMSPro.ECM2.VARLConfigurationView))>
    Public Sub LimiterScreenOpensAsADocument(ByVal viewType As Type)
        Using host As New Form(), panel As New DockPanel With {.Dock = DockStyle.Fill, .Theme = New PlainDockTheme(), .DocumentStyle = DocumentStyle.DockingWindow}
            host.Controls.Add(panel)
            Dim view As DockContent = CType(Activator.CreateInstance(viewType), DockContent)
            view.Show(panel, DockState.Document)
            Assert.Equal(DockState.Document, view.DockState)
        End Using
    End Sub

End Class
