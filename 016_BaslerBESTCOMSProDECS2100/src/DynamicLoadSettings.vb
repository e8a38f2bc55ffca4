''' <summary>
''' Assembly-internal view built on BaseSimView that adds nothing beyond initializing its
''' components.
''' </summary>
Friend Class DynamicLoadSettings
    Inherits BaseSimView

    ''' <summary>
    ''' InitializeComponent runs at construction, before the view is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
