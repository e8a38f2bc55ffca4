''' <summary>
''' Modal dialog for editing one text value. The caller passes a caption and the starting text to
''' ShowDialog, then reads Description once the result comes back. OK and Cancel only set
''' DialogResult, which closes the modal form. While MaxLength is positive, any edit whose UTF-8
''' byte count would exceed it is refused.
''' </summary>
Public Class ModifyDescriptionDialog

    ''' <summary>
    ''' -1 means no limit, and so does any value of zero or less, because the check only runs while
    ''' the limit is positive.
    ''' </summary>
    Private _maxLength As Integer = -1

#Region "Shared Methods"

    ''' <summary>
    ''' Caption and text are set before the modal loop starts, so the user sees them at once; the
    ''' returned result comes from the OK or Cancel handler.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal caption As String, ByVal currentDescription As String) As DialogResult
        Me.Text = caption
        uiValue.Text = currentDescription
        Return MyBase.ShowDialog(owner)
    End Function

#End Region

#Region "Public Properties"

    Public ReadOnly Property Description() As String
        Get
            Return uiValue.Text
        End Get
    End Property

    Public Property MaxLength() As Integer
        Get
            Return _maxLength
        End Get
        Set(ByVal value As Integer)
            _maxLength = value
        End Set
    End Property

#End Region

#Region "Event Handlers"

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub uiOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub uiValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub uiValue_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles uiValue.EditValueChanging
        If _maxLength > 0 Then
            ' The limit counts UTF-8 bytes, not characters: with MaxLength 3, "abc" (3 bytes) is
            ' accepted but "éé" (2 bytes each, 4 total) is refused.
            If System.Text.Encoding.UTF8.GetBytes(Convert.ToString(e.NewValue)).Count > _maxLength Then
                ' Cancelling the change keeps the editor's previous text.
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

End Class
