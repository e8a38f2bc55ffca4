Imports Basler.BESTCOMSPro.ShellLibrary

''' <summary>
''' Tools > Set Security Level, with no activation key stored (the tests store none).
''' </summary>
Public Class SecurityLevelTests

    <Fact>
    Public Sub LevelIsChosenUpToWhatTheActivationGrants()
        ' A level above the grant, as a test goes behind the gate.
        ShellUtils.ccToolWrapper.AppSecurity.SecurityLevel = 3
        Dim highest As Decimal
        Dim choose As EventHandler = Sub(sender, e)
                                         Dim dialog = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().FirstOrDefault(Function(form) form.Text = "Set Security Level")
                                         If dialog Is Nothing Then Return
                                         Dim level = CType(dialog.Controls.Find("uiLevel", True).Single(), System.Windows.Forms.NumericUpDown)
                                         highest = level.Maximum
                                         level.Value = level.Maximum
                                         dialog.AcceptButton.PerformClick()
                                     End Sub
        AddHandler System.Windows.Forms.Application.Idle, choose
        Try
            ShellUtils.SetSecurityLevel()
        Finally
            RemoveHandler System.Windows.Forms.Application.Idle, choose
        End Try

        Assert.Equal(1D, highest)
        Assert.Equal(1, ShellUtils.SecurityLevel)
    End Sub

End Class
