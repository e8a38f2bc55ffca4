' Edits a four-part IPv4 address through four numeric boxes, each limited to 0–255, and keeps the
' whole address in an IPAddress field whose bytes run in reverse of the dotted text. Values come
' in through DeviceData or IP_Address, which refresh the boxes and the comparison baseline. Edits
' come back through each box's Validating handler, which rebuilds the address from all four texts
' and compares it with the baseline. On a change it stores a numeric value to send and raises the
' dirty flag. Callers read ControlDataDirty and DataToSend, then call ResetControlDataDirty to
' make the current address the new baseline, while errors recorded on each box steer focus and
' validation back to the first box in error.
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' <summary>
''' This control allows for the adjustment and display of values for the
''' Ethernet Addresses.
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class IpAddressControl
    Inherits System.Windows.Forms.UserControl
    Implements ICompatibilityControl, IColumnControl, IControlTesting

#Region " Constants "

    ''' <summary>
    ''' Limits, step and format are strings because the boxes' Device properties take text; they are
    ''' parsed with CInt and CDbl when a box is validated or spun.
    ''' </summary>
    Public Const IP_ADDR_MIN As String = "0"
    Public Const IP_ADDR_MAX As String = "255"
    Public Const IP_ADDR_INC As String = "1"
    Public Const IP_ADDR_FORMAT As String = "#0"

#End Region

