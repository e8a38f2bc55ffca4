' Password editor view for each security level. BindPasswords fills the level list and selects the
' first entry. Each selection change loads that level's password through the controller's
' ProductInfo into both text boxes. It also decides whether those boxes are masked, by comparing
' the selected level with the application's current level. The set button stays enabled only while
' both boxes match. Clicking it hands the selected level and the new password to the controller.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class SecuritySettingsView
    Private _controller As SecuritySettingsController

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Overrides Sub Initialize(ByVal controller As BaseController)
        ' The handlers below use _controller's App and UpdatePassword, so they rely on it being a
        ' SecuritySettingsController.
        _controller = TryCast(controller, SecuritySettingsController)
        MyBase.Initialize(controller)
    End Sub

    Friend Sub BindPasswords(ByVal passwords As List(Of PasswordLevel))
        uiPasswordLevels.DataSource = passwords.ToArray
        uiPasswordLevels.DisplayMember = "Description"
        uiPasswordLevels.ValueMember = "Level"

        ' An empty list gets SelectedIndex -1, so no level is selected and the password boxes are
        ' left untouched.
        If uiPasswordLevels.Items.Count > 0 Then
            uiPasswordLevels.SelectedIndex = 0
        Else
            uiPasswordLevels.SelectedIndex = -1
        End If
    End Sub

    Private Sub ValidatePassword()
        If uiConfirmPassword.Text <> uiPassword.Text Then
            uiSetPassword.Enabled = False
        Else
            uiSetPassword.Enabled = True
        End If
    End Sub

    Private Sub SecuritySettingsView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Right-aligns the set button with the password box's right edge, offset by the panel that
        ' contains it. This runs on Shown, after layout has given the controls their final
        ' positions.
        uiSetPassword.Left = FlowLayoutPanel2.Left + uiPassword.Left + uiPassword.Width - uiSetPassword.Width
    End Sub

    Private Sub uiPasswordLevels_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiPasswordLevels.SelectedIndexChanged
        Dim item As PasswordLevel
        item = TryCast(uiPasswordLevels.SelectedItem, PasswordLevel)
        If item IsNot Nothing Then
            uiPassword.Text = _controller.App.ProductInfo.GetPassword(item.Level)
            ' Copying the loaded password into the confirm box keeps the two equal, so
            ' ValidatePassword re-enables the set button after each selection.
            uiConfirmPassword.Text = uiPassword.Text
            Dim VisState As Boolean = True
            ' Each case masks the boxes unless the application's level is numerically greater than
            ' the selected level. Levels not listed stay masked.
            Select Case item.Level
                Case SecurityLevel.OEM
                    If _controller.App.SecurityLevel > SecurityLevel.OEM Then
                        VisState = False
                    End If
                Case SecurityLevel.Administrator
                    If _controller.App.SecurityLevel > SecurityLevel.Administrator Then
                        VisState = False
                    End If
                Case SecurityLevel.Engineer
                    If _controller.App.SecurityLevel > SecurityLevel.Engineer Then
                        VisState = False
                    End If
                Case SecurityLevel.Operator
                    If _controller.App.SecurityLevel > SecurityLevel.Operator Then
                        VisState = False
                    End If
            End Select
            ' True masks the text; False shows the password in clear.
            uiPassword.UseSystemPasswordChar = VisState
            uiConfirmPassword.UseSystemPasswordChar = VisState
        End If
    End Sub

    Private Sub uiConfirmPassword_TextChanged(sender As Object, e As EventArgs) Handles uiConfirmPassword.TextChanged
        ValidatePassword()
    End Sub

    Private Sub uiPassword_TextChanged(sender As Object, e As EventArgs) Handles uiPassword.TextChanged
        ValidatePassword()
    End Sub

    Private Sub uiSetPassword_Click(sender As Object, e As EventArgs) Handles uiSetPassword.Click
        Dim pwd As PasswordLevel
        pwd = TryCast(uiPasswordLevels.SelectedItem, PasswordLevel)
        _controller.UpdatePassword(pwd, uiPassword.Text)
    End Sub


End Class
