Imports System.IO

''' <summary>
''' The program's folders under the user's documents, used when no folder is set.
''' </summary>
Public NotInheritable Class DefaultFolders

    Private Sub New()
    End Sub

    Public Shared Function GetDefaultWorkspacePath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Basler Electric", "BESTCOMSPro", "Workspace Files")
    End Function

End Class
