''' <summary>
''' One entry of the MultiSelect lists: an id and the name the lists display.
''' </summary>
Public Class MultiSelectItem
    Public Property Id As Integer
    Public Property Name As String

    Public Sub New(ByVal id As Integer, ByVal name As String)
        Me.Id = id
        Me.Name = name
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
