Imports System.Windows.Forms

Class TextFileViewer

    'delegate to modify the output text safely across threads
    '    for the output control
    Delegate Sub ModifyOutputText(ByVal value As String)

    
    'method to append to the output
    '   thread safe even if called by a backgroundworker thread
    '   value is the text to be appended
    Sub AppendToOutput(ByVal value As String)
        If Not Me.InvokeRequired Then
            ' Reassigns the whole text on each append, so each call costs time in proportion to
            ' everything already shown.
            Me.uiOutput.Text = String.Format("{0}{1}", Me.uiOutput.Text, value)
        Else
            Dim d As New ModifyOutputText(AddressOf AppendToOutput)
            ' BeginInvoke returns without waiting, and calls posted from one thread are applied in
            ' the order posted.
            Me.BeginInvoke(d, value)
        End If

    End Sub


    '   method to write text to the output
    '   thread safe even if called by a backgroundworker thread
    '   value is the text that will replace any text in the output
    Sub WriteToOutput(ByVal value As String)
        If Not Me.InvokeRequired Then
            Me.uiOutput.Text = value
        Else
            Dim d As New ModifyOutputText(AddressOf WriteToOutput)
            Me.BeginInvoke(d, value)
        End If
    End Sub

End Class
