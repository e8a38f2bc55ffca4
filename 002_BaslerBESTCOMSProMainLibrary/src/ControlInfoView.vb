''' <summary>
''' Closes the form from its close button, and makes Ctrl+A, with no other modifier held, select all
''' of the info control's contents.
''' </summary>
Friend Class ControlInfoView

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub uiInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiInfo.KeyDown
        If e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            uiInfo.SelectAll()
        End If
    End Sub
End Class
