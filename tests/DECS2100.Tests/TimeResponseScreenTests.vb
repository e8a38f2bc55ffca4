Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' The time response screen of a settings file opened in the DECS-2100 plug-in: its test type list
''' comes from the device database, step first.
''' </summary>
Public Class TimeResponseScreenTests

    <Fact>
    Public Sub TestTypeListShowsStep()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Application.DoEvents()

        Dim view As BaseView = New Basler.BESTCOMSPro.ECM2.TimeRespController().CreateEZView(app, "TimeRespView", "Time Response")
        Dim list As ComboBox = view.Controls.Find("uiTIType", True).Single().Controls.Find("uiList", True).OfType(Of ComboBox)().Single()
        Assert.Equal(New String() {"Step", "Sine", "Swept Sine"}, list.Items.Cast(Of Object)().Select(Function(item) list.GetItemText(item)).ToArray())
        Assert.Equal("Step", list.Text)
        shell.Close()
    End Sub

End Class
