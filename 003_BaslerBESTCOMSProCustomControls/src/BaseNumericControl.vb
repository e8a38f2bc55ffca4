' Turns a TextBox into a numeric entry field. It holds the device value as text, the limits, the
' increment and the conversion settings, and exposes them through INumericControl so the shared
' ControlHelpers routines can act on the control. Key filtering and display-unit switching go to
' ControlHelpers. Enabling goes through a CompatibilityHelper, which decides the effective Enabled
' state and pushes it back through its SetEnabled event. The conversion methods send every value
' through ControlHelpers, adding the caller's SpecialConversion delegate only after
' SetUseSpecialConversion(True). Subclasses supply ValidateData.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities

Public MustInherit Class BaseNumericControl
    Inherits TextBox
    Implements ICompatibilityControl, INumericControl

    Friend Event DeviceDataChanged()

    Protected Sub New()
        ' The helper is built before InitializeComponent because the OnEnabledChanged and
        ' OnParentEnabledChanged overrides below dereference it, and any Enabled change made
        ' during initialization would reach them. AddressOf MyBase binds the TextBox
        ' implementations directly, so the helper can run the base behaviour without looping back
        ' into these overrides.
        _compatibilityHelper = New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)
        InitializeComponent()
    End Sub

#Region " Basler Custom Properties "

    <Browsable(True)> _
    <DefaultValue(False)> _
    <Category("Basler Properties")> _
    <Description("Set to True to allow a decimal point to be entered.")> _
    Public Property AllowNegativeSign() As Boolean Implements INumericControl.AllowNegativeSign
        Get
            Return _AllowNegativeSign
        End Get
        Set(ByVal value As Boolean)
            _AllowNegativeSign = value
        End Set
    End Property
    Private _AllowNegativeSign As Boolean

    <Browsable(True)> _
    <DefaultValue(False)> _
    <Category("Basler Properties")> _
    <Description("Set to True to allow a leading negative sign to be entered.")> _
    Public Property AllowDecimalPoint() As Boolean Implements INumericControl.AllowDecimalPoint
        Get
            Return _AllowDecimalPoint
        End Get
        Set(ByVal value As Boolean)
            _AllowDecimalPoint = value
        End Set
    End Property
    Private _AllowDecimalPoint As Boolean

    <Browsable(True)> _
    <DefaultValue(False)> _
    <Category("Basler Properties")> _
    <Description("Set to True to allow the use of the Up and Down arrow keys to change the value.")> _
    Public Property AllowUpDownArrows() As Boolean Implements INumericControl.AllowUpDownArrows
        Get
            Return _AllowUpDownArrows
        End Get
        Set(ByVal value As Boolean)
            _AllowUpDownArrows = value
        End Set
    End Property
    Private _AllowUpDownArrows As Boolean

    <Browsable(True)> _
    <DefaultValue(True)> _
    <Category("Basler Properties")> _
    <Description("Determines if the base units are used for range checking or it another range that is set is used.")> _
    Public Property UseBaseDeviceUnitsOnly() As Boolean Implements INumericControl.UseBaseDeviceUnitsOnly
        Get
            Return _UseBaseDeviceUnitsOnly
        End Get
        Set(ByVal value As Boolean)
            _UseBaseDeviceUnitsOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Starts True to match its DefaultValue attribute. The attribute only affects designer
    ''' serialization and reset; it does not initialise the field.
    ''' </summary>
    Private _UseBaseDeviceUnitsOnly As Boolean = True

    <Browsable(False)> _
    Public ReadOnly Property ControlName() As String Implements INumericControl.ControlName
        Get
            Return MyBase.Name
        End Get
    End Property

    <Browsable(False)> _
    <DefaultValue("")> _
    <Description("Sets or retrieves the data for the device.")> _
    Public Property DeviceData() As String Implements INumericControl.DeviceData
        Get
            Return _deviceData
        End Get
        Set(ByVal value As String)
            _deviceData = value
            ' Raised on every assignment, even when the new text equals the old. Only handlers
            ' inside this assembly can subscribe, since the event is Friend.
            RaiseEvent DeviceDataChanged()
        End Set
    End Property
    Private _deviceData As String

    <Browsable(True)> _
    <DefaultValue("")> _
    <Category("Basler Properties")> _
    <Description("Sets the format to be used for the device data.")> _
    Public Property DeviceFormat() As String Implements INumericControl.DeviceFormat
        Get
            Return _DeviceFormat
        End Get
        Set(ByVal value As String)
            _DeviceFormat = value
        End Set
    End Property
    Private _DeviceFormat As String

    <Browsable(True)> _
    <DefaultValue("")> _
    <Category("Basler Properties")> _
    <Description("Sets the increment value for the device data.")> _
    Public Property DeviceNumIncrement() As String Implements INumericControl.DeviceNumIncrement
        Get
            Return _DeviceNumIncrement
        End Get
        Set(ByVal value As String)
            _DeviceNumIncrement = value
        End Set
    End Property
    Private _DeviceNumIncrement As String

    <Browsable(True)> _
    <DefaultValue("")> _
    <Category("Basler Properties")> _
    <Description("Sets the minimum setting allowed.")> _
    Public Property DeviceNumMin() As String Implements INumericControl.DeviceNumMin
        Get
            Return _DeviceNumMin
        End Get
        Set(ByVal value As String)
            _DeviceNumMin = value
        End Set
    End Property
    Private _DeviceNumMin As String

    <Browsable(True)> _
    <DefaultValue("")> _
    <Category("Basler Properties")> _
    <Description("Sets the maximum setting allowed.")> _
    Public Property DeviceNumMax() As String Implements INumericControl.DeviceNumMax
        Get
            Return _DeviceNumMax
        End Get
        Set(ByVal value As String)
            _DeviceNumMax = value
        End Set
    End Property
    Private _DeviceNumMax As String

    <Browsable(False)> _
    Private ReadOnly Property INumericControl_SelectedText() As String Implements INumericControl.SelectedText
        Get
            Return Me.SelectedText
        End Get
    End Property

    <Browsable(False)> _
    Private Property INumericControl_Text() As String Implements INumericControl.Text
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Basler Properties")> _
    <Description("Set true is 0 is an allowed setting when the minimum value is not 0.")> _
    Public Property DeviceNumZeroAllowed() As Boolean Implements INumericControl.DeviceNumZeroAllowed
        Get
            Return _DeviceNumZeroAllowed
        End Get
        Set(ByVal value As Boolean)
            _DeviceNumZeroAllowed = value
        End Set
    End Property
    Private _DeviceNumZeroAllowed As Boolean

    <Browsable(True)> _
    <DefaultValue(1)> _
    <Category("Basler Properties")> _
    <Description("Scale factor applied to the display value from the device value")> _
    Public Property DeviceScalingFactor() As Integer Implements INumericControl.DeviceScalingFactor
        Get
            Return _DeviceScalingFactor
        End Get
        Set(ByVal value As Integer)
            _DeviceScalingFactor = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 1 to match its DefaultValue attribute, which by itself would not set the field.
    ''' </summary>
    Private _DeviceScalingFactor As Integer = 1

    <Browsable(True)> _
    <Category("Basler Properties")> _
    <Description("Unit used for display and printing purposes")> _
    Public Property Unit() As String Implements INumericControl.Unit
        Get
            Return _Unit
        End Get
        Set(ByVal value As String)
            _Unit = value
        End Set
    End Property
    Private _Unit As String


    Public ReadOnly Property GetErrorType As ControlHelpers.NumericErrorType
        Get
            ' _ErrorType is the compiler-generated backing field of the protected auto-property
            ' ErrorType, so this read-only property exposes what subclasses store there.
            Return _ErrorType
        End Get
    End Property

    <Browsable(False)> _
    <Description("Returns true if the object was setup correctly.")> _
    Public Property IsValidObject() As Boolean Implements INumericControl.IsValidObject
        Get
            Return _IsValidObject
        End Get
        Set(ByVal value As Boolean)
            _IsValidObject = value
        End Set
    End Property
    Private _IsValidObject As Boolean

    <Browsable(False)> _
    Property RangeAttributeCollection() As INumericControl.RangeAttributes() Implements INumericControl.RangeAttributeCollection
        Get
            Return _RangeAttributeCollection
        End Get
        Set(ByVal value As INumericControl.RangeAttributes())
            _RangeAttributeCollection = value
        End Set
    End Property
    Private _RangeAttributeCollection() As INumericControl.RangeAttributes

    <Browsable(False)> _
    Public Property SelectedRangeAttributesIndex() As Integer Implements INumericControl.SelectedRangeAttributesIndex
        Get
            Return _selectedRangeAttributesIndex
        End Get
        Set(ByVal value As Integer)
            ' With no collection assigned, only the index is stored and nothing else changes.
            If (RangeAttributeCollection IsNot Nothing) Then
                ' The value is used as an array index here, so an index outside the collection,
                ' including -1, throws before the stored index changes.
                With RangeAttributeCollection(value)
                    DeviceNumMin = .NumMin
                    DeviceNumMax = .NumMax
                    DeviceNumIncrement = .NumIncrement
                    ' The limits and increment are copied first, so the redisplayed DeviceData
                    ' value and the character rules set next both use the new range.
                    Text = ConvertFromBaseUnits(DeviceData).ToString()
                End With
                ControlHelpers.SetAllowableCharacters(Me)
            End If
            ' Written last, so code called above that reads SelectedRangeAttributesIndex still
            ' sees the previous index.
            _selectedRangeAttributesIndex = value
        End Set
    End Property
    Private _selectedRangeAttributesIndex As Integer = -1

    <Browsable(False)> _
    Property DisplayUnitCollection() As INumericControl.DisplayUnit() Implements INumericControl.DisplayUnitCollection
        Get
            Return _DisplayUnitCollection
        End Get
        Set(ByVal value As INumericControl.DisplayUnit())
            _DisplayUnitCollection = value
        End Set
    End Property
    Private _DisplayUnitCollection() As INumericControl.DisplayUnit

    <Browsable(False)> _
    Public Property SelectedDisplayUnitIndex() As Integer Implements INumericControl.SelectedDisplayUnitIndex
        Get
            Return _selectedDisplayUnitIndex
        End Get
        Set(ByVal value As Integer)
            If (DisplayUnitCollection IsNot Nothing) Then
                ' The new index is passed as an argument because the property still returns the
                ' old index until the last line of this setter.
                ControlHelpers.SelectedDisplayUnitIndexChanged(Me, value)
                ' Runs after the unit change, so the allowed characters match the newly selected
                ' unit.
                ControlHelpers.SetAllowableCharacters(Me)
            End If
            _selectedDisplayUnitIndex = value
        End Set
    End Property
    Private _selectedDisplayUnitIndex As Integer = -1

    <Browsable(False)> _
    Public Property SpecialConversion() As INumericControl.SpecialConversionDelegate Implements INumericControl.SpecialConversion
        Get
            Return _SpecialConversion
        End Get
        Set(ByVal value As INumericControl.SpecialConversionDelegate)
            _SpecialConversion = value
        End Set
    End Property
    Private _SpecialConversion As INumericControl.SpecialConversionDelegate

    <Browsable(False)> _
    Public Property ConversionAdder() As Double Implements INumericControl.ConversionAdder
        Get
            Return _ConversionAdder
        End Get
        Set(ByVal value As Double)
            _ConversionAdder = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0. It is passed to ControlHelpers on every conversion, together with the
    ''' multiplier.
    ''' </summary>
    Private _ConversionAdder As Double = 0


    <Browsable(False)> _
    Public Property ConversionMultiplier() As Double Implements INumericControl.ConversionMultiplier
        Get
            Return _ConversionMultiplier
        End Get
        Set(ByVal value As Double)
            _ConversionMultiplier = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 1. Like the adder, it is handed to ControlHelpers on each conversion.
    ''' </summary>
    Private _ConversionMultiplier As Double = 1

    <Browsable(False)> _
    Public Property ConvertMinMaxValues() As Boolean Implements INumericControl.ConvertMinMaxValues
        Get
            Return _ConvertMinMaxValues
        End Get
        Set(ByVal value As Boolean)
            _ConvertMinMaxValues = value
        End Set
    End Property
    Private _ConvertMinMaxValues As Boolean

    Friend Sub SetUseSpecialConversion(ByVal value As Boolean) Implements INumericControl.SetUseSpecialConversion
        ' Until this is set True, the conversion methods pass Nothing in place of
        ' SpecialConversion, so an assigned delegate is ignored.
        _useSpecialConversion = value
    End Sub
    Private _useSpecialConversion As Boolean
