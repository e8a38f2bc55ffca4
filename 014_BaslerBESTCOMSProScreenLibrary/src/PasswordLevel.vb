' Read-only pairing of a security level with its display text. The security settings screen lists
' these in its password grid, and UpdatePassword receives the chosen one.
Imports Basler.BESTCOMSPro.Utilities

Friend Class PasswordLevel
    Private _level As SecurityLevel
    Private _description As String

    Public Sub New(ByVal passwordLevel As SecurityLevel, ByVal description As String)
        _level = passwordLevel
        _description = description
    End Sub

    Public ReadOnly Property Level() As SecurityLevel
        Get
            Return _level
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

End Class
