''' <summary>
''' Marks a property or field whose value AppDatabase.ReadClassSettings/SaveClassSettings keeps in
''' the application setting ID, with DefaultValue used when the setting is not stored yet.
''' </summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field, Inherited:=False)>
Public NotInheritable Class AppSettingsAttribute
    Inherits Attribute

    Public Sub New(id As AppSettingsEnum, defaultValue As String)
        Me.ID = id
        Me.DefaultValue = defaultValue
    End Sub

    Public Property ID() As AppSettingsEnum
    Public Property DefaultValue() As String
    Public Property IsReadOnly() As Boolean

End Class
