''' <summary>
''' Wraps a string value and marks it initialized as soon as it is constructed.
''' </summary>
Public Class DXStringProperty
    Public Property Value As String
    Public Property Initialized As Boolean = False

    Sub New(ByVal val As String)
        Value = val
        Initialized = True
    End Sub
End Class
