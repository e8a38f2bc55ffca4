Public Interface INumericControl

    ' Optional delegate to do special conversions
    Delegate Function SpecialConversionDelegate(controlName As String, e As SpecialConversionEventArgs) As Double

    ' Optional property to do special conversions like temperatures that require an offset on the conversion because 0 Celsius does not equal 0 Fahrenheit
    <ComponentModel.Browsable(False)> _
    Property SpecialConversion() As SpecialConversionDelegate

    ' Property to determine if a negative sign can be used or not
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DefaultValue(False)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Set to True to allow a decimal point to be entered.")> _
    Property AllowNegativeSign() As Boolean

    ' Property to determine if a dot can be used or not
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DefaultValue(False)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Set to True to allow a leading negative sign to be entered.")> _
    Property AllowDecimalPoint() As Boolean

    ' Property to determine if up down arrows are enabled
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DefaultValue(False)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Set to True to allow the use of the Up and Down arrow keys to change the value.")> _
    Property AllowUpDownArrows() As Boolean

    ' Property to determine if the base device units are used for range checking or if they are ignored
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Determines if the base units are used for range checking or it another range that is set is used.")> _
    Property UseBaseDeviceUnitsOnly() As Boolean

    ' Property to read the control type name.
    <ComponentModel.Browsable(False)> _
    ReadOnly Property ControlName() As String

    ' String to hold the number in device format from the device for internal use
    ' This is typically numerical with no decimal places, no thousand's separators, and can be signed or unsigned
    <ComponentModel.Browsable(False)> _
    <ComponentModel.Description("Sets or retrieves the data for the device.")> _
    Property DeviceData() As String

    ' Control programmable formatting for device data
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Sets the format to be used for the device data.")> _
     Property DeviceFormat() As String

    ' Property for control programmable increment
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Sets the increment value for the device data.")> _
     Property DeviceNumIncrement() As String

    ' Property for control programmable scaling factor
    <ComponentModel.Browsable(False)> _
    Property DeviceScalingFactor() As Integer

    ' Property to retrieve device data minimum value
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Sets the minimum setting allowed.")> _
    Property DeviceNumMin() As String

    ' Property to retrieve device data maximum value
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Sets the maximum setting allowed.")> _
    Property DeviceNumMax() As String

    ' Property to see if 0 is an allowed setting
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Set true is 0 is an allowed setting when the minimum value is not 0.")> _
    Property DeviceNumZeroAllowed() As Boolean

    ' Unit used for display and printing purposes
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Unit used for display and printing purposes")> _
    Property Unit() As String

    ' Conversion Multiplier
    <ComponentModel.Browsable(False)> _
    Property ConversionMultiplier() As Double

    ' Conversion Adder
    <ComponentModel.Browsable(False)> _
    Property ConversionAdder() As Double

    ' Whether the minimum and maximum values are converted
    <ComponentModel.Browsable(False)> _
    Property ConvertMinMaxValues() As Boolean


    ' Property indicating whether or not this object is valid based on having set the enumeration ID and the 
    ' OL And SPC Objects successfully.
    <ComponentModel.Browsable(False)> _
    <ComponentModel.Description("Returns true if the object was setup correctly.")> _
    Property IsValidObject() As Boolean


#Region "Apply Properties from ComboBox"

    ' The range attributes collection for the control
    ' The array for the ranges is setup within an enumerated list so the operator only needs to know which index
    ' to apply for a specific range.
    ' IE 0 = use base units; 1 = range 1, 2 = range 2
    <ComponentModel.Browsable(False)> _
    Property RangeAttributeCollection() As RangeAttributes()

    ' Selected Range Attributes
    <ComponentModel.Browsable(False)> _
    Property SelectedRangeAttributesIndex() As Integer

    ' An array to hold all the collections for unit types
    <ComponentModel.Browsable(False)> _
    Property DisplayUnitCollection() As DisplayUnit()


    ' Index of which enumerated setting is selected at the moment
    <ComponentModel.Browsable(False)> _
    Property SelectedDisplayUnitIndex() As Integer

    ' Current Text from whatever unit is being used
    <ComponentModel.Browsable(False)> _
    Property Text() As String

    ' The selected text from the setting ComboBox is read only and as a result there is no value
    <ComponentModel.Browsable(False)> _
      ReadOnly Property SelectedText() As String

#End Region

    ' Validates the control's data
    Sub ValidateData(e As System.ComponentModel.CancelEventArgs)

    ' Converts data to Base Units
    Function ConvertToBaseUnits(data As Double) As Double

    ' Converts data to Display Units 
    Function ConvertFromBaseUnits(data As Double) As Double

    ' Converts data to Base Units
    Function ConvertToBaseUnits(data As String) As Double

    ' Converts data to Display Units 
    Function ConvertFromBaseUnits(data As String) As Double


    ' Sets a flag on a per range and per display unit basis for whether or not we'll call the
    ' special conversions routine to convert the data.
    Sub SetUseSpecialConversion(value As Boolean)

    ' Structure implementation of a set of attributes used for the control's behavior
    Structure RangeAttributes
        Public NumMin As String
        Public NumMax As String
        Public NumIncrement As String
        Public Sub New(min As String, max As String, increment As String)
            NumMin = min
            NumMax = max
            NumIncrement = increment
        End Sub
    End Structure

    ' Structure implementation of a set of display unit attributes for each unit
    Structure DisplayUnit
        Public Unit As String
        Public ConversionMultiplier As String
        Public ConversionAdder As String
        Public UseSpecialConversion As Boolean
        Public ConvertMinMaxValues As Boolean
        Public DisplayFormat As String
        Public Sub New(
              unit As String,
              conversionMultiplier As String,
              conversionAdder As String,
              useSpecialConversion As String,
              Optional convertMinMaxValues As String = "0",
              Optional displayFormat As String = "")
            Me.Unit = unit
            Me.ConversionMultiplier = conversionMultiplier
            Me.ConversionAdder = conversionAdder
            If useSpecialConversion = "0" Then
                Me.UseSpecialConversion = False
            Else
                Me.UseSpecialConversion = True
            End If
            If convertMinMaxValues = "0" Then
                Me.ConvertMinMaxValues = False
            Else
                Me.ConvertMinMaxValues = True
            End If
            Me.DisplayFormat = displayFormat
        End Sub
    End Structure

End Interface
