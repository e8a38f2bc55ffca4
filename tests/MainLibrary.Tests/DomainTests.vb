Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The shell's commands as the device domain carries them out.</summary>
Public Class DomainTests

    ''' <summary>Save As asks the user, through the device's save dialog, for the file the settings go to.</summary>
    <Fact>
    Public Sub SaveAsWritesTheFileTheUserChooses()
        Dim app As New TestDomain(StandIn.SettingsFile)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        Dim handler As EventHandler = Nothing
        handler = Sub()
                      Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f.AcceptButton Is Button)
                      If dialog IsNot Nothing Then
                          RemoveHandler Application.Idle, handler
                          dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                          CType(dialog.AcceptButton, Button).PerformClick()
                      End If
                  End Sub
        AddHandler Application.Idle, handler
        Try
            app.ProcessShellCommand(ShellCommands.Command.SaveFileAs)
        Finally
            RemoveHandler Application.Idle, handler
        End Try
        Assert.True(IO.File.Exists(file))
    End Sub
End Class
