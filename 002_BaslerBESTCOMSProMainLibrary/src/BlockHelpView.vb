' Help window for a named block. Each Show call reloads the help content, and Cancel closes the
' window.
Imports Basler.BESTCOMSPro.DataLibrary
Public Class BlockHelpView
    Public Overloads Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
                     ByVal app As IApplication, ByVal blockName As String)
        uiBlockHelp.Initialize(app, blockName, False)
        ' A window that is already open is refreshed in place instead of being shown again.
        If Not Visible Then
            MyBase.Show(owner)
        End If


    End Sub

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiCancel.Click
        Me.Close()
    End Sub
End Class
