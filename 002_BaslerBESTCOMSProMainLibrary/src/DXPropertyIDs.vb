Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The EZ controls and the data exchanges name the binding property types of the device database
''' (UIBindingProperties.PropertyType, numbered as DXBindingPropertyTypeEnum) under these names.
''' The last four are types of their own that only the data exchanges read.
''' </summary>
Public Enum DXPropertyType
    DefaultValue = DXBindingPropertyTypeEnum.DefaultValue
    NumericRange = DXBindingPropertyTypeEnum.NumericRange
    TextDecorations = DXBindingPropertyTypeEnum.Caption
    TextDecorationsUnits = DXBindingPropertyTypeEnum.Units
    DataTypeFmt = DXBindingPropertyTypeEnum.DataTypeAndFormat
    Formula = DXBindingPropertyTypeEnum.BindingFormula
    SimulateData = DXBindingPropertyTypeEnum.SimulateData
    Scale = DXBindingPropertyTypeEnum.ScalingFactor
    DataSourceValType = DXBindingPropertyTypeEnum.DataExchangeType
    ValueProperty = 18
    Condition = 19
    SimDefault = 20
    SimRange = 21
End Enum

''' <summary>Property ids that EZSettingsControl.DXApplyProperty receives (binding property types).</summary>
Public Enum StandardProperty
    DefaultValue = DXBindingPropertyTypeEnum.DefaultValue
    NumericRange = DXBindingPropertyTypeEnum.NumericRange
    TextDecoration = DXBindingPropertyTypeEnum.Caption
    DataTypeFmt = DXBindingPropertyTypeEnum.DataTypeAndFormat
    IgnoreBinding = DXBindingPropertyTypeEnum.IgnoreBinding
    Bits = DXBindingPropertyTypeEnum.Bits
End Enum

''' <summary>Property ids of the list and radio button controls (binding property types).</summary>
Public Enum EZSettingProperties
    EZPROP_ENUMVALUES = DXBindingPropertyTypeEnum.NameDataList
    EZPROP_DEFAULTVALUE = DXBindingPropertyTypeEnum.DefaultValue
    EZPROP_TEXTDECORATION = DXBindingPropertyTypeEnum.Caption
    EZPROP_READ_ONLY = DXBindingPropertyTypeEnum.Editable
End Enum

''' <summary>Property ids of the label controls (binding property types).</summary>
Public Enum EZPropertyIDs
    DataValueList = DXBindingPropertyTypeEnum.NameDataList
    DefaultValue = DXBindingPropertyTypeEnum.DefaultValue
End Enum

''' <summary>Property ids of the block node selectors (binding property types).</summary>
Public Enum EZPropertyID
    ValueAsgnList = DXBindingPropertyTypeEnum.AssignmentList
    Prop_TextDecoration_Caption = DXBindingPropertyTypeEnum.Caption
End Enum

''' <summary>Meter property types (the binding property types a meter control receives).</summary>
Public Enum DXMeterPropertyTypes
    VT = DXBindingPropertyTypeEnum.NumericRange
End Enum

''' <summary>Meter property types read by name in the meter text controls.</summary>
Public Enum ControlPropertyName
    CustomString = DXBindingPropertyTypeEnum.CustomPropertyString
End Enum

''' <summary>
''' Container types of the device database (UIScreenDefContainers.ContainerTypeID). Blank names a
''' control already on the form; the others are created by EZScreenDefBuilder.
''' </summary>
Public Enum EZContainerTypeID
    Blank = 0
    EZGroup = 1
    EZGroupScroll = 2
    EZFlowLayoutLeft = 3
    EZFlowLayoutTop = 4
End Enum

''' <summary>Container kinds: an Area is a control already on the form.</summary>
Public Enum ContainerType
    Area = EZContainerTypeID.Blank
End Enum

''' <summary>
''' Function codes passed to DXBlock.Update in place of a data type; they lie outside the data
''' types of DXDataTypeEnum.
''' </summary>
Public Enum eDXFunctionCode
    WriteTaggedSettings = 100
End Enum

''' <summary>Security levels the screen rules compare against (levels of SecurityLevel).</summary>
Public Enum SecurityLevels
    Viewer = SecurityLevel.ViewOnly
    Developer = SecurityLevel.Admin
End Enum
