''' <summary>
''' Adds no members of its own, so all behavior and state come from BaseSimView.
''' </summary>
Friend Class StaticLoadSettings
    Inherits BaseSimView
End Class
