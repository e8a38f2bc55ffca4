''' <summary>
''' Binding property kinds, numbered 1 to 17. MeterStypeCaption is an alias that shares Caption's
''' value 5, so the two compare equal.
''' </summary>
Public Enum DXBindingPropertyTypeEnum
    AssignmentList = 1
    NameDataList = 2
    DefaultValue = 3
    NumericRange = 4
    Caption = 5
    DataTypeAndFormat = 6
    IgnoreBinding = 7
    BindingFormula = 8
    Editable = 9
    SimulateData = 10
    BindingContext = 11
    ScalingFactor = 12
    Bits = 13
    ValidGuiElementForBinding = 14
    DataExchangeType = 15
    CustomPropertyString = 16
    Units = 17
    MeterStypeCaption = Caption
End Enum