#Region " Variables "

    'Control Variables
    Private _oldControlData As Net.IPAddress = New Net.IPAddress(0)
    ''' <summary>
    ''' Set when a validated address differs from the baseline; only ResetControlDataDirty sets it
    ''' back to False, so it stays True even if the user later types the old value back.
    ''' </summary>
    Private _controlDataDirty As Boolean
    ''' <summary>
    ''' Numeric form of the address, captured when the dirty flag is raised and taken from
    ''' BinaryUtils' conversion of the address bytes.
    ''' </summary>
    Private _dataToSend As UInt32
    ''' <summary>
    ''' Set by KeyPress when Enter is typed and cleared by every KeyUp, so EnterKeyPressed fires
    ''' only when the Enter KeyUp follows an Enter KeyPress in this control or one of its boxes.
    ''' </summary>
    Private _enterKeyPressed As Boolean = False
    ''' <summary>
    ''' Mirrors the property and, together with IsValidObject, gates arrow-key spinning in
    ''' uiIP_KeyDown.
    ''' </summary>
    Private _allowUpDownArrows As Boolean

    'Basler Device
    Private _deviceData As New Net.IPAddress(0)

    Private _errorType As ControlHelpers.NumericErrorType
    ''' <summary>
    ''' Also gates arrow-key spinning; the setter copies it to all four boxes.
    ''' </summary>
    Private _isValidObject As Boolean = False

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised from the KeyUp handler, with either a box or the control itself as sender.
    ''' </summary>
    Public Event EnterKeyPressed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SectionValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    ''' <summary>
    ''' Raised after every box validation, successful or not, with the same CancelEventArgs, so
    ''' listeners can read Cancel to learn the outcome.
    ''' </summary>
    Public Event SectionValidated(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    ''' <summary>
    ''' Raised after an arrow key has changed a box's value and the box has been redrawn.
    ''' </summary>
    Public Event SpinButtonChange(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Gives every box the same 0–255 range, whole-number format, step of 1 and no special zero
    ''' case, so arrow spinning clamps straight to the limits.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        uiIP1.DeviceNumMax = IP_ADDR_MAX
        uiIP2.DeviceNumMax = IP_ADDR_MAX
        uiIP3.DeviceNumMax = IP_ADDR_MAX
        uiIP4.DeviceNumMax = IP_ADDR_MAX

        uiIP1.DeviceNumMin = IP_ADDR_MIN
        uiIP2.DeviceNumMin = IP_ADDR_MIN
        uiIP3.DeviceNumMin = IP_ADDR_MIN
        uiIP4.DeviceNumMin = IP_ADDR_MIN

        uiIP1.DeviceFormat = IP_ADDR_FORMAT
        uiIP2.DeviceFormat = IP_ADDR_FORMAT
        uiIP3.DeviceFormat = IP_ADDR_FORMAT
        uiIP4.DeviceFormat = IP_ADDR_FORMAT

        uiIP1.DeviceNumIncrement = IP_ADDR_INC
        uiIP2.DeviceNumIncrement = IP_ADDR_INC
        uiIP3.DeviceNumIncrement = IP_ADDR_INC
        uiIP4.DeviceNumIncrement = IP_ADDR_INC

        uiIP1.DeviceNumZeroAllowed = False
        uiIP2.DeviceNumZeroAllowed = False
        uiIP3.DeviceNumZeroAllowed = False
        uiIP4.DeviceNumZeroAllowed = False

    End Sub

#End Region

#Region " Compatibility Control "
    ''' <summary>
    ''' Is handed the base class's enabled-change handlers; the overrides below forward to it
    ''' instead of calling the base directly, and it sets Enabled back through its SetEnabled event.
    ''' </summary>
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)
    <System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue(True)> _
    Public Property IsCompatible() As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property


    ' Note: If you make changes to these empty methods, the changes will be overridden if you re-generate these methods using the Compatibility Control Generator Tool. 
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnEnabledChanged(e, Enabled)
    End Sub
    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    ''' <summary>
    ''' Applies the helper's enabled decision to this control.
    ''' </summary>
    Private Sub _compatibilityHelper_SetEnabled(ByVal enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        Me.Enabled = enabled
    End Sub

#End Region

#Region " Properties "

    Public Event KeysPressedForTesting As IControlTesting.KeysPressedForTestingEventHandler Implements IControlTesting.KeysPressedForTesting

    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Set to True to allow the use of the Up and Down arrow keys to change the value."), System.ComponentModel.DefaultValue(False), System.ComponentModel.Category("Basler Properties")> _
    Public Property AllowUpDownArrows() As Boolean
        Get
            Return _allowUpDownArrows
        End Get
        Set(ByVal value As Boolean)
            ' The local copy is what uiIP_KeyDown checks; each box also receives the value.
            _allowUpDownArrows = value
            uiIP1.AllowUpDownArrows = value
            uiIP2.AllowUpDownArrows = value
            uiIP3.AllowUpDownArrows = value
            uiIP4.AllowUpDownArrows = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), Description("Sets or retrieves the data for the device.")> _
    Public Property DeviceData() As String
        Get
            ' Returns the address bytes converted to an unsigned 32-bit number by BinaryUtils, as
            ' decimal text.
            Return Utilities.BinaryUtils.ByteArrayToUInt32(_deviceData.GetAddressBytes()).ToString
        End Get
        Set(ByVal Value As String)
            ' The text is parsed as Int64 and used as the address value, lowest byte going to the
            ' fourth box; for example 3232235786 shows as 192.168.1.10. Non-numeric text makes
            ' Convert.ToInt64 throw, and the IPAddress constructor throws for values outside 0 to
            ' 4294967295.
            _deviceData = New Net.IPAddress(Convert.ToInt64(Value))
            ' Refreshing the boxes also resets the baseline, so a value loaded this way never
            ' counts as a user change.
            DeviceDataChanged()
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Returns the type of error, NoErrors if there were no errors.")> _
    Public ReadOnly Property GetErrorType() As ControlHelpers.NumericErrorType
        Get
            Return _errorType
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Returns true if the object was setup correctly.")> _
    Public Property IsValidObject() As Boolean
        Get
            Return _isValidObject
        End Get
        Set(ByVal Value As Boolean)
            _isValidObject = Value
            uiIP1.IsValidObject = Value
            uiIP2.IsValidObject = Value
            uiIP3.IsValidObject = Value
            uiIP4.IsValidObject = Value
        End Set
    End Property

    Public ReadOnly Property ControlDataDirty() As Boolean
        Get
            If BackColor.Equals(Color.OrangeRed) Then
                'control is incompatible, don't send data
                Return False
            Else
                Return _controlDataDirty
            End If
        End Get
    End Property

    Public ReadOnly Property DataToSend() As String
        Get
            ' Not recomputed when read: it holds whatever was captured at the last detected
            ' change.
            Return _dataToSend.ToString
        End Get
    End Property

    Public ReadOnly Property IPAddressText() As String
        Get
            ' Built from the boxes' current text, so it can show edits not yet validated into the
            ' address.
            Return String.Format("{0}.{1}.{2}.{3}", uiIP1.Text, uiIP2.Text, uiIP3.Text, uiIP4.Text)
        End Get
    End Property

    Public Property IP_Address() As Net.IPAddress
        Get
            Dim myBytes As Byte() = _deviceData.GetAddressBytes()
            Dim myNewBytes(3) As Byte

            For i As Int32 = 0 To 3
                myNewBytes(i) = myBytes(myBytes.Length - 1 - i)
            Next i

            Return New Net.IPAddress(myNewBytes)
        End Get
        Set(ByVal value As Net.IPAddress)
            ' Takes the last four bytes of the given address in reverse order, turning normal
            ' order into the stored order; an IPv4 address supplies exactly four.
            Dim myBytes As Byte() = value.GetAddressBytes()
            Dim myNewBytes(3) As Byte

            For i As Int32 = 0 To 3
                myNewBytes(i) = myBytes(myBytes.Length - 1 - i)
            Next i

            _deviceData = (New Net.IPAddress(myNewBytes))
            DeviceDataChanged()
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' This method sets the control data dirty flag
    ''' to False and sets the control's olddata to current data
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub ResetControlDataDirty()

        ' Makes the current address the baseline that later validations compare against.
        _oldControlData = _deviceData
        _controlDataDirty = False
    End Sub

    Public Sub RestoreOldData()
        ' Only the box texts change; _deviceData and the dirty flag stay as they are until a box
        ' validates and SetDeviceData reads the texts back.
        uiIP1.Text = _oldControlData.GetAddressBytes()(3).ToString()
        uiIP2.Text = _oldControlData.GetAddressBytes()(2).ToString()
        uiIP3.Text = _oldControlData.GetAddressBytes()(1).ToString()
        uiIP4.Text = _oldControlData.GetAddressBytes()(0).ToString()
    End Sub

