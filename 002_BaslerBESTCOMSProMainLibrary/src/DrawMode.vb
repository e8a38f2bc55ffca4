''' <summary>
''' Drawing mode. None is 0, so an unset DrawMode reads as None.
''' </summary>
Public Enum DrawMode
    None
    BottomUp
    TopBottom
End Enum
