' Modal dialog for configuring one block. ShowDialog stores the application and passes the
' configuration and block name to the embedded control. Once shown, the form resizes and centers
' itself. OK commits the control's changes before closing, Cancel closes without committing, and
' the help button asks the application to show help.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Public Class ConfigureBlockDialog
    ''' <summary>
    ''' Set only by ShowDialog, and the help handler depends on it being set first.
    ''' </summary>
    Private _app As IApplication
    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal app As IApplication, ByVal block As ccTool.App.IBlock, ByVal config As Utilities.ConfigType) As DialogResult
        _app = app
        ' DirectCast throws InvalidCastException if the owner is not a Form.
        owner = DirectCast(owner, Form)
        uiConfigureBlockControl.Initialize(app, config, block.BlockName)
        Return MyBase.ShowDialog(owner)
    End Function
    Private Sub uiBlockHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBlockHelp.Click
        _app.ProcessShellCommand(ShellCommands.Command.ViewHelp, Nothing)
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ConfigureBlockDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Reduce the size of this form so the BESTFits has plenty of room to display the curves
        Me.SetBounds(0, 0, CInt(0.75 * Screen.GetWorkingArea(Me).Width), CInt(0.75 * Screen.GetWorkingArea(Me).Height), BoundsSpecified.Size)
        FormUtils.CenterInDesktop(Me)
        uiConfigureBlockControl.SetFocus()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Changes are committed before DialogResult is set, so a Cancel close never commits them.
        uiConfigureBlockControl.CommitChanges()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
