''' <summary>
''' Holds engineering units plus display and default number bases. The copy constructor builds a new
''' EngineerUnits from the source's units, so the copy does not share that object; otherwise a fresh
''' default instance is kept.
''' </summary>
Public Class NumericContext
    Private ReadOnly _engUnits As IEngineerUnits = New EngineerUnits()
    Public Property DisplayBase As NumberBaseType = NumberBaseType.Decimal
    Public Property DefaultBase As NumberBaseType = NumberBaseType.Decimal

    Public ReadOnly Property EngineerUnits As IEngineerUnits
        Get
            Return _engUnits
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(context As NumericContext)
        If context.EngineerUnits IsNot Nothing Then
            _engUnits = New EngineerUnits(context.EngineerUnits)
        End If
        DisplayBase = context.DisplayBase
        DefaultBase = context.DefaultBase
    End Sub
End Class
