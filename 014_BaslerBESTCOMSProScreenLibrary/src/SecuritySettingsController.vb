' Lets a user set passwords for the security levels that their own level allows, writing them to
' the device through ProductInfo.SetPassword and optionally copying RAM to flash afterwards.
' UpdateView rebuilds the password grid from the current security level at initialization, after
' each password attempt that is not cancelled, on SecurityLevelChanged and whenever the
' availability rule is checked. The rule hides the screen below level 2, and also when the device
' has no password RAM table.
#Region "Imports"

Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

#End Region

Public Class SecuritySettingsController
    Inherits MainLibrary.BaseDataController

#Region "Constants"
    ''' <summary>
    ''' Name of the device table whose presence makes the screen available; it is also inserted into
    ''' the message shown when the table is absent.
    ''' </summary>
    Private Const PASSWORD_RAM_TABLE As String = "PASSWORD RAM"
#End Region

#Region "Member Variables"
    ''' <summary>
    ''' Kept from InitializeController for ProductInfo, ProcessShellCommand and Connection, while
    ''' SecurityLevel is read through the base Me.App.
    ''' </summary>
    Private _app As MainLibrary.IApplication
    Private _view As SecuritySettingsView

#End Region

#Region "Protected Overrides"
    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app
        ' TryCast gives Nothing for any other view type, and UpdateView would then fail on _view.
        _view = TryCast(View, SecuritySettingsView)
        'initial load of screen based on current security level
        UpdateView()
    End Sub

#End Region


#Region "Internal Features"

    ''' <summary>
    ''' A Nothing level does nothing. An empty password first asks for confirmation, and No stops
    ''' there. The save prompt then offers three answers: Cancel writes nothing, while Yes and No
    ''' both write the password to RAM. Only Yes, after a successful write, also copies RAM to
    ''' flash.
    ''' </summary>
    Friend Sub UpdatePassword(ByVal level As PasswordLevel, ByVal password As String)

        Dim uiWarningMsg As String = [String].Empty
        Dim uiResult As DialogResult = DialogResult.Abort

        If level IsNot Nothing Then

            If [String].IsNullOrEmpty(password) Then
                uiWarningMsg = [String].Format(MLString.ml_string(202, "WARNING!   You have not entered a password for this security level. If you continue, any user can access this level without entering a password.{0}Are you sure you want to continue?"), Environment.NewLine)
                uiResult = Utilities.CustomMessageBoxController.ShowMessage(View, uiWarningMsg, "", MLString.ml_string(203, "Empty Password!"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, True)

                ' Only an explicit No stops the update; Yes continues to the save prompt.
                If uiResult = DialogResult.No Then
                    ' Bail out and return  
                    Exit Sub
                End If
            End If

            uiWarningMsg = [String].Format(MLString.ml_string(204, "This command will write the passwords to RAM, but to store them in flash the entire configuration must be copied from RAM to flash.{0}{0}Do you wish to copy the RAM configuration to Flash in addition to writing the passwords?{0}Warning: By choosing yes, the flash configuration will be overwritten and cannot be recovered including information about the Flash release files. Choosing No will write the passwords to RAM."), Environment.NewLine)

            uiResult = CustomMessageBoxController.ShowMessage(View, uiWarningMsg, "", MLString.ml_string(205, "Save Password?"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, False, True)

            ' Both Yes and No reach the RAM write; the answer only decides the flash copy below.
            If uiResult <> DialogResult.Cancel Then
                ' If the user clicked Cancel, do nothing.
                ' Otherwise, go ahead and write to RAM.
                If _app.ProductInfo.SetPassword(level.Level, password) = False Then
                    uiWarningMsg = MLString.ml_string(206, "Communication Error saving passwords. The new password could not be saved to the controller.")

                    CustomMessageBoxController.ShowMessage(View, uiWarningMsg, "", MLString.ml_string(207, "Password not saved!"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)

                ElseIf uiResult = DialogResult.Yes Then
                    _app.ProcessShellCommand(MainLibrary.ShellCommands.Command.CopyRamToFlash, Nothing)
                End If

                ' The grid is refreshed after both successful and failed writes.
                UpdateView()
            End If
        End If
    End Sub

#End Region

#Region "Private Features"
    ''' <summary>
    ''' UI update
    ''' </summary>
    Private Sub UpdateView()

        _view.BindPasswords(GetPasswordLevels())

    End Sub

    ''' <summary>
    ''' Build the list of elements to be displayed by the grid.
    ''' </summary>
    ''' <returns>List of PasswordLevel objects</returns>
    Private Function GetPasswordLevels() As List(Of PasswordLevel)
        Dim uiFoundPasswords As New List(Of PasswordLevel)()

        ' Each threshold adds one level, so the list grows with the user's level. Level 3 lists
        ' Monitor and Change, level 5 lists all four, and below 2 the list is empty.
        Dim uiSecurityLevel As Integer = Me.App.SecurityLevel
        ' may not be best practice, but limits visible levels to those which lower levels can create (downsteam levels cannot be changed)
        If uiSecurityLevel >= 2 Then
            uiFoundPasswords.Add(New PasswordLevel(SecurityLevel.Monitor, MLString.ml_string(208, "Tune Configuration")))
        End If
        If uiSecurityLevel >= 3 Then
            uiFoundPasswords.Add(New PasswordLevel(SecurityLevel.Change, MLString.ml_string(176, "Change Configuration")))
        End If
        If uiSecurityLevel >= 4 Then
            uiFoundPasswords.Add(New PasswordLevel(SecurityLevel.Coe, MLString.ml_string(209, "COE")))
        End If
        If uiSecurityLevel >= 5 Then
            uiFoundPasswords.Add(New PasswordLevel(SecurityLevel.Admin, MLString.ml_string(210, "Administrator")))
        End If
        Return uiFoundPasswords
    End Function

    ''' <summary>
    ''' Update the grid view of password levels
    ''' </summary>
    '''<param name="newSecurityLevel">The new security level</param>
    Private Sub SecuritySettingsController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        ' Rebinding on every level change keeps the visible rows in step with what the new level
        ' may edit.
        UpdateView()
    End Sub

#End Region


#Region "IScreenRuleHandlers"


    ''' <summary>
    ''' UpdateView runs before any check, so the grid is refreshed even when the screen ends up
    ''' unavailable. Below level 2 the rule returns False without a message. A missing table sets
    ''' ScreenMessageText before returning False.
    ''' </summary>
    Protected Function CheckRule_SecuritySettingIsScreenAvailable(ByVal ruleid As String) As Boolean
        UpdateView()

        If Me.App.SecurityLevel < 2 Then
            Return False
        End If

        ' The table is opened only to test that it exists, and Using disposes it on every path; VB
        ' skips Dispose when the value is Nothing.
        Using devicetable As IDeviceTable = _app.Connection.GetDeviceTable(PASSWORD_RAM_TABLE)
            If devicetable Is Nothing Then
                ' Device does not have this table
                ScreenMessageText = [String].Format(MLString.ml_string(211, "The {0} table is not available on this device"), PASSWORD_RAM_TABLE)
                Return False
            End If
        End Using

        Return True


    End Function

#End Region
End Class
