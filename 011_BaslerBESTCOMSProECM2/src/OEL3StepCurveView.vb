''' <summary>
''' Three-step OEL curve screen: the OEL curve screen's layout (graph, settings group check boxes,
''' file/RAM/flash, help), bound to the OEL_3STP block under its own name.
''' </summary>
Public Class OEL3StepCurveView
    Inherits OELCurveView

    Public Sub New()
        MyBase.New()
        Me.Name = "OEL3StepCurveView"
    End Sub

End Class
