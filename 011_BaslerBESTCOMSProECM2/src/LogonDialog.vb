Friend Class LogonDialog

    ''' <summary>
    ''' Returns the raw text, possibly empty.
    ''' </summary>
    Public ReadOnly Property Password() As String
        Get
            ' Respond to anyone who wants to know what the user has entered.
            Return Me.uiPassword.Text
        End Get
    End Property

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The OK button sets no DialogResult itself, so this line closes the dialog; Enter also comes
    ''' here.
    ''' </summary>
    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
