Public Interface IObjDefs

    Property ObjDefsKey() As String
    Property ObjDefsSubKey() As String

End Interface
