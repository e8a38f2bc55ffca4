Imports Basler.BESTCOMSPro.MainLibrary

Friend Class DcExciterSettings
    Inherits BaseSimView

    ''' <summary>
    ''' Getting called in runtime after we got our properties and such
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub FormShown()
        MyBase.FormShown()
        'Always reset the margins during FormShown.  That way the user can resize the window
        'all they wanna.
        If Me.IsModal Then
            ' Right and bottom margins reuse the panel's left offset so those gaps match the left
            ' edge; only the top keeps its own.
            Me.uiMainFlow.Margin = New Padding(Me.uiMainFlow.Left, Me.uiMainFlow.Top, Me.uiMainFlow.Left, Me.uiMainFlow.Left)
        End If
    End Sub


#Region "Dialogolator Controls"


#End Region

End Class
