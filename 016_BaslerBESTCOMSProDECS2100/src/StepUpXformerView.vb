''' <summary>
''' Declares a view type that adds no members and inherits everything from BaseSimView.
''' </summary>
Friend Class StepUpXformerView
    Inherits BaseSimView

End Class
