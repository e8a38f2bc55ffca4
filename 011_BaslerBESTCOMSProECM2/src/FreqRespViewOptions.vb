Imports Basler.BESTCOMSPro.MainLibrary

Friend Class FreqRespViewOptions

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FreqRespViewOptions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Controller.ViewActivateThreadSafe()
    End Sub

    ''' <summary>
    ''' Validate before closing so an edit still pending in a box is committed. This button also
    ''' serves as Cancel.
    ''' </summary>
    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        ValidateChildren()
        Me.Close()
    End Sub


End Class
