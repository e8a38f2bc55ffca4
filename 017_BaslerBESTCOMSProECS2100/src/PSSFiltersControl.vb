''' <summary>
''' Layout and controls come from the designer partial.
''' </summary>
Friend Class PSSFiltersControl

    ''' <summary>
    ''' Child controls stay Nothing until InitializeComponent runs, so use them only after it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
