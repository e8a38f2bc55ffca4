' Drives the device logon password screen. Login sends a password typed into a dialog straight to
' a holding register. UpdatePassword writes a new password through the LOGIN RAM device table and
' can then run the FlashToSettings shell command. InitializeController must run first, since it
' stores the application and view that the other methods use. The screen is governed by a
' security-level rule added to the base rules, and each evaluation of that rule also refreshes the
' view.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Controller for setting the Logon password
''' </summary>
''' <remarks></remarks>
Public Class LogonPasswordController
    Inherits BaseDataController

    Private _app As IApplication
    Private _view As LogonPasswordView

    ''' <summary>
    ''' Device table name used both for the password write and in the availability check's message.
    ''' </summary>
    Private Const LOGIN_TABLE As String = "LOGIN RAM"
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)

        _app = app
        _view = TryCast(MyBase.View, LogonPasswordView)

    End Sub


    ''' <summary>
    ''' Adds the screen's own security rule (level 3 or more) to the base rules; below it the screen
    ''' is disabled with the security message.
    ''' </summary>
    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()
        _rules.ScreenRules.AddRule("LogonPasswordDoesScreenMeetSecurityLevel", AddressOf CheckRule_LogonPasswordDoesScreenMeetSecurityLevel, AddressOf _rules.ProcessRule_ScreenAvailable, False, True)
        _rules.SetRuleMessage("LogonPasswordDoesScreenMeetSecurityLevel", ml_string(50, "This function is not available for the current security level."))
    End Sub

    ''' <summary>
    ''' Read the password from ram and verify that it is correct.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Login()
        Using dlg As New LogonDialog
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim regvals As List(Of UShort) = StringUtils.StringToUnicodeArray(dlg.Password).ToList()
                ' Pads with zeros up to 64 registers: a 5-entry password gets entries 5 through 63
                ' added, 64 in all. A list that already has 64 or more entries is left unchanged
                ' because the loop body does not run.
                For n As Integer = regvals.Count To 63
                    regvals.Add(0)
                Next

                ' The password goes to holding register 9000. A write the device rejects is
                ' reported as a wrong password, and nothing is shown on success.
                If (Not _app.Connection.WriteHoldingRegister(9000, regvals)) Then
                    CustomMessageBoxController.ShowMessage(CType(View, Windows.Forms.ContainerControl), ml_string(639, "The password was not correct.  Please try again."), "", ml_string(640, "Password error."), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, False, True)
                End If
            Else
                'Dialog canceled
            End If
        End Using
    End Sub


    Friend Function UpdatePassword(ByVal password As String) As Boolean
        Dim bStatus As Boolean = False

        ' Without the LOGIN RAM table there is nothing to write to, so the method returns False
        ' before any prompt is shown.
        Dim logonPassword As IDeviceTable = _app.Connection.GetDeviceTable(LOGIN_TABLE)
        If (logonPassword Is Nothing) Then
            Return bStatus
        End If
        Dim d As New DeviceWriteData()
        ' Packs the password as a 64-long string for the table write.
        d.AddString(password, 64, True)

        Dim s As String = String.Format(ml_string(266, "This command will write the password to RAM, but to store it in flash the entire configuration must be copied from RAM to flash.{0}{0}Do you wish to copy the RAM configuration to Flash in addition to writing the password?{0}Warning: By choosing yes, the flash configuration will be overwritten and cannot be recovered including information about the Flash release files. Choosing No will only write the password to RAM."), Environment.NewLine)
        ' The user chooses before anything is sent. Cancel returns False with no write, No writes
        ' to RAM only, and Yes also runs the copy afterward.
        Dim status As DialogResult = CustomMessageBoxController.ShowMessage(CType(View, Windows.Forms.ContainerControl), s, "", ml_string(267, "Save Password?"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, False, True)
        If status = DialogResult.Cancel Then
            Return False
        End If
        Dim success As Boolean = logonPassword.Write(d)
        If (Not success) Then
            s = ml_string(268, "Communication Error saving password. The new password could not be saved to the controller.")
            CustomMessageBoxController.ShowMessage(CType(View, Windows.Forms.ContainerControl), s, "", ml_string(270, "Password not saved!"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
        Else

            ' The shell command runs only after a successful write, and only when Yes was chosen.
            If status = DialogResult.Yes Then
                _app.ProcessShellCommand(ShellCommands.Command.FlashToSettings, Nothing)
            End If
            bStatus = True
        End If
        Return bStatus
    End Function

    ''' <summary>
    ''' Checks for the existence of the LOGIN RAM Table. If the table does not exist then a message is 
    ''' displayed on the View.
    ''' </summary>
    ''' <param name="ruleid"></param>
    ''' <returns>True if the LOGIN RAM table exists and False otherwise</returns>
    ''' <remarks></remarks>
    Private Function CheckRule_LogonPasswordIsScreenAvailable(ByVal ruleid As [String]) As Boolean
        Dim table As IDeviceTable = _app.Connection.GetDeviceTable(LOGIN_TABLE)

        If table Is Nothing Then
            ' ScreenMessageText is set only on this failure path, and it names the missing table.
            ScreenMessageText = String.Format(ml_string(269, "The {0} table is not available on this device"), LOGIN_TABLE)
            Return False
        End If

        Return True

    End Function
    Protected Function CheckRule_LogonPasswordDoesScreenMeetSecurityLevel(ByVal ruleid As String) As Boolean
        ' The view is refreshed on every evaluation of this rule, whatever the result.
        _view.UpdateView()
        Return MyBase.App.SecurityLevel >= 3
    End Function
End Class
