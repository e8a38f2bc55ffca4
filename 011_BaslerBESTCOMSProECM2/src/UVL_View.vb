''' <summary>
''' Undervoltage limiter settings screen: the overvoltage screen's layout (limiter, protection
''' and transfer settings of two settings groups, status LEDs, file/RAM/flash, help), bound to the
''' UVL_P block under its own name.
''' </summary>
Public Class UVL_View
    Inherits OVL_View

    Public Sub New()
        MyBase.New()
        Me.Name = "UVL_View"
    End Sub

End Class
