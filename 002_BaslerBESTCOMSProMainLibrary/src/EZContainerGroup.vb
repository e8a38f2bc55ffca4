' Builds a captioned container whose children go into uiFlow. The caption text, caption
' visibility, and container margin and padding all target uiGrp instead of the control itself.
' Base parsing runs first, so the stored strings are ready before they are read here.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class EZContainerGroup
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

        ' The value is converted with CType, so text such as "True" or "False" works. Any other
        ' text throws, is caught, and leaves uiGrp's visibility unchanged.
        If IsPropDefined(prop_captionvisible) Then
            Try
                uiGrp.Visible = CType(prop_captionvisible, Boolean)
            Catch ex As Exception

            End Try
        End If

        ' This is assigned even when no Caption entry was given, which leaves the text empty.
        uiGrp.Text = prop_caption
    End Sub

    Public Overrides Sub AddControl(ctrl As System.Windows.Forms.Control)
        uiFlow.Controls.Add(ctrl)
    End Sub

    ''' <summary>
    ''' Sends the container margin and padding to uiGrp rather than to the UserControl, and
    ''' InitComplete still calls this first.
    ''' </summary>
    Protected Overrides Sub ApplyContainerPadding()
        uiGrp.Margin = ApplyPadding(prop_containermargin, uiGrp.Margin)
        uiGrp.Padding = ApplyPadding(prop_containerpadding, uiGrp.Padding)
    End Sub

End Class
