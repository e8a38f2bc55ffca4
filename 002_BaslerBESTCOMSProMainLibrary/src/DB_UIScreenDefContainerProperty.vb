''' <summary>
''' Plain data holder that pairs a container id and a property type number with a string value.
''' </summary>
Public NotInheritable Class DB_UIScreenDefContainerProperty

    Public Property ContainerID As Integer

    Public Property PropertyType As Integer

    Public Property Value As String

End Class
