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
    ' DeviceLibrary (008): serial port assignments are copied at the top level.
    Manufacturer = Admin
    ' ScreenLibrary (014): the password levels listed as Tune, Change, COE and Administrator
    ' (Monitor, Operator = Tune; Engineer = Change; OEM = COE); block execution strategies are
    ' editable from Tune up, like the other block settings.
    Monitor = Tune
    [Operator] = Tune
    Engineer = Change
    OEM = COE
    DirectAccess = Tune
End Enum
