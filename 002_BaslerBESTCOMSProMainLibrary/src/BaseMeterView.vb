''' <summary>
''' Base of the metering views: a BaseView that the metering controllers create and show.
''' </summary>
Public Class BaseMeterView
    Inherits BaseView

    Public Sub New()
        MyBase.New()
        ViewType = TreeViewCollection.TreeViewLoadType.Metering
    End Sub
End Class
