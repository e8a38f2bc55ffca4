''' <summary>
''' Declares an empty class with no members, visible only within its own assembly.
''' </summary>
Friend Class PSSDualControl
End Class
