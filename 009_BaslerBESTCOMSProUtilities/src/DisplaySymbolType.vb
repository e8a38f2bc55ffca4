''' <summary>
''' NoSymbol is 0, the value of any DisplaySymbolType left unset.
''' </summary>
Public Enum DisplaySymbolType
    NoSymbol = 0
    HorzContactBlack
    ComInput
    ComOutput
    AnalogInput
    AnalogOutput
    DigitalInput
    DigitalOutput
    ' ScreenLibrary (014): the hardware symbols of a block (Hardware = none chosen yet).
    Hardware
    LightContactor
    DFR
    Regulator1
    Regulator2
    Rectifier1
    Rectifier2
    Switchgear1
    Switchgear2
End Enum
