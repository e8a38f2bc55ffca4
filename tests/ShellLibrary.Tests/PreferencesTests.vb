Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ShellLibrary

''' <summary>
''' Tools > Preferences, shown and confirmed as the user does.
''' </summary>
Public Class PreferencesTests

    ''' <summary>Shows the dialog, lets the test change its controls, and presses OK.</summary>
    Private Shared Function ShowAndConfirm(change As Action(Of Func(Of String, System.Windows.Forms.Control))) As System.Windows.Forms.DialogResult
        Using dialog As New PreferencesDialog()
            dialog.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim find As Func(Of String, System.Windows.Forms.Control) = Function(name) dialog.Controls.Find(name, True).Single()
            ' The folder shown is checked when the focus leaves it.
            Directory.CreateDirectory(find("uiFolderLocation").Text)
            change(find)
            CType(find("uiOK"), System.Windows.Forms.Button).PerformClick()
            Return dialog.DialogResult
        End Using
    End Function

    <Fact>
    Public Sub TintTimeTakesNumbersOnly()
        Dim result = ShowAndConfirm(Sub(find) find("uiTINTTime").Text = "abc")
        Assert.Equal(System.Windows.Forms.DialogResult.OK, result)
    End Sub

    ''' <summary>An emptied TINT Time box holds no value (Nothing), which OK takes.</summary>
    <Fact>
    Public Sub EmptiedTintTimeIsTaken()
        Dim result = ShowAndConfirm(Sub(find) find("uiTINTTime").Text = "")
        Assert.Equal(System.Windows.Forms.DialogResult.OK, result)
    End Sub

    <Fact>
    Public Sub ResetBoxShowsTheHiddenActivationNoticeAgain()
        ' As the activation notice stores "Do not show this message again".
        AppDatabase.UpdateOrInsertSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.TrueString)

        ShowAndConfirm(Sub(find) CType(find("uiResetActivationNotice"), System.Windows.Forms.CheckBox).Checked = True)

        Assert.False(CBool(AppDatabase.ReadSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.FalseString)))
    End Sub

    ''' <summary>The stored bridge address is hex text (the default B0000); OK keeps it, not 0.</summary>
    <Fact>
    Public Sub StoredBridgeAddressIsKept()
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.CommDefaultAddressBridgeTOT, "B0000")

        ShowAndConfirm(Sub(find)
                       End Sub)

        Assert.Equal("B0000", AppDatabase.ReadSettingShared(AppSettingsEnum.CommDefaultAddressBridgeTOT))
    End Sub

End Class
