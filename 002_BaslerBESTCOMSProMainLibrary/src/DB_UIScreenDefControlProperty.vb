''' <summary>
''' Plain data holder that pairs a control id and a property type number with a string value.
''' </summary>
Public NotInheritable Class DB_UIScreenDefControlProperty

    Public Property ControlID As Integer

    Public Property PropertyType As Integer

    Public Property Value As String

End Class
