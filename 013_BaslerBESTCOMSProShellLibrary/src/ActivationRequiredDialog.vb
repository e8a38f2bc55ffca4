' Shows a modal notice that the product is not activated, unless a stored shared setting says to
' hide it. The shared ShowDialog checks that setting, builds a new instance held in a shared
' field, and shows it. On load, the checkbox reflects the stored setting and the message is built
' from localized strings. OK writes the checkbox state back to the setting, while Activate asks
' the parent host for a key.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces

Imports System.Text

Public Class ActivationRequiredDialog

    Public Overloads Shared Function ShowDialog(parent As Form) As DialogResult

        ' When the stored setting is true, no dialog is built and the function returns the default
        ' DialogResult, None.
        If AppDatabase.ReadSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.FalseString) Then
            Exit Function
        End If

        _dlg = New ActivationRequiredDialog

        ' TryCast leaves _parent as Nothing if the form does not implement IMainShellHost, and
        ' that value is still passed to RequestActivationKey.
        _dlg._parent = TryCast(parent, IMainShellHost)

        Return _dlg.ShowDialog()

    End Function

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        ' This is the only place the hide setting is written, so closing with Activate keeps its
        ' stored value.
        AppDatabase.UpdateOrInsertSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, uiHideMessage.Checked.ToString)

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub ActivationRequiredDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim hideMessageAtStartup As Boolean = AppDatabase.ReadSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.FalseString)
        uiHideMessage.Checked = hideMessageAtStartup
        Dim errMsgBuilder As New StringBuilder()
        errMsgBuilder.Append(MLString.ml_string(111, "This product has not been activated.  "))
        errMsgBuilder.AppendLine(MLString.ml_string(112, "Device settings can be viewed, but you will not be able to change any settings.  "))
        errMsgBuilder.AppendLine(MLString.ml_string(113, "To activate this product use the Activate button below to request an Activation Key from Basler Electric."))
        errMsgBuilder.AppendLine(String.Empty)
        errMsgBuilder.Append(MLString.ml_string(114, "Check the box below to prevent this message from being displayed in the future.  "))
        errMsgBuilder.AppendLine(MLString.ml_string(115, "The 'Reset Activation Notice Visibility' option on the Preferences screen can be used to re-enable this message."))
        uiActivationError.Text = errMsgBuilder.ToString()

    End Sub

    Private Sub uiRequestActivation_Click(sender As Object, e As EventArgs) Handles uiRequestActivation.Click

        ShellUtils.RequestActivationKey(_parent)
        ' On a modal form, setting DialogResult also closes it.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

#Region "Private Data"

    Private Shared _dlg As ActivationRequiredDialog

    Private _parent As IMainShellHost

#End Region

End Class
