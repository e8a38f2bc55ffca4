Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ShellLibrary

''' <summary>The shell's own dialogs: the initials asked at the start, the activation notice, the alarm list.</summary>
Public Class ShellDialogTests

    ''' <summary>At the first start no initials are stored: the empty box is refused (OK greyed) as a cleared one is.</summary>
    <Fact>
    Public Sub FirstStartRefusesEmptyInitials()
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AppSettingUserInitials, String.Empty)
        Dim okEnabled As Boolean? = Nothing
        Dim answer As EventHandler = Sub(sender, e)
                                         Dim dialog = Application.OpenForms.OfType(Of LogonDialog)().FirstOrDefault()
                                         If dialog Is Nothing OrElse okEnabled.HasValue Then Return
                                         okEnabled = dialog.Controls.Find("uiOK", True).Single().Enabled
                                         dialog.Close()
                                     End Sub
        AddHandler Application.Idle, answer
        Try
            Using dialog As New LogonDialog
                dialog.ShowDialog()
            End Using
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        Assert.False(okEnabled)
    End Sub

    ''' <summary>The activation notice has room for its whole message, the last paragraph too, above the check box.</summary>
    <Fact>
    Public Sub ActivationNoticeShowsItsWholeMessage()
        Using notice As New ActivationRequiredDialog
            notice.Show()
            Application.DoEvents()
            Dim message As Control = notice.Controls.Find("uiActivationError", True).Single()
            Dim needed As Integer = TextRenderer.MeasureText(message.Text, message.Font, New Drawing.Size(message.Width, 0), TextFormatFlags.WordBreak).Height
            Assert.InRange(message.Top + needed, message.Top, Math.Min(message.Bottom, notice.Controls.Find("uiHideMessage", True).Single().Top))
        End Using
    End Sub

    ''' <summary>The activation dialog shows the whole activation request (three lines) the user is to send.</summary>
    <Fact>
    Public Sub ActivationDialogShowsTheWholeRequest()
        Dim inside As Boolean? = Nothing
        Dim look As EventHandler = Sub(sender, e)
                                       Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(form) form.Name = "ActivationDialog")
                                       If dialog Is Nothing OrElse inside.HasValue Then Return
                                       Dim request As TextBox = CType(dialog.Controls.Find("uiActivationRequest", True).Single(), TextBox)
                                       inside = request.ClientRectangle.Contains(request.GetPositionFromCharIndex(request.Text.TrimEnd().Length - 1))
                                       dialog.Close()
                                   End Sub
        AddHandler Application.Idle, look
        Try
            ShellUtils.RequestActivationKey(Nothing)
        Finally
            RemoveHandler Application.Idle, look
        End Try
        Assert.True(inside)
    End Sub

    ''' <summary>View > Alarms: the list widens with its window, so long descriptions can be read whole.</summary>
    <Fact>
    Public Sub AlarmListWidensWithItsWindow()
        ShellUtils.ViewAlarms(Nothing)
        Dim alarms As Form = Application.OpenForms.Cast(Of Form)().Single(Function(form) form.Name = "AlarmsDialog")
        Try
            Dim grid As Control = alarms.Controls.Find("uiAlarmsGrid", True).Single()
            Dim width As Integer = grid.Width
            alarms.Width += 200
            Assert.Equal(width + 200, grid.Width)
        Finally
            alarms.Close()
        End Try
    End Sub

End Class
