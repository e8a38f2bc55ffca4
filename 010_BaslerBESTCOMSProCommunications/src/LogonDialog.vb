''' <summary>
''' Form to enter password
''' </summary>
''' <remarks></remarks>
Friend Class LogonDialog
    ' this is what needs to be called back to validate the login
    Private _callBack As ModbusConnection.LogonDeviceDelegate
    Private _master As IDeviceConnection

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Show the dialog through this overload. OK invokes _callBack without a null check.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal callback As ModbusConnection.LogonDeviceDelegate, ByVal master As IDeviceConnection) As System.Windows.Forms.DialogResult
        _callBack = callback
        _master = master
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub uiOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOK.Click
        Dim key() As UShort = Utilities.StringUtils.StringToUnicodeArray(uiPassword.Text)
        ' The password goes to the device as UShort values. The result decides whether the dialog
        ' closes.
        If _callBack.Invoke(_master, key.ToList()) Then
            ' logged on
            Me.uiError.SetError(uiPassword, String.Empty)
            Me.uiErrMsg.Visible = False
            ' Setting DialogResult closes the modal dialog. On failure it stays open so the user
            ' can retry.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' show error text because login failed
            Dim errText As String = MLString.ml_string(150, "The password is incorrect.")
            Me.uiError.SetError(uiPassword, errText)
            Me.uiErrMsg.Text = errText
            Me.uiErrMsg.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' This returns Abort, not the designer's Cancel, so callers must test for Abort.
    ''' </summary>
    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        ' aborted so we can do something about it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

End Class
