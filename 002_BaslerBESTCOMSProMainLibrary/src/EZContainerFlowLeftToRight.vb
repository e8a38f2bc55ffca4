' Children of this container live in uiFlow: AddControl places each new control there and
' GetControls returns them. Because of that, the base class's child-margin and equal-width steps
' act on uiFlow's children.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class EZContainerFlowLeftToRight
    Inherits EZContainerControl

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Public Overrides Function GetControls() As List(Of Control)
        Return ControlCollectionToList(uiFlow.Controls)
    End Function

    Public Overrides Sub SetProperties(properties As System.Collections.Generic.List(Of DXContainerProperty))
        MyBase.SetProperties(properties)
    End Sub

    Public Overrides Sub AddControl(ctrl As System.Windows.Forms.Control)
        uiFlow.Controls.Add(ctrl)
    End Sub

End Class
