''' <summary>
''' Edits device initials and writes them through the device plug-in. ShowDialog rejects any
''' application that is not an IDeviceApp. The editor limits input to four UTF-8 bytes. Before
''' writing, Set asks for confirmation if the device state is not Resolved.
''' </summary>
Public Class SetInitials

    Private _app As MainLibrary.IApplication
    Private _plugin As MainLibrary.IDeviceApp

    Public Overloads Function ShowDialog(owner As IWin32Window, app As MainLibrary.IApplication, ByVal initials As String) As DialogResult
        _app = app

        If Not TypeOf (_app) Is MainLibrary.IDeviceApp Then
            Throw New Exception(ML_String(991, "Operation not valid for this device."))
        End If

        _plugin = TryCast(_app, MainLibrary.IDeviceApp)

        uiInitials.Text = initials
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Returns True when the device is Resolved or the user answers Yes. It returns False only when
    ''' the user answers No.
    ''' </summary>
    Private Function CheckResolvedState() As Boolean
        Dim retVal = True
        If _app.DeviceState.State <> ccTool.DeviceState.Resolved Then
            Dim mgr = New ComponentModel.ComponentResourceManager(GetType(SetInitials))
            Dim msg = mgr.GetString("IDS_BAD_DOWNLOAD_STATE_SETINITIALS")
            If Utilities.CustomMessageBoxController.ShowMessage(Me, msg, "", "BESTCOMS™Pro Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True) = Windows.Forms.DialogResult.No Then
                retVal = False
            End If
        End If
        Return retVal
    End Function

    Private Sub uiInitials_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles uiInitials.EditValueChanging
        ' Set is enabled only while the pending text is non-empty, and a null value also disables
        ' it.
        If Not e.NewValue Is Nothing Then
            If String.IsNullOrEmpty(e.NewValue.ToString) Then
                uiSet.Enabled = False
            Else
                uiSet.Enabled = True
            End If
            ' Counts bytes rather than characters. For example, "ABCD" is 4 bytes and accepted,
            ' while "ABCDE" is 5 bytes and the keystroke is cancelled. A non-ASCII letter takes
            ' two or more bytes, so it uses up the limit faster.
            If System.Text.Encoding.UTF8.GetByteCount(e.NewValue.ToString) > 4 Then
                e.Cancel = True
            End If
        Else
            uiSet.Enabled = False
        End If
    End Sub

    Private Sub uiCancel_Click(sender As System.Object, e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub uiSet_Click(sender As System.Object, e As System.EventArgs) Handles uiSet.Click
        If CheckResolvedState() = True Then
            ' The wait cursor covers the plug-in write, and the default cursor is restored
            ' afterwards.
            Me.Cursor = Cursors.WaitCursor
            _plugin.SetInitials(uiInitials.Text)
            Me.Cursor = Cursors.Default
        End If
        ' Setting DialogResult ends the modal dialog with OK, and this happens whether or not the
        ' write ran.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