#End Region

#Region " Subs "


    Private Sub IPAddressControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, uiIP1.KeyUp, uiIP2.KeyUp, uiIP3.KeyUp, uiIP4.KeyUp

        If e.KeyCode = Keys.Enter AndAlso _enterKeyPressed Then
            RaiseEvent EnterKeyPressed(sender, e)
        End If

        ' Each KeyUp is also checked for the key combinations used in testing and, when one
        ' matches, reported through KeysPressedForTesting.
        Dim knownKey As IControlTesting.KeyUpTestOptions = ControlHelpers.CheckTestKeyPresses(e)
        If knownKey <> IControlTesting.KeyUpTestOptions.None Then
            RaiseEvent KeysPressedForTesting(knownKey)
        End If

        _enterKeyPressed = False

    End Sub

    Private Sub IPAddressControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, uiIP1.KeyPress, uiIP2.KeyPress, uiIP3.KeyPress, uiIP4.KeyPress
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            _enterKeyPressed = True
        End If
    End Sub

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' This will validate all the Text boxes, and if there were no errors,
    ''' during validation, then it will set the dirty bit of the control.
    ''' </summary>
    ''' <remarks>
    ''' If there is an error in validation it causes focus to be set on the first 
    ''' box with a text box in error condition.
    ''' </remarks>
    ''' ------------------------------------------------------------------------------
    Private Sub IPAddressControl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating

        ' If the validation is canceled, check if the error type
        ' condition has been set and if so, then set the focus to
        ' the text box with the error.
        If uiIP1.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            ' Boxes are checked in order 1 to 4 and only the first one in error gets focus;
            ' cancelling keeps focus inside this control.
            e.Cancel = True
            uiIP1.Focus()
            Exit Sub
        Else
            If uiIP2.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
                e.Cancel = True
                uiIP2.Focus()
                Exit Sub
            Else
                If uiIP3.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
                    e.Cancel = True
                    uiIP3.Focus()
                    Exit Sub
                Else
                    If uiIP4.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
                        e.Cancel = True
                        uiIP4.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If


        ' IPAddress.Equals compares address values, so rebuilding the same address does not mark
        ' the control dirty.
        If Not _deviceData.Equals(_oldControlData) Then
            'Set the value to send to the device
            _dataToSend = Utilities.BinaryUtils.ByteArrayToUInt32(_deviceData.GetAddressBytes())
            _controlDataDirty = True
        End If

    End Sub


    ''' <summary>
    ''' This is called when the device data is set (from the PRS object, not when it's validated by the control).
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeviceDataChanged()
        ' Byte 3 of the stored address is the first octet, so the boxes fill in reverse byte
        ' order.
        uiIP1.Text = _deviceData.GetAddressBytes()(3).ToString
        uiIP2.Text = _deviceData.GetAddressBytes()(2).ToString
        uiIP3.Text = _deviceData.GetAddressBytes()(1).ToString
        uiIP4.Text = _deviceData.GetAddressBytes()(0).ToString

        ' Loaded data becomes the new baseline directly.
        _oldControlData = _deviceData
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This verifies the Text boxes.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub uiIP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiIP4.Validating, uiIP3.Validating, uiIP2.Validating, uiIP1.Validating

        ' All four boxes share this handler; sender identifies the box being left.
        Dim myCastSender As IpNumericTextBox = CType(sender, IpNumericTextBox)
        Dim theText As String = myCastSender.Text
        If Not IsNumeric(theText) Then
            ' An empty or non-numeric box is treated as 0 instead of failing.
            theText = "0"
        End If

        Dim theValue As Double
        Try
            theValue = CDbl(theText)
        Catch ex As Exception
            ' If the text still cannot become a Double, leaving the box is cancelled and listeners
            ' are told.
            e.Cancel = True
            RaiseEvent SectionValidated(Me, e)
            Exit Sub
        End Try

        ' With the 0 and 255 limits set in the constructor, 255 passes and 256 is marked
        ' OutOfRangeError.
        If CInt(myCastSender.DeviceNumMin) <= theValue And CInt(myCastSender.DeviceNumMax) >= theValue Then
            myCastSender.GetErrorType = ControlHelpers.NumericErrorType.NoErrors
            ' The box's data is set from the text and written back, so the box shows its stored
            ' form before the whole address is rebuilt from all four texts.
            myCastSender.DeviceData = theText
            myCastSender.Text = myCastSender.DeviceData
            SetDeviceData()

            If Not _deviceData.Equals(_oldControlData) Then
                'Set the value to send to the device
                _dataToSend = Utilities.BinaryUtils.ByteArrayToUInt32(_deviceData.GetAddressBytes())
                _controlDataDirty = True
            End If

            RaiseEvent SectionValidated(Me, e)
            ' The whole-control check runs with the same arguments, so if a different box is still
            ' in error, leaving this one is cancelled too and focus moves to that box.
            IPAddressControl_Validating(Me, e)
        Else
            myCastSender.GetErrorType = ControlHelpers.NumericErrorType.OutOfRangeError
            ' The error stays recorded on the box, and GotFocus, uiIP1_Enter and the control's
            ' Validating use it to send focus back here.
            e.Cancel = True
            RaiseEvent SectionValidated(Me, e)
        End If

    End Sub

    Private Sub uiIP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiIP4.KeyDown, uiIP3.KeyDown, uiIP2.KeyDown, uiIP1.KeyDown
        If _isValidObject Then
            If _allowUpDownArrows Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                    ' Validating first, with throwaway arguments, brings the box's data and the
                    ' address up to date with any typed text; its Cancel result is ignored.
                    uiIP_Validating(sender, New CancelEventArgs)

                    Dim myCastSender As IpNumericTextBox = sender
                    ' Formatting 1.1 yields the current culture's decimal separator, which
                    ' replaces the '.' in the string limits so CDbl parses them under any culture.
                    Dim theSeparator As Char = Format(1.1, "0.0")(1)

                    Dim theMin As Double = CDbl(myCastSender.DeviceNumMin.Replace(".", theSeparator))
                    Dim theMax As Double = CDbl(myCastSender.DeviceNumMax.Replace(".", theSeparator))
                    Dim theIncrement As Double = CDbl(myCastSender.DeviceNumIncrement.Replace(".", theSeparator))
                    Dim theUp As Boolean = IIf(e.KeyCode = Keys.Up, True, False)
                    ' GetIncrementFromFormat gives the step size for the current value and format;
                    ' the sign for Down is applied below.
                    Dim theNumber As Double = Utilities.FormatUtils.GetIncrementFromFormat(CDbl(myCastSender.DeviceData), myCastSender.DeviceFormat, theIncrement, theUp)

                    Dim theOriginalData As Double = CDbl(myCastSender.DeviceData)
                    If e.KeyCode = Keys.Down Then
                        theNumber = theNumber * -1
                    End If

                    Dim theNewValue As Double = theOriginalData + theNumber

                    ' Results past a limit clamp to it: with a step of 1, Up from 255 gives 256
                    ' and stores 255, and Down from 0 gives -1 and stores 0, because zero is not
                    ' specially allowed for these boxes.
                    If theNewValue < theMin Then
                        If e.KeyCode = Keys.Down AndAlso myCastSender.DeviceNumZeroAllowed AndAlso theMin > 0.0R Then
                            myCastSender.DeviceData = "0"
                        Else
                            myCastSender.DeviceData = theMin.ToString
                        End If
                    ElseIf theNewValue > theMax Then
                        If e.KeyCode = Keys.Up AndAlso myCastSender.DeviceNumZeroAllowed AndAlso theMax < 0.0R Then
                            myCastSender.DeviceData = "0"
                        Else
                            myCastSender.DeviceData = theMax.ToString
                        End If
                    Else
                        myCastSender.DeviceData = theNewValue.ToString
                    End If

                    ' The new value is shown, but the address is not rebuilt here; that happens
                    ' when the box next validates.
                    myCastSender.Text = myCastSender.DeviceData

                    myCastSender.Refresh()
                    Me.Refresh()
                    ' Marks the key as handled so it gets no further processing.
                    e.Handled = True

                    'call an event that the device value has been changed
                    ' Raised after the new text has been shown and refreshed.
                    RaiseEvent SpinButtonChange(sender, New EventArgs)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Eventhandler for the GotFocus event of the control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IpAddressControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        'check for validation errors in any of the other controls
        '  and should one be found, switch the focus to it
        If uiIP1.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP1.Focus()
            Exit Sub
        ElseIf uiIP2.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP2.Focus()
            Exit Sub
        ElseIf uiIP3.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP3.Focus()
            Exit Sub
        ElseIf uiIP4.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP4.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Eventhandler for uiIP1.Enter event, since it is now the control that receives 
    ''' the focus.
    ''' 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiIP1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiIP1.Enter

        'check for validation errors in any of the other controls
        '  and should one be found, switch the focus to it
        If uiIP1.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            ' uiIP1 is the first box reached when focus enters, so the redirect check is repeated
            ' here; when uiIP1 itself is in error it simply keeps focus.
            uiIP1.Focus()
            Exit Sub
        ElseIf uiIP2.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP2.Focus()
            Exit Sub
        ElseIf uiIP3.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP3.Focus()
            Exit Sub
        ElseIf uiIP4.GetErrorType <> ControlHelpers.NumericErrorType.NoErrors Then
            uiIP4.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' This will set the device data based on the new value.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDeviceData()

        Dim tmpData As Int64
        tmpData += ConvertTextToInt(uiIP4)
        tmpData += 256 * ConvertTextToInt(uiIP3)
        tmpData += CLng((256 ^ 2) * ConvertTextToInt(uiIP2))

        tmpData += CLng((256 ^ 3) * ConvertTextToInt(uiIP1))

        _deviceData = New Net.IPAddress(tmpData)

    End Sub

    ''' <summary>
    ''' Simple utility to take the text of a box and convert it. If the text is not
    ''' numeric, it returns 0.
    ''' </summary>
    ''' <param name="ctl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertTextToInt(ByVal ctl As Control) As Integer

        ' CInt rounds a fractional entry, so 12.7 counts as 13 here; non-numeric text counts as 0.
        Dim theReturnValue As Integer
        If IsNumeric(ctl.Text) Then
            theReturnValue = CInt(ctl.Text)
        Else
            theReturnValue = 0
        End If

        Return theReturnValue

    End Function