#End Region

#Region " Variables/Constants/Properties "

    Protected Property ErrorType As ControlHelpers.NumericErrorType
#End Region

#Region " Compatibility "

    Private WithEvents _compatibilityHelper As CompatibilityHelper

    <Browsable(False)> <DefaultValue(True)> _
    Public Property IsCompatible As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            ' The flag lives in the helper, not in this control, so the helper can use it when it
            ' decides the Enabled state.
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The current base Enabled value is passed so the helper can combine it with its
        ' compatibility flag. The base handler is not called here; it stays reachable to the
        ' helper through the delegate bound in the constructor.
        _compatibilityHelper.OnEnabledChanged(e, MyBase.Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    Private Sub _compatibilityHelper_SetEnabled(ByVal enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' The helper raises SetEnabled with the state it decided, and that state is written to the
        ' underlying TextBox property.
        MyBase.Enabled = enabled
    End Sub

#End Region

#Region " Events "
    Private Sub BaseNumericControl_Enter(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                Handles Me.Enter
        ' Selecting all on entry means the first typed character replaces the whole value instead
        ' of inserting into it.
        Me.SelectAll()
    End Sub

    Private Sub BaseNumericControl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Every keystroke goes through the shared ControlHelpers routine, which receives the
        ' control itself along with the event arguments.
        ControlHelpers.NumericControlKeyPress(Me, e)
    End Sub
#End Region

#Region " Methods "
    Protected Function ConvertToBaseUnits(ByVal data As Double) As Double Implements INumericControl.ConvertToBaseUnits
        ' The same ControlHelpers call is made either way. The only difference is whether the
        ' SpecialConversion delegate or Nothing is passed, and Me.Name travels with the data.
        If _useSpecialConversion = True Then
            Return ControlHelpers.ConvertToBaseUnits(Me.Name, data, ConversionMultiplier, ConversionAdder, SpecialConversion)
        Else
            Return ControlHelpers.ConvertToBaseUnits(Me.Name, data, ConversionMultiplier, ConversionAdder, Nothing)
        End If
    End Function

    Protected Function ConvertFromBaseUnits(ByVal data As Double) As Double Implements INumericControl.ConvertFromBaseUnits
        ' Mirrors ConvertToBaseUnits: the delegate reaches ControlHelpers only while
        ' _useSpecialConversion is True.
        If _useSpecialConversion = True Then
            Return ControlHelpers.ConvertFromBaseUnits(Me.Name, data, ConversionMultiplier, ConversionAdder, SpecialConversion)
        Else
            Return ControlHelpers.ConvertFromBaseUnits(Me.Name, data, ConversionMultiplier, ConversionAdder, Nothing)
        End If
    End Function

    Protected Function ConvertToBaseUnits(ByVal data As String) As Double Implements INumericControl.ConvertToBaseUnits
        ' The text goes through FormatUtils.SetDecimalSeparator before CDbl. CDbl throws
        ' InvalidCastException on text it cannot read as a number, so callers get an exception
        ' rather than a default value.
        Return ConvertToBaseUnits(CDbl(FormatUtils.SetDecimalSeparator(data)))
    End Function

    Protected Function ConvertFromBaseUnits(ByVal data As String) As Double Implements INumericControl.ConvertFromBaseUnits
        ' Same parsing path as the string ConvertToBaseUnits, so non-numeric text throws here as
        ' well.
        Return ConvertFromBaseUnits(CDbl(FormatUtils.SetDecimalSeparator(data)))
    End Function

#End Region

#Region " Abstract Methods "

    ''' <summary>
    ''' Receives CancelEventArgs, so an implementation can set Cancel to reject the entered value.
    ''' </summary>
    Public MustOverride Sub ValidateData(ByVal e As System.ComponentModel.CancelEventArgs) Implements INumericControl.ValidateData

#End Region

End Class
