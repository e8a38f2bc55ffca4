''' <summary>
''' Base of the settings views: a BaseView that the settings controllers create and show.
''' </summary>
Public Class BaseSettingsView
    Inherits BaseView

    Public Sub New()
        MyBase.New()
        ViewType = TreeViewCollection.TreeViewLoadType.Settings
    End Sub
End Class
