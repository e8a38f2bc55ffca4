''' <summary>
''' Holds a lead and a lag value for one phase.
''' </summary>
Public Class TimeConstant
    Public Property Lead() As Double
    Public Property Lag() As Double

    Public Sub New(ByVal phaseLead As Double, ByVal phaseLag As Double)
        Lead = phaseLead
        Lag = phaseLag
    End Sub
End Class
