''' <summary>
''' Adds no members of its own, so all behavior comes from BaseSimView.
''' </summary>
Friend Class SteamTurbineSettings
    Inherits BaseSimView

End Class
