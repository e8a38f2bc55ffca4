''' <summary>
''' Gives out and fills the child container uiFlow: added controls go into it, GetControls returns
''' them as a list, and property setting is passed straight to the base class.
''' </summary>
Public Class EZContainerFlowTopDown

    Public Overrides Function GetControls() As Generic.List(Of System.Windows.Forms.Control)

        Return ControlCollectionToList(uiFlow.Controls)

    End Function

    Public Overrides Sub SetProperties(properties As Generic.List(Of DXContainerProperty))
        MyBase.SetProperties(properties)
    End Sub

    Public Overrides Sub AddControl(ctrl As System.Windows.Forms.Control)
        uiFlow.Controls.Add(ctrl)
    End Sub

End Class
