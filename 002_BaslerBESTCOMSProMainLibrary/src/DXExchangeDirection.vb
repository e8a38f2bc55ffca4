''' <summary>
''' Exchange direction. ToScreen is 0, which is the default for an unset value.
''' </summary>
Public Enum DXExchangeDirection
    ToScreen
    FromScreen
End Enum
