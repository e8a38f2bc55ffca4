' Handles the caption and children the same way as EZContainerGroup, with children in uiFlow and
' caption settings on uiGrp. It keeps the base ApplyContainerPadding, so container margin and
' padding apply to the control itself rather than to uiGrp.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class EZContainerGroupScroll
    Inherits EZContainerControl

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Public Overrides Function GetControls() As System.Collections.Generic.List(Of System.Windows.Forms.Control)
        Return ControlCollectionToList(uiFlow.Controls)
    End Function

    Public Overrides Sub SetProperties(properties As System.Collections.Generic.List(Of DXContainerProperty))
        MyBase.SetProperties(properties)

        ' A value that CType cannot read as Boolean is caught and leaves uiGrp's visibility as it
        ' was.
        If IsPropDefined(prop_captionvisible) Then
            Try
                uiGrp.Visible = CType(prop_captionvisible, Boolean)
            Catch ex As Exception

            End Try
        End If

        ' The base class has already stored the caption, and a missing Caption entry gives empty
        ' text.
        uiGrp.Text = prop_caption
    End Sub

    Public Overrides Sub AddControl(ctrl As System.Windows.Forms.Control)
        uiFlow.Controls.Add(ctrl)
    End Sub

End Class
