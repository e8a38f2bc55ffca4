' Shows a message caption with a hide button and records whether the user dismissed it. Reset
' clears that record but does not make the control visible again.
Imports System.Windows.Forms

Public Class ViewMessage

#Region " Member Variables "

    Private _msg As String = String.Empty
    Private _userHidMessage As Boolean = False

#End Region

#Region " Properties "

    Public Property Message As String
        Get
            Return _msg
        End Get
        Set(value As String)
            ' Only a changed value is copied into the caption label, so setting the same text
            ' again does nothing.
            If value <> _msg Then
                _msg = value
                uiViewMessageCaption.Text = _msg
            End If
        End Set
    End Property

    Public ReadOnly Property UserHidMessage As Boolean
        Get
            Return _userHidMessage
        End Get
    End Property

#End Region

#Region " Public Methods "

    Public Sub Reset()
        _userHidMessage = False
    End Sub

#End Region

#Region " Private Methods "

    Private Sub uiHideButton_Click(sender As System.Object, e As System.EventArgs) Handles uiViewMessageHideButton.Click
        Visible = False
        _userHidMessage = True
    End Sub

#End Region

End Class
