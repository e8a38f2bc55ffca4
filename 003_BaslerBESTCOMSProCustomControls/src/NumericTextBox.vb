' Shows a raw device value as formatted numeric text and tracks whether the user has changed it
' since a saved baseline. When DeviceData changes, the text is refreshed: the value is divided by
' DeviceScalingFactor, converted from base units and formatted with either the selected display
' unit's format or DeviceFormat. Validation, on focus loss or before an arrow-key step, passes
' that baseline and the dirty flag to ControlHelpers.NumericControlValidating.
' ResetControlDataDirty makes the current data the new baseline, and RestoreOldData returns to it.
Imports System
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel.Design
Imports System.ComponentModel

<Designer(GetType(SmartTagDesigners.SmartTagScrollableControlDesigner(Of NumericTextBoxActionList)))>
Public Class NumericTextBox
    Inherits BaseNumericControl
    Implements IBaseTextBoxControl
    Implements INumericControlEvents
    Implements IColumnControl

    ''' <summary>
    ''' Baseline device string. It is captured from the first non-empty DeviceData, replaced by
    ''' ResetControlDataDirty, written back by RestoreOldData, and handed to the validation helper.
    ''' </summary>
    Private _oldControlData As String = String.Empty
    ''' <summary>
    ''' Cleared by ResetControlDataDirty and RestoreOldData, set from outside through
    ''' SetControlDataDirty, and handed to the validation helper with the baseline.
    ''' </summary>
    Private _controlDataDirty As Boolean = False
    ''' <summary>
    ''' Set by KeyPress when a carriage return arrives and cleared on every KeyUp. EnterKeyPressed
    ''' therefore fires only when this control saw both the character and the key release, not a
    ''' KeyUp left over from a press elsewhere.
    ''' </summary>
    Private _enterKeyPressed As Boolean = False

#Region " Single Setting Custom Events"

    Public Event EnterKeyPressed As INumericControlEvents.EnterKeyPressedEventHandler Implements INumericControlEvents.EnterKeyPressed
    Public Event KeyDownError As INumericControlEvents.KeyDownErrorEventHandler Implements INumericControlEvents.KeyDownError
    Public Event SpinButtonChange As INumericControlEvents.SpinButtonChangeEventHandler Implements INumericControlEvents.SpinButtonChange
    Public Event SpinChangeValidating As INumericControlEvents.SpinChangeValidatingEventHandler Implements INumericControlEvents.SpinChangeValidating

    ''' <summary>
    ''' Friend raiser required by INumericControlEvents, so other code can raise
    ''' SpinChangeValidating on this control's behalf.
    ''' </summary>
    Friend Sub OnSpinChangeValidating(ByVal e As SpinChangeValidatingEventArgs) Implements INumericControlEvents.OnSpinChangeValidating
        RaiseEvent SpinChangeValidating(Me, e)
    End Sub
#End Region

#Region " Constructor / Initialization "
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region



#Region " Control Data "
    ''' <summary>
    ''' Returns whether or not the control data has been changed by the user.
    ''' </summary>
    Public ReadOnly Property ControlDataDirty As Boolean Implements IBaseTextBoxControl.ControlDataDirty
        Get
            ' If the text box is flagged with a different color meaning that it was changed then it no longer is dirty, even if it is changed back to original value.
            If Me.BackColor.Equals(Color.OrangeRed) Then
                ' An orange-red background overrides the flag, so the control reports clean even
                ' if the value was edited back or changed again.
                Return False
            End If

            Return _controlDataDirty
        End Get
    End Property

    ''' <summary>
    ''' Returns a string represnting the data to send to the device.
    ''' </summary>
    Public ReadOnly Property DataToSend As String Implements IBaseTextBoxControl.DataToSend
        Get
            ' Sends the raw DeviceData string rather than the displayed Text, so no scaling or
            ' unit conversion is undone here.
            Return DeviceData
        End Get
    End Property

    ''' <summary>
    ''' Resets the control data as not dirty.
    ''' </summary>
    Public Sub ResetControlDataDirty() Implements IBaseTextBoxControl.ResetControlDataDirty
        ' After this, RestoreOldData returns to the current data rather than to the first value
        ' ever loaded.
        _oldControlData = DeviceData
        _controlDataDirty = False
    End Sub

    ''' <summary>
    ''' Restores the control value from before the data was dirtied.
    ''' </summary>
    Public Sub RestoreOldData() Implements IBaseTextBoxControl.RestoreOldData
        DeviceData = _oldControlData
        ' Re-runs the formatting directly so Text matches the restored DeviceData.
        NumericTextBox_DeviceDataChanged()
        _controlDataDirty = False
    End Sub
#End Region

    Public Overrides Sub ValidateData(e As System.ComponentModel.CancelEventArgs)
        ' Base-class validation requests take the same path as the Validating event.
        NumericTextBox_Validating(Me, e)
    End Sub


    ''' <summary>
    ''' Shadows the base ReadOnly only to satisfy IBaseTextBoxControl; both accessors forward to the
    ''' base.
    ''' </summary>
    Public Overloads Property [ReadOnly] As Boolean Implements IBaseTextBoxControl.ReadOnly
        Get
            Return MyBase.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            MyBase.ReadOnly = value
        End Set
    End Property

    Private _columnNumber As Integer = 1
    <Category("Basler Properties")>
    <DefaultValue(1)>
    <Description("Column number the control is in.")>
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are clamped, so 0 or -3 are stored as 1.
            If value < 1 Then
                _columnNumber = 1
            Else
                _columnNumber = value
            End If
        End Set
    End Property
    <Browsable(False)>
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            Return False
        End Get
    End Property

    Private Sub NumericTextBox_DeviceDataChanged() Handles Me.DeviceDataChanged
        ' Nothing or empty DeviceData leaves both Text and the baseline untouched. A non-numeric
        ' string makes CDbl throw InvalidCastException.
        If Not IsNothing(DeviceData) AndAlso DeviceData <> String.Empty Then
            If DisplayUnitCollection Is Nothing OrElse DisplayUnitCollection.Length = 0 Then
                ' Example: DeviceData "1500" with DeviceScalingFactor 10 gives 150 before
                ' ConvertFromBaseUnits and formatting.
                Text = FormatUtils.Format(ConvertFromBaseUnits(CDbl(DeviceData) / DeviceScalingFactor), DeviceFormat, DeviceNumIncrement, DeviceScalingFactor)
            Else
                ' The selected unit's format wins only when it is non-empty; otherwise the code
                ' falls back to DeviceFormat, as in the no-units branch.
                If DisplayUnitCollection(SelectedDisplayUnitIndex).DisplayFormat <> String.Empty Then
                    Text = FormatUtils.Format(ConvertFromBaseUnits(CDbl(DeviceData) / DeviceScalingFactor), DisplayUnitCollection(SelectedDisplayUnitIndex).DisplayFormat, DeviceNumIncrement, DeviceScalingFactor)
                Else
                    Text = FormatUtils.Format(ConvertFromBaseUnits(CDbl(DeviceData) / DeviceScalingFactor), DeviceFormat, DeviceNumIncrement, DeviceScalingFactor)
                End If
            End If
            ' The baseline is captured only once, so later device updates do not move it until
            ' ResetControlDataDirty runs.
            If String.IsNullOrEmpty(_oldControlData) Then
                _oldControlData = DeviceData
            End If
        End If
    End Sub

    Private Sub NumericTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Arrow stepping needs a valid object, AllowUpDownArrows and an editable control.
        ' Otherwise the keys fall through to normal handling.
        If IsValidObject AndAlso AllowUpDownArrows AndAlso Not [ReadOnly] Then
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                Dim validatingArgs As New CancelEventArgs
                ' The current text is validated first. If validation cancels, KeyDownError is
                ' raised and the value is not stepped.
                NumericTextBox_Validating(sender, validatingArgs)
                If validatingArgs.Cancel Then
                    RaiseEvent KeyDownError(sender, e)
                Else
                    ' Up increments and Down decrements.
                    Dim increment As Boolean = CBool(IIf(e.KeyCode = Keys.Up, True, False))
                    ControlHelpers.NumericControlIncrement(Me, increment)
                    Me.Refresh()
                    ' Marking the key handled stops the default arrow behaviour after the step.
                    e.Handled = True
                    RaiseEvent SpinButtonChange(sender, New EventArgs)
                End If
            End If
        End If
    End Sub

    Private Sub NumericTextBox_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Enter Then
            If _enterKeyPressed Then
                RaiseEvent EnterKeyPressed(sender, e)
            End If
        End If
        _enterKeyPressed = False
    End Sub

    Private Sub NumericTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            _enterKeyPressed = True
        End If
    End Sub

    Private Sub NumericTextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Validating
        If IsValidObject Then
            Dim conversionSettings As New ControlHelpers.ConversionSettings(ConversionMultiplier, ConversionAdder, SpecialConversion, ConvertMinMaxValues)
            ' When IsValidObject is false, no check runs and e is never cancelled, so focus can
            ' always leave.
            ControlHelpers.NumericControlValidating(Me, e, _oldControlData, _controlDataDirty, ErrorType)
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag that determines whether the control data has been modified internally.
    ''' </summary>
    ''' <remarks>This method lets the Cluster and PresetSetting controls set the ControlDataDirty property on the contained controls</remarks>
    Friend Sub SetControlDataDirty(ByVal value As Boolean)
        ' Lets containing controls mark the data dirty without a user edit.
        _controlDataDirty = value
    End Sub
End Class
