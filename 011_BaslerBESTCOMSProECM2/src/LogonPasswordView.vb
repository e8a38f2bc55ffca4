' Lets the user send or clear the device logon password and log on. Initialize binds the
' application and controller, blanks the password box and runs validation. Each text change runs
' validation again, so Set Password stays enabled only while the two boxes match. Set and Clear
' each ask for confirmation, send through the controller, then log the connection out.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class LogonPasswordView
    Inherits BaseSettingsView

    Private _app As IApplication
    Private _controller As LogonPasswordController
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        ' TryCast gives Nothing for any other controller type, and the click handlers call through
        ' this field.
        _controller = TryCast(controller, LogonPasswordController)

        ' The box is blanked before validating, so Set Password starts disabled.
        LoadPassword()
        ValidatePasswords()
    End Sub

    Friend Sub UpdateView()
        ValidatePasswords()
    End Sub

    Private Sub LoadPassword()
        uiPassword.Text = String.Empty
    End Sub

    Private Sub ForceLogOut()
        _app.Connection.Logout()
    End Sub

    Private Sub ValidatePasswords()
        uiSetPassword.Enabled = False
        ' Only the emptiness test uses the raw text; the match ignores outer spaces, so "abc " and
        ' "abc" enable the button.
        If Not String.IsNullOrEmpty(uiPassword.Text) AndAlso uiPasswordVerify.Text.Trim.Equals(uiPassword.Text.Trim, StringComparison.CurrentCulture) Then
            uiSetPassword.Enabled = True
        End If
    End Sub


    Private Sub uiClearPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClearPassword.Click
        Dim message As String = MLString.ml_string(271, "This action will clear the password in the device.  Are you sure you want to do this?")
        Dim caption As String = MLString.ml_string(272, "Clear Password")

        Dim result As DialogResult = MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.Yes Then
            ' The boxes are cleared only when the controller reports success, but logout below
            ' runs either way.
            If _controller.UpdatePassword(String.Empty) Then
                uiPassword.Text = String.Empty
                uiPasswordVerify.Text = String.Empty
            End If
            ' The session ends after the change, which it sends with its own access, in line with
            ' the warning that connected users must log in again.
            ForceLogOut()
        End If
    End Sub

    Private Sub uiLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiLogon.Click
        _controller.Login()
    End Sub

    Private Sub uiSetPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSetPassword.Click
        Dim message As String = MLString.ml_string(273, "This action will send the password to the device which will force any users currently connected to the device to login.  Are you sure you want to send the password to the device?")
        Dim caption As String = MLString.ml_string(274, "Set Password")

        Dim result As DialogResult = MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.Yes Then
            ' The untrimmed text is sent, and the controller's result is not checked.
            _controller.UpdatePassword(uiPassword.Text)
            ' Log out after sending, as when clearing.
            ForceLogOut()
        End If
    End Sub

    Private Sub uiPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiPassword.TextChanged
        ValidatePasswords()
    End Sub
    Private Sub uiPasswordVerify_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiPasswordVerify.TextChanged
        ValidatePasswords()
    End Sub
End Class
