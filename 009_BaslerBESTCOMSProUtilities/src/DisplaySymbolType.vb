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
End Enum
