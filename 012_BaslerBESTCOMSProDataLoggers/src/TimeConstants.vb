''' <summary>
''' Groups four TimeConstant values, one for each phase.
''' </summary>
Public Class TimeConstants
    Public Property Phase1() As TimeConstant
    Public Property Phase2() As TimeConstant
    Public Property Phase3() As TimeConstant
    Public Property Phase4() As TimeConstant

End Class
