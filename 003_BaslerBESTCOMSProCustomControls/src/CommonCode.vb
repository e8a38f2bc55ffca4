Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

''' <summary>
''' All members are Shared; the private constructor prevents instances.
''' </summary>
Public NotInheritable Class ControlHelpers

    Private Sub New()
        ' no instances of this
    End Sub

#Region "Delegates"
    ''' <summary>
    ''' Each signature matches its Set* method so that method can pass itself to Control.Invoke.
    ''' </summary>
    Private Delegate Sub SetControlEnabledStateDelegate(ByVal control As Control, ByVal state As Boolean)
    Private Delegate Sub SetControlTextDelegate(ByVal control As Control, ByVal test As String)
    Private Delegate Sub SetControlVisibleStateDelegate(ByVal control As Control, ByVal state As Boolean)
#End Region

    ''' <summary>
    ''' Reported through the errorType argument of NumericControlValidating.
    ''' </summary>
    Public Enum NumericErrorType
        NoErrors = 0
        OutOfRangeError
        NumIncrementError
    End Enum

    ''' <summary>
    ''' True only when data divided by numIncrement prints without the regional decimal separator.
    ''' Example: "1.5" / "0.5" = 3 gives True; "1.6" / "0.5" = 3.2 gives False. A non-numeric, zero
    ''' or negative increment always gives False; non-numeric data throws from CDbl.
    ''' </summary>
    Public Shared Function CheckNumIncrement(ByVal data As String, ByVal numIncrement As String) As Boolean
        Dim retval As Boolean = False

        Dim decimalSeperator As String
        decimalSeperator = FormatUtils.GetRegionalDecimalSeparator

        If IsNumeric(numIncrement) AndAlso CDbl(numIncrement) > 0 Then
            Dim div As String
            div = (CDbl(data) / CDbl(numIncrement)).ToString
            If div.IndexOf(decimalSeperator) = -1 Then
                retval = True
            Else
                retval = False
            End If
        End If
        Return retval
    End Function

    ' This structure is used as a convenience in situations where a bunch of conversion numbers need 
    ' to be passed back that belong together.
    Public Structure ConversionSettings
        Public ConversionMultiplier As Double
        Public ConversionAdder As Double
        Public SpecialConversion As INumericControl.SpecialConversionDelegate
        Public ConvertMinMaxValues As Boolean
        ''' <summary>
        ''' ConvertMinMaxValues is carried along only; the conversion functions do not read it.
        ''' </summary>
        Public Sub New(ByVal conversionMultiplier As Double, ByVal conversionAdder As Double, ByVal specialConversion As INumericControl.SpecialConversionDelegate, ByVal convertMinMaxValues As Boolean)
            Me.ConversionMultiplier = conversionMultiplier
            Me.ConversionAdder = conversionAdder
            Me.SpecialConversion = specialConversion
            Me.ConvertMinMaxValues = convertMinMaxValues
        End Sub
    End Structure

    Public Shared Function ConvertFromBaseUnits(ByVal controlName As String, ByVal data As Double, ByVal convSettings As ConversionSettings) As Double
        Return ConvertFromBaseUnits(controlName, data, convSettings.ConversionMultiplier, convSettings.ConversionAdder, convSettings.SpecialConversion)
    End Function

    ''' <summary>
    ''' Inverse of ConvertToBaseUnits: the special conversion runs before the linear step here and
    ''' after it there. Example with multiplier 2, adder 10: base 30 gives (30 - 10) / 2 = 10, and
    ''' 10 converts back to 10 * 2 + 10 = 30. A multiplier of 0 yields Infinity or NaN, not an
    ''' exception.
    ''' </summary>
    Public Shared Function ConvertFromBaseUnits(ByVal controlName As String, ByVal data As Double, ByVal conversionMultiplier As Double, ByVal conversionAdder As Double, Optional ByVal SpecialConversion As INumericControl.SpecialConversionDelegate = Nothing) As Double
        Dim retVal As Double = data
        ' Apply the special conversion first.
        If SpecialConversion IsNot Nothing Then
            Dim args As SpecialConversionEventArgs
            ' The second argument is True on this path and False in ConvertToBaseUnits.
            args = New SpecialConversionEventArgs(retVal, True)
            retVal = SpecialConversion.Invoke(controlName, args)
        End If
        ' ok, now convert the value (from base units to display units)
        retVal = retVal - conversionAdder
        retVal = retVal / conversionMultiplier
        Return retVal
    End Function

    Public Shared Function ConvertToBaseUnits(ByVal controlName As String, ByVal data As Double, ByVal convSettings As ConversionSettings) As Double
        Return ConvertToBaseUnits(controlName, data, convSettings.ConversionMultiplier, convSettings.ConversionAdder, convSettings.SpecialConversion)
    End Function

    Public Shared Function ConvertToBaseUnits(ByVal controlName As String, ByVal data As Double, ByVal conversionMultiplier As Double, ByVal conversionAdder As Double, Optional ByVal SpecialConversion As INumericControl.SpecialConversionDelegate = Nothing) As Double
        Dim retVal As Double = data

        '  convert the value to base units
        retVal = retVal * conversionMultiplier
        retVal = retVal + conversionAdder

        ' If we have a special conversion setup then apply it
        If SpecialConversion IsNot Nothing Then
            Dim args As SpecialConversionEventArgs
            args = New SpecialConversionEventArgs(retVal, False)
            retVal = SpecialConversion.Invoke(controlName, args)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Units are separated by "|" and their fields by ",", so no field can itself contain a comma.
    ''' A null or empty string returns Nothing, not an empty array.
    ''' </summary>
    Public Shared Function GetDisplayUnit(ByVal displayUnitField As String) As INumericControl.DisplayUnit()
        Dim retVal As INumericControl.DisplayUnit()
        If Not String.IsNullOrEmpty(displayUnitField) Then
            ' Split DisplayUnits up first
            Dim dispUnits() As String
            dispUnits = displayUnitField.Split("|"c)

            Dim unitArray() As String
            Dim aUnit As INumericControl.DisplayUnit
            ReDim retVal(dispUnits.Length - 1)
            Dim index As Integer = 0
            For Each unit As String In dispUnits
                ' Now for each display Unit split up the comma separated inner fields
                unitArray = unit.Split(","c)
                ' Six fields are taken as given; with five the last defaults to ""; anything else
                ' defaults the last two to "0" and "". Fewer than four fields throws
                ' IndexOutOfRangeException.
                If unitArray.Length = 6 Then
                    aUnit = New INumericControl.DisplayUnit(unitArray(0), unitArray(1), unitArray(2), unitArray(3), unitArray(4), unitArray(5))
                ElseIf unitArray.Length = 5 Then
                    aUnit = New INumericControl.DisplayUnit(unitArray(0), unitArray(1), unitArray(2), unitArray(3), unitArray(4), "")
                Else
                    aUnit = New INumericControl.DisplayUnit(unitArray(0), unitArray(1), unitArray(2), unitArray(3), "0", "")
                End If
                retVal(index) = aUnit
                index = index + 1
            Next
        Else
            retVal = Nothing
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Limits and step are brought to the same scale as currentValue by dividing by
    ''' DeviceScalingFactor. Example: DeviceNumMin "500" with scaling factor 1000 gives a limit of
    ''' 0.5.
    ''' </summary>
    Friend Shared Sub NumericControlIncrement(ByVal sender As INumericControl, ByVal isKeyUp As Boolean)
        With sender
            Dim convSettings As New ConversionSettings(.ConversionMultiplier, .ConversionAdder, .SpecialConversion, .ConvertMinMaxValues)
            Dim minLimit As Double
            Dim maxLimit As Double
            ' With ConvertMinMaxValues the scaled limits also pass through ConvertToBaseUnits and
            ' are rounded by a Format and CDbl round trip.
            If .ConvertMinMaxValues Then
                ' converts the limit to the displayed units
                minLimit = CDbl(FormatUtils.Format(ConvertToBaseUnits(sender.ControlName, (CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMin)) / .DeviceScalingFactor), convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
                maxLimit = CDbl(FormatUtils.Format(ConvertToBaseUnits(sender.ControlName, (CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMax)) / .DeviceScalingFactor), convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
            Else
                minLimit = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMin)) / .DeviceScalingFactor
                maxLimit = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMax)) / .DeviceScalingFactor
            End If
            Dim numIncrement As Double
            If IsNumeric(.DeviceNumIncrement) Then
                numIncrement = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumIncrement)) / .DeviceScalingFactor
            Else
                numIncrement = 0.0
            End If
            Dim currentValue As Double
            If .UseBaseDeviceUnitsOnly Then
                ' With UseBaseDeviceUnitsOnly the value comes from DeviceData, otherwise from
                ' Text; non-numeric Text throws from CDbl.
                currentValue = CDbl(.DeviceData) / .DeviceScalingFactor
            Else
                currentValue = CDbl(.Text)
            End If
            Dim increment As Double = FormatUtils.GetIncrementFromFormat(currentValue, .DeviceFormat, numIncrement, isKeyUp)
            If Not isKeyUp Then increment *= -1
            Dim newValue As Double = currentValue + increment
            ' Going below the minimum clamps to minLimit, except on a key-down step when zero is
            ' allowed and minLimit is positive, which jumps to 0. Example: min 5, step 1, zero
            ' allowed: 5 down gives 4, stored as 0; 0 up gives 1, clamped to 5.
            If newValue < minLimit Then
                ' out of range (assume that 0 is always a multiple of numIncrement, except on key down perform a straight rollover)
                If Not isKeyUp AndAlso .DeviceNumZeroAllowed AndAlso (minLimit > 0) Then
                    newValue = 0
                Else
                    newValue = minLimit
                End If
            ElseIf newValue > maxLimit Then
                ' out of range (assume that 0 is always a multiple of numIncrement, except on key up perform a straight rollover)
                If isKeyUp AndAlso .DeviceNumZeroAllowed AndAlso (maxLimit < 0) Then
                    newValue = 0
                Else
                    newValue = maxLimit
                End If
            End If
            Dim scEventArgs As New SpinChangeValidatingEventArgs
            scEventArgs.OriginalValue = currentValue
            scEventArgs.NewValue = newValue
            scEventArgs.NumIncrement = increment.ToString
            scEventArgs.Cancel = False
            ' A handler can set Cancel to leave DeviceData untouched; NumIncrement carries the
            ' signed step, negative on key down.
            If TypeOf sender Is INumericControlEvents Then
                DirectCast(sender, INumericControlEvents).OnSpinChangeValidating(scEventArgs)
            End If
            If Not scEventArgs.Cancel Then
                ' OK to run
                If .UseBaseDeviceUnitsOnly Then
                    ' Use simple scale conversion to change back to base units
                    If .DeviceScalingFactor = 1 Then
                        'Bug 6432 - If the scaling factor is 1, then do not change the deviceFormat, causes the value to come back as device #.###
                        .DeviceData = FormatUtils.Format(newValue, .DeviceFormat, increment)
                    Else
                        .DeviceData = (newValue * .DeviceScalingFactor).ToString
                    End If
                Else
                    ' Otherwise we need to do full conversion (convert to base units)
                    If .DeviceScalingFactor = 1 Then
                        'Bug 6432 - If the scaling factor is 1, then do not change the deviceFormat, causes the value to come back as device #.###
                        .DeviceData = FormatUtils.Format( _
                            ControlHelpers.ConvertToBaseUnits(sender.ControlName, newValue, convSettings), _
                            .DeviceFormat, increment)
                    Else
                        .DeviceData = (ControlHelpers.ConvertToBaseUnits(sender.ControlName, newValue, convSettings) * .DeviceScalingFactor).ToString
                    End If
                End If
                ' Only a NumericTextBox is marked dirty here; other INumericControl implementers
                ' are not.
                If TypeOf (sender) Is NumericTextBox Then
                    DirectCast(sender, NumericTextBox).SetControlDataDirty(True)
                End If
            End If
        End With
    End Sub

    Public Shared Sub SetControlEnabledState(ByVal control As Control, ByVal state As Boolean)
        ' The control could be created on a different thread than the UI thread.  If the calling thread is the UI thread, it invokes the method directly.
        ' Otherwise the method is invoked on the UI thread.
        If control.InvokeRequired Then
            control.Invoke(New SetControlEnabledStateDelegate(AddressOf SetControlEnabledState), control, state)
        Else
            'Control is on the UI thread, can set its enabled state directly.
            control.Enabled = state
        End If
    End Sub

    Public Shared Sub SetControlText(ByVal control As Control, ByVal text As String)
        ' The control could be created on a different thread than the UI thread.  If the calling thread is the UI thread, it invokes the method directly.
        ' Otherwise the method is invoked on the UI thread.
        If control.InvokeRequired Then
            control.Invoke(New SetControlTextDelegate(AddressOf SetControlText), control, text)
        Else
            ' Control is on the UI thread, can set its text directly.
            control.Text = text
        End If
    End Sub

    Public Shared Sub SetControlVisibleState(ByVal control As Control, ByVal state As Boolean)
        ' The control could be created on a different thread than the UI thread.  If the calling thread is the UI thread, it invokes the method directly.
        ' Otherwise the method is invoked on the UI thread.
        If control.InvokeRequired Then
            control.Invoke(New SetControlVisibleStateDelegate(AddressOf SetControlVisibleState), control, state)
        Else
            ' Control is on the UI thread, can set its visible state directly.
            control.Visible = state
        End If
    End Sub

    ''' <summary>
    ''' AllowNegativeSign is changed only when DeviceNumMin is numeric; otherwise it keeps its
    ''' previous value.
    ''' </summary>
    Friend Shared Sub SetAllowableCharacters(ByVal sender As INumericControl)
        Dim numc As INumericControl = sender
        With numc

            ' if we cannot parse the min. value as a number, then don't bother.
            If IsNumeric(.DeviceNumMin) Then

                Dim minValue As Double
                If .UseBaseDeviceUnitsOnly Then
                    ' convert from base units to display units
                    minValue = ControlHelpers.ConvertFromBaseUnits(sender.ControlName, CDbl(.DeviceNumMin), .ConversionMultiplier, .ConversionAdder, .SpecialConversion)
                Else
                    minValue = CDbl(.DeviceNumMin)
                End If

                ' If we have a negative minimum value, then allow negative sign.
                If minValue < 0 Then
                    .AllowNegativeSign = True
                Else
                    .AllowNegativeSign = False
                End If
            End If

            ' set the AllowDecimalPoint flag
            If IsNumeric(.DeviceNumIncrement) AndAlso CDbl(.DeviceNumIncrement) / .DeviceScalingFactor < 1 Then
                ' the numeric increment allows a decimal
                .AllowDecimalPoint = True
            ElseIf .DeviceFormat.StartsWith("R") Then
                ' the hidden num increment is less than 1
                .AllowDecimalPoint = True
            ElseIf .DeviceFormat.Contains("e") AndAlso .DeviceFormat.Contains(".") Then
                .AllowDecimalPoint = True
            Else
                ' If all else fails, don't allow a decimal.
                .AllowDecimalPoint = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' The unit's settings must be copied into sender before the conversion below, which reads them
    ''' back from sender. DeviceData itself is not changed; only Text is redrawn in the new unit.
    ''' newValue must be a valid index into DisplayUnitCollection.
    ''' </summary>
    Friend Shared Sub SelectedDisplayUnitIndexChanged(ByVal sender As INumericControl, ByVal newValue As Integer)
        ' Refer to the element in the collection directly rather than to a copy of the structure
        With sender.DisplayUnitCollection(newValue)
            sender.ConversionMultiplier = CDbl(FormatUtils.SetDecimalSeparator(.ConversionMultiplier))
            sender.ConversionAdder = CDbl(FormatUtils.SetDecimalSeparator(.ConversionAdder))
            sender.Unit = .Unit
            sender.SetUseSpecialConversion(.UseSpecialConversion)
            sender.ConvertMinMaxValues = .ConvertMinMaxValues
        End With

        ' Get the value from the database and scale it correctly
        ' The text box will represent it in the correct device format
        Dim dispValue As Double
        dispValue = ConvertFromBaseUnits(sender.ControlName, _
                                         CDbl(FormatUtils.SetDecimalSeparator(sender.DeviceData)), _
                                          sender.ConversionMultiplier, _
                                          sender.ConversionAdder, _
                                          sender.SpecialConversion)

        ' Display as text in our new units
        sender.Text = FormatUtils.Format(dispValue, sender.DeviceFormat, sender.DeviceNumIncrement, sender.DeviceScalingFactor)
    End Sub

    Friend Shared Sub NumericControlKeyPress(ByVal sender As INumericControl, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Use the regional decimal separator.
        Dim decimalSeparator As String
        decimalSeparator = FormatUtils.GetRegionalDecimalSeparator

        Dim tbText As String = sender.Text
        ' When the whole text is selected the next key replaces it, so it is checked as if the
        ' field were empty.
        If sender.SelectedText = tbText Then tbText = String.Empty
        ' The separator is accepted only once per field.
        If sender.AllowDecimalPoint And (e.KeyChar = decimalSeparator) And (tbText.IndexOf(decimalSeparator) = -1) Then
            ' it's an allowed decimal, and there isn't one in the text, and it's the "correct" separator
            '   OK
        ElseIf (Char.IsDigit(e.KeyChar)) Or (Char.IsControl(e.KeyChar)) Then
            ' it's a digit or a control, that's fine. But if it's ENTER, mark handled to stop Windows beep.
            If e.KeyChar = vbCr Then
                e.Handled = True
            End If
        ElseIf sender.AllowNegativeSign And (e.KeyChar = "-") And (tbText = String.Empty) Then
            ' nope, this is a "-" sign, and the field is empty, and negative signs are allowed, so it's OK
        Else
            e.Handled = True
        End If
    End Sub

    Friend Shared Sub NumericControlValidating(ByVal sender As INumericControl, ByVal e As System.ComponentModel.CancelEventArgs, ByVal oldControlData As String, ByRef controlDataDirty As Boolean, ByRef errorType As NumericErrorType)
        With sender
            'they managed to clear out the text box before leaving, make it zero.
            If Not IsNumeric(.Text) Then .Text = "0"

            Dim dispValue As Double
            Dim convSettings As New ConversionSettings(.ConversionMultiplier, .ConversionAdder, .SpecialConversion, .ConvertMinMaxValues)

            Try
                If .UseBaseDeviceUnitsOnly Then
                    ' for debug purposes, dispValue is the textbox entry in display units.
                    dispValue = CDbl(FormatUtils.Format(ControlHelpers.ConvertToBaseUnits(sender.ControlName, CDbl(.Text), convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
                Else
                    ' textbox is reported in base units.
                    dispValue = CDbl(FormatUtils.Format(CDbl(.Text), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
                End If
            Catch ex As Exception
                ' A conversion or formatting failure cancels the exit but leaves errorType and
                ' controlDataDirty as they were.
                e.Cancel = True
                Return
            End Try

            ' Checks to make sure that the values are within Min and Max values.
            Dim minValue As Double
            Dim maxValue As Double
            If .ConvertMinMaxValues Then
                ' converts the limit to the displayed units
                minValue = CDbl(FormatUtils.Format(ControlHelpers.ConvertToBaseUnits(sender.ControlName, (CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMin)) / .DeviceScalingFactor), convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
                maxValue = CDbl(FormatUtils.Format(ControlHelpers.ConvertToBaseUnits(sender.ControlName, (CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMax)) / .DeviceScalingFactor), convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor))
            Else
                minValue = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMin)) / .DeviceScalingFactor
                maxValue = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumMax)) / .DeviceScalingFactor
            End If

            'Get numIncrement
            Dim numIncrement As Double
            If IsNumeric(.DeviceNumIncrement) Then
                numIncrement = CDbl(FormatUtils.SetDecimalSeparator(.DeviceNumIncrement)) / .DeviceScalingFactor
            Else
                numIncrement = 0.0
            End If

            Dim numIncrementString As String = FormatUtils.GetIncrementFromFormat(dispValue, .DeviceFormat, numIncrement, False).ToString

            ' Tests for 0, so that 0 is always selectable.
            If (dispValue = 0) And .DeviceNumZeroAllowed = True Then
                .DeviceData = "0"
                errorType = NumericErrorType.NoErrors
                ' controlDataDirty is only ever set to True here; clearing it is left to the
                ' caller.
                If CDbl(.DeviceData) <> CDbl(oldControlData) Then
                    controlDataDirty = True
                End If
            ElseIf (minValue <= dispValue) AndAlso (maxValue >= dispValue) Then
                errorType = NumericErrorType.NoErrors
                If .UseBaseDeviceUnitsOnly Then
                    ' Simple base unit conversion (for display format '0.00#_')
                    If .DeviceScalingFactor = 1 Then
                        .DeviceData = FormatUtils.Format(dispValue, .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor)
                    Else
                        .DeviceData = (dispValue * .DeviceScalingFactor).ToString
                    End If
                Else
                    ' Full conversion (for display format '0.00#ms')
                    If .DeviceScalingFactor = 1 Then
                        .DeviceData = FormatUtils.Format(ControlHelpers.ConvertToBaseUnits(sender.ControlName, dispValue, convSettings), .DeviceFormat, .DeviceNumIncrement, .DeviceScalingFactor)
                    Else
                        .DeviceData = (ControlHelpers.ConvertToBaseUnits(sender.ControlName, dispValue, convSettings) * .DeviceScalingFactor).ToString
                    End If
                End If

                ' DeviceData is already assigned at this point, so it holds the entered value even
                ' when NumIncrementError is reported and the exit is cancelled.
                If ControlHelpers.CheckNumIncrement(.DeviceData, numIncrementString) Then
                    If (CDbl(.DeviceData) <> CDbl(oldControlData)) Then
                        controlDataDirty = True
                    End If
                Else
                    'value is not a multiple of the numincrement
                    errorType = NumericErrorType.NumIncrementError
                    e.Cancel = True
                End If
            Else
                'value is not within the acceptable range
                errorType = NumericErrorType.OutOfRangeError
                e.Cancel = True
            End If
        End With

    End Sub

    Friend Shared Function CheckTestKeyPresses(ByVal e As KeyEventArgs) As IControlTesting.KeyUpTestOptions
        CheckTestKeyPresses = IControlTesting.KeyUpTestOptions.Unknown
        ' e.Control ignores other modifiers, so Ctrl+Shift+T also matches. Any other key gives
        ' Unknown.
        If (e.KeyCode = Keys.T) AndAlso (e.Control) Then
            Return (IControlTesting.KeyUpTestOptions.Control_T)
        ElseIf ((e.KeyCode = Keys.OemQuestion) AndAlso (e.Control)) Then
            Return (IControlTesting.KeyUpTestOptions.Control_Question)
        End If
    End Function


End Class


Public Class LEDState

    Private _startColor As Color
    Private _endColor As Color
    Private _colorScheme As LEDState.ColorScheme

    Public Enum ColorScheme
        Custom
        Gray
        Green
        Red
        Blue
        Yellow
        ' ECM2 (011) names the blue scheme LEDBlue.
        LEDBlue = Blue
    End Enum

    Public Structure ColorSchemeNames
        Public Count As Integer
        Public Const Custom As String = "Custom"
        Public Const Gray As String = "Gray"
        Public Const Green As String = "Green"
        Public Const Red As String = "Red"
        Public Const Blue As String = "Blue"
        Public Const Yellow As String = "Yellow"
    End Structure

    Public Sub SetColorScheme(ByVal setColor As String)

        Select Case setColor
            Case ColorSchemeNames.Custom
                'leds should be outlined in black when custom colors are to be used.
                _startColor = Color.White
                _endColor = Color.Black
            Case ColorSchemeNames.Gray
                _startColor = Color.FromArgb(224, 224, 224)
                _endColor = Color.Silver
            Case ColorSchemeNames.Green
                _startColor = Color.GreenYellow
                _endColor = Color.Lime
            Case ColorSchemeNames.Red
                _startColor = Color.LightSalmon
                _endColor = Color.Red
            Case ColorSchemeNames.Blue
                _startColor = Color.Lavender
                _endColor = Color.DarkBlue
            Case ColorSchemeNames.Yellow
                'not too bright, you still want to be able to read the letters.
                _startColor = Color.LightYellow
                _endColor = Color.Gold
            ' An unknown name leaves both colours unchanged.
            Case Else
                'selected an illegal color scheme, don't do anything.
        End Select
    End Sub

    <System.ComponentModel.Category("Color Scheme")> _
    <System.ComponentModel.Description("")> _
    Public Property LEDColor() As ColorScheme
        Get
            Return (_colorScheme)
        End Get
        Set(ByVal value As ColorScheme)
            ' value.ToString matches the ColorSchemeNames constants only because they spell the
            ' enum member names. Assigning LEDColor, even Custom, overwrites any StartColor and
            ' EndColor set before it.
            SetColorScheme(value.ToString)
            _colorScheme = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom Colors")> _
    <System.ComponentModel.Description("")> _
    Public Property StartColor() As Color
        Get
            Return (_startColor)
        End Get
        Set(ByVal value As Color)
            'setting a color here switches to the custom color scheme
            _startColor = value
            _colorScheme = ColorScheme.Custom
        End Set
    End Property

    <System.ComponentModel.Category("Custom Colors")> _
    <System.ComponentModel.Description("")> _
    Public Property EndColor() As Color
        Get
            Return (_endColor)
        End Get
        Set(ByVal value As Color)
            'setting a color here switches to the custom color scheme
            _endColor = value
            _colorScheme = ColorScheme.Custom
        End Set
    End Property

End Class

Namespace SmartTagDesigners

    Public Class DesignerActionListCreator(Of DesignerActionList_Class As DesignerActionList)

        Private m_ActionLists As DesignerActionListCollection

        ''' <summary>
        ''' Get an action list collection, dynamically instantiating it if necessary
        ''' </summary>
        Public Function GetActionListCollection(ByVal component As IComponent) As DesignerActionListCollection
            ' The collection is built once per creator and later calls ignore component.
            ' DesignerActionList_Class needs a public constructor taking the component. If
            ' creation throws, an empty collection is kept and creation is never retried.
            If m_ActionLists Is Nothing Then
                Try
                    m_ActionLists = New DesignerActionListCollection()
                    Dim anActionList As Object = Activator.CreateInstance(GetType(DesignerActionList_Class), component)
                    m_ActionLists.Add(DirectCast(anActionList, DesignerActionList_Class))
                Catch
                    'Eat for now.
                End Try
            End If
            Return m_ActionLists
        End Function

    End Class

    <System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
    Public Class SmartTagComponentDesigner(Of DesignerActionList_Class As DesignerActionList)
        Inherits ComponentDesigner

        ''' <summary>
        ''' Implements the ActionLists property.
        ''' </summary>
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                Return (m_ActionListCreator.GetActionListCollection(Me.Component))
            End Get
        End Property

        Private m_ActionListCreator As DesignerActionListCreator(Of DesignerActionList_Class)

        ''' <summary>
        ''' Create a new SmartTagComponentDesigner
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Each designer owns its own creator, so the action list is tied to this designer's
            ' component.
            m_ActionListCreator = New DesignerActionListCreator(Of DesignerActionList_Class)
        End Sub

    End Class

    <System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
    Public Class SmartTagControlDesigner(Of DesignerActionList_Class As DesignerActionList)
        Inherits ControlDesigner

        ''' <summary>
        ''' Implements the ActionLists property.
        ''' </summary>
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                Return (m_ActionListCreator.GetActionListCollection(Me.Component))
            End Get
        End Property

        Private m_ActionListCreator As DesignerActionListCreator(Of DesignerActionList_Class)

        ''' <summary>
        ''' Create a new SmartTagControlDesigner
        ''' </summary>
        Public Sub New()
            MyBase.New()
            m_ActionListCreator = New DesignerActionListCreator(Of DesignerActionList_Class)
        End Sub

    End Class

    <System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
    Public Class SmartTagScrollableControlDesigner(Of DesignerActionList_Class As DesignerActionList)
        Inherits ScrollableControlDesigner

        ''' <summary>
        ''' Implements the ActionLists property.
        ''' </summary>
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                Return (m_ActionListCreator.GetActionListCollection(Me.Component))
            End Get
        End Property

        Private m_ActionListCreator As DesignerActionListCreator(Of DesignerActionList_Class)

        ''' <summary>
        ''' Create a new SmartTagScrollableControlDesigner
        ''' </summary>
        Public Sub New()
            MyBase.New()
            m_ActionListCreator = New DesignerActionListCreator(Of DesignerActionList_Class)
        End Sub

    End Class

End Namespace
