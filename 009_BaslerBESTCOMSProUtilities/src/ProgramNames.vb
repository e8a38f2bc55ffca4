''' <summary>
''' Global program names
''' </summary>
Public NotInheritable Class ProgramNames
    Public Const BESTCOMS_NAME As String = "BESTCOMS™Pro"

    Private Sub New()
    End Sub
End Class
