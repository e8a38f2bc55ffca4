''' <summary>
''' When shown, lists the name of the form passed to init, then each IEZControl found by walking
''' that form's controls forward in tab order, one name per line. Call init before showing this
''' form.
''' </summary>
Friend Class ListEZControls
    Inherits Form

    Dim _frm As Form

    Public Sub init(ByVal frm As Form)
        _frm = frm
    End Sub

    Private Sub ListEZControls_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim ctl As Control = _frm

        uiText.Text = MLString.ml_string(310, "Form Name: ") & _frm.Name & vbCrLf

        Do
            ctl = _frm.GetNextControl(ctl, True)

            If ctl Is Nothing Then Exit Do

            If TypeOf ctl Is IEZControl Then
                If uiText.Text <> String.Empty Then
                    uiText.Text = uiText.Text & vbCrLf
                End If
                uiText.Text = uiText.Text & ctl.Name
            End If
        Loop

    End Sub
End Class
