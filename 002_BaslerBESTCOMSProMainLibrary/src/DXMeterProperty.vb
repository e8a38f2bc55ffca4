''' <summary>
''' Stores a meter property's type code, value and context string as given, and names the
''' custom-string binding property type for meters that are read by name.
''' </summary>
Public Class DXMeterProperty
    Public Property PropertyType As Integer
    Public Property Value As String
    Public Property Context As String
    Public Sub New(ByVal proptype As Integer, ByVal val As String, ByVal ctx As String)
        Me.PropertyType = proptype
        Me.Value = val
        Me.Context = ctx
    End Sub

    ''' <summary>Meter property types read by name (binding property types).</summary>
    Public Enum Types
        Custom = DXBindingPropertyTypeEnum.CustomPropertyString
    End Enum

End Class
