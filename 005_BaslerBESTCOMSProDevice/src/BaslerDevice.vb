''' <summary>
''' A device of the current generation (ECM2 and its family).
''' </summary>
Public Class BaslerDevice
    Inherits BaseBaslerDevice

    Public Sub New()
        MyBase.New()
    End Sub

End Class
