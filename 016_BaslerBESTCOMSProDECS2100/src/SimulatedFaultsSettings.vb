''' <summary>
''' Settings view for simulated faults, built on the shared simulation view base and laid out by its
''' designer code.
''' </summary>
Friend Class SimulatedFaultsSettings
    Inherits BaseSimView

    ''' <summary>
    ''' Base view construction runs implicitly first, then the designer controls are created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
