''' <summary>
''' A tab page of the program's forms.
''' </summary>
Public Class ExtendedTabPage
    Inherits TabPage
End Class
