Friend Class GeneratorParameters

    ''' <summary>
    ''' Control fields stay Nothing until InitializeComponent creates them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
