''' <summary>
''' Attribute holding three column flags, usable on any target and not inherited; by default a
''' column is shown and read-only.
''' </summary>
<AttributeUsage(AttributeTargets.All, Inherited:=False)>
Friend NotInheritable Class AppCfgColumnAttribute
    Inherits Attribute

    Public Sub New()
        MyBase.New

        AlwaysHideColumn = False
        HideWhenFileConnection = False
        ' Read-only unless a usage sets IsReadOnly:=False explicitly.
        IsReadOnly = True

    End Sub

    Public Property AlwaysHideColumn() As Boolean
    Public Property HideWhenFileConnection() As Boolean
    Public Property IsReadOnly() As Boolean

End Class
