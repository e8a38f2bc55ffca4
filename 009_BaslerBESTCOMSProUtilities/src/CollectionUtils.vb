''' <summary>
''' Helpers on lists used by MainLibrary (002).
''' </summary>
Public NotInheritable Class CollectionUtils

    ''' <summary>
    ''' The count items of the list starting at index (fewer when the list ends first).
    ''' </summary>
    Public Shared Function Slice(Of T)(ByVal list As IEnumerable(Of T), ByVal index As Integer, ByVal count As Integer) As List(Of T)
        Return list.Skip(index).Take(count).ToList()
    End Function

End Class
