' Confirmation dialog that shows the message from the assignment event args, with a checkbox for
' showing it again. ShowInFuture takes the checkbox value only on OK and otherwise keeps the value
' passed in.
Imports Basler.BESTCOMSPro.ccTool.App

Public Class ConfirmConnectionDialog
    Private _showInFuture As Boolean
    Public ReadOnly Property ShowInFuture() As Boolean
        Get
            Return _showInFuture
        End Get
    End Property
    Public Sub ShowConfirmationDialog(ByVal owner As IWin32Window, ByVal args As ConfirmAssignmentEventArgs)
      
        lblConfirmationText.Text = args.DisplayMessage
        chkShowitInFuture.Checked = args.ShowInFuture
        _showInFuture = args.ShowInFuture

        ' The DialogResult is discarded, so callers learn only ShowInFuture.
        MyBase.ShowDialog(owner)
    End Sub

    Private Sub btnIdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIdcancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnIdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIdok.Click
        _showInFuture = chkShowitInFuture.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
