''' <summary>
''' A user-defined setting: a name, its description and whether it is selected.
''' </summary>
Public Interface IUserDefinition
    Property Name As String
    Property Description As String
    Property IsSelected As Boolean
End Interface
