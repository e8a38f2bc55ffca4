Imports DevExpress.XtraEditors
''' <summary>
''' Overriding OnMouseWheel without calling the base drops all mouse wheel handling.
''' </summary>
Public Class BaslerRadioGroup
    Inherits RadioGroup

    'This disables the Scroll Wheel function when a RadioGroup has focus

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

End Class
