''' <summary>
''' Empty marker attribute with no members; ThrowIfNullOrEmpty applies it to its value parameter.
''' </summary>
Public Class ValidatedNotNullAttribute
    Inherits Attribute
End Class
