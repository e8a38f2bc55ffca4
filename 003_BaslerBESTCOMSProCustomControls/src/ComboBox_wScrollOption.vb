' A combo box that can ignore the mouse wheel: when DisableMouseWheelScrool is True, wheel events
' are marked handled and not passed to the base class, so the selected item stays unchanged.
Imports System.ComponentModel
Public Class ComboBox_wScrollOption

    Private _disableMouseWheelScroll As Boolean

    <Browsable(True)> _
    <Category("Basler Properties")> _
    <DefaultValue(False)> _
    <Description("Set true to disable the mouse wheel from being able to scroll the combo box items.")> _
    Public Property DisableMouseWheelScrool() As Boolean
        Get
            Return _disableMouseWheelScroll
        End Get
        Set(ByVal value As Boolean)
            _disableMouseWheelScroll = value
        End Set
    End Property

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        If _disableMouseWheelScroll Then
            DirectCast(e, HandledMouseEventArgs).Handled = True
        Else
            MyBase.OnMouseWheel(e)
        End If
    End Sub

End Class
