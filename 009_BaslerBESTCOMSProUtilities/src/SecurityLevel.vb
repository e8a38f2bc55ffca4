''' <summary>
''' Levels rise in order, from None = 0 up to Admin = 5.
''' </summary>
Public Enum SecurityLevel
    None = 0
    ViewOnly
    Tune
    Change
    COE
    Admin
    Administrator = Admin
End Enum