#End Region

#Region " Implements IColumnControl "
    <System.ComponentModel.Category("Basler Properties"), System.ComponentModel.Description("Column number the control is in."), System.ComponentModel.DefaultValue(1)> _
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal value As Integer)
            ' Column numbers below 1 are raised to 1.
            If value < 1 Then
                _columnNumber = 1
            Else
                _columnNumber = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts at 1 to match the DefaultValue attribute.
    ''' </summary>
    Private _columnNumber As Integer = 1

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' Always reports that space beside the control is needed for an error provider.
            Return True
        End Get
    End Property
#End Region

#Region " Numeric Area "
    ''' <summary>
    ''' Numeric box used for each of the four octets; it exposes the base class's ErrorType for
    ''' reading and writing so the parent can record and check errors, and it leaves validation to
    ''' the parent's handlers.
    ''' </summary>
    Protected Class IpNumericTextBox
        Inherits BaseNumericControl

        <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Returns the type of error, NoErrors if there were no errors.")> _
        Public Property GetErrorType() As ControlHelpers.NumericErrorType
            Get
                Return ErrorType
            End Get
            Set(ByVal value As ControlHelpers.NumericErrorType)
                ErrorType = value
            End Set
        End Property

        Public Overrides Sub ValidateData(ByVal e As System.ComponentModel.CancelEventArgs)
            ' This should not be called anymore since validation is being handled by the parent control.
        End Sub
    End Class
#End Region

End Class
