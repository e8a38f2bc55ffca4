''' <summary>
''' After the form is shown, it pads the main flow panel, but only when the form is modal.
''' </summary>
Friend Class AcExciterSettings
    Inherits BaseSimView

    ''' <summary>
    ''' For DockContent FlowLayout Anchor Bug...
    ''' </summary>
    Protected Overrides Sub FormShown()
        MyBase.FormShown()

        If MyBase.IsModal Then
            ' Left and bottom reuse the left offset, e.g. Left=8, Top=4 gives Padding(8,4,8,8).
            Me.uiMainFlow.Margin = New Padding(Me.uiMainFlow.Left, Me.uiMainFlow.Top, Me.uiMainFlow.Left, Me.uiMainFlow.Left)
        End If
    End Sub

End Class
