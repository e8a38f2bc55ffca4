Imports System.ComponentModel
Imports System.Text
Imports Basler.BESTCOMSPro.DataLibrary
Imports DevExpress.XtraEditors.Controls

Public Class LogonDialog

    Private _initials As String = String.Empty

    ''' <summary>
    ''' Shows the dialog.
    ''' </summary>
    ''' <returns>Dialog Result</returns>
    Public Overloads Function ShowDialog() As DialogResult
        ' Loads the last saved initials before showing the dialog, so the box starts with the
        ' stored value.
        _initials = AppDatabase.ReadSettingShared(AppSettingsEnum.AppSettingUserInitials, String.Empty)

        ' A stored value of "Not Found" shows as an empty box, not as initials.
        If _initials = "Not Found" Then
            _initials = String.Empty
        End If

        'set to be text edit value as stored value
        uiInitials.Text = _initials
        ' An empty start value is refused as a cleared box is: it raises no EditValueChanging.
        uiOK.Enabled = _initials <> String.Empty
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Gets the user initials.
    ''' </summary>
    Public ReadOnly Property UserInitials() As String
        Get
            ' Holds the stored initials until OK is clicked, then the text that was entered.
            Return _initials
        End Get
    End Property

    ''' <summary>
    ''' Handles the clicking of the OK button in the dialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        'Update the setting to use the new initials
        _initials = uiInitials.Text
        ' Saves the initials as a shared setting on every OK, even when they are unchanged.
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AppSettingUserInitials, _initials)
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Handles the changing of the text in the user initials field.
    ''' </summary>
    Private Sub uiInitials_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiInitials.EditValueChanging
        If e.NewValue IsNot Nothing Then
            If String.IsNullOrEmpty(e.NewValue.ToString()) Then
                uiOK.Enabled = False
            Else
                uiOK.Enabled = True
            End If

            ' The limit counts UTF-8 bytes, not characters: "ABCD" fits, but "ÄÖ" already uses
            ' four bytes, so a third character is rejected.
            If Encoding.UTF8.GetByteCount(e.NewValue.ToString()) > 4 Then
                e.Cancel = True
                Return
            End If
        Else
            uiOK.Enabled = False
        End If
    End Sub

    Private Sub LogonDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs on Shown so the final control widths are used. Each control is centred on the form
        ' width and moved 4 pixels left.
        Me.uiInitialsLabel.Left = CInt((Me.Width / 2) - (uiInitialsLabel.Width / 2) - 4)
        Me.uiInitials.Left = CInt((Me.Width / 2) - (uiInitials.Width / 2) - 4)
        Me.uiOK.Left = CInt((Me.Width / 2) - (uiOK.Width / 2) - 4)
    End Sub
End Class
