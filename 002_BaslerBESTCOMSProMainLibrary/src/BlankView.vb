''' <summary>
''' Declares a class that has no members or base type of its own.
''' </summary>
Public Class BlankView

End Class
