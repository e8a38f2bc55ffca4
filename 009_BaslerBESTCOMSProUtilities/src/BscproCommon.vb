''' <summary>
''' Things shared by the program's screens.
''' </summary>
Public NotInheritable Class BscproCommon

    Private Sub New()
    End Sub

    Public NotInheritable Class BscproImages

        Private Sub New()
        End Sub

        ''' <summary>Indexes of the menu icons (a menu item's ImageIndex).</summary>
        Public Enum Icons
            OpenFolder
        End Enum

    End Class

End Class
