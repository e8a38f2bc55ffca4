Imports System.Windows.Forms

''' <summary>The user answering the open or save dialog that an action shows.</summary>
Friend Module FileDialogAnswer

    ''' <summary>Runs the action while the user chooses the given file in the file dialog it shows.</summary>
    Friend Sub ChoosingFile(ByVal file As String, ByVal action As Action)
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
            action()
        Finally
            RemoveHandler Application.Idle, handler
        End Try
    End Sub
End Module
