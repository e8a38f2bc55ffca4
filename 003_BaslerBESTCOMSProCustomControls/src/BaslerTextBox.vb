Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
''' <summary>
''' Text box that limits input by ASCII byte count rather than characters. It selects all its text
''' on entry, tracks edits against the last loaded value, and raises Enter-key and test-key events.
''' </summary>
Public Class BaslerTextBox
    Implements IBaseTextBoxControl, ITextBoxControl, ICompatibilityControl, IControlTesting

    Private _oldControlData As String
    Private _controlDataDirty As Boolean
    Private _dataToSend As String
    Private _isValidObject As Boolean = False
    Private _enterKeyPressed As Boolean = False
    ''' <summary>
    ''' -1 means no limit. Only values above zero are enforced by the key and validation checks.
    ''' </summary>
    Private _maxLength As Integer = -1

    Public Event KeysPressedForTesting As IControlTesting.KeysPressedForTestingEventHandler Implements IControlTesting.KeysPressedForTesting
    Public Event EnterKeyPressed As ITextBoxControl.EnterKeyPressedEventHandler Implements ITextBoxControl.EnterKeyPressed

    'Track compatibility state
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "ICompatibilityControl Implementation"

    ' Expose enabled responsiveness information to outside world
    <Browsable(False), DefaultValue(True)> _
    Public Property IsCompatible() As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    ' Default OnEnabledChanged logic updates state (thus mucking base property), taking care of that instead
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' This version of overloaded routine will call the MyBase routine
        _compatibilityHelper.OnEnabledChanged(e, Enabled)
    End Sub

    ' Default OnParentEnabledChanged logic updates state (thus mucking base property), taking care of that instead
    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        ' This version of overloaded routine will NOT call the MyBase routine
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    ''' <summary>
    ''' Raised by the helper. Only this control's own Enabled is set, so a disabled parent is never
    ''' changed to match.
    ''' </summary>
    Private Sub _compatibilityHelper_SetEnabled(ByVal enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' Preserve initial functionality: It's "disabled" if parent is disabled, but don't reach up and change parent to match child
        MyBase.Enabled = enabled
    End Sub

#End Region

#Region "IControlTesting Implementation"

    Private Sub BaslerTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Fires only if the Enter key press also reached this control. An Enter released after
        ' focus moved here from another control is ignored.
        If e.KeyCode = Keys.Enter AndAlso _enterKeyPressed Then
            RaiseEvent EnterKeyPressed(sender, e)
        End If

        Dim result As IControlTesting.KeyUpTestOptions = ControlHelpers.CheckTestKeyPresses(e)
        If result <> IControlTesting.KeyUpTestOptions.None Then
            RaiseEvent KeysPressedForTesting(result)
        End If
        ' Cleared on every key release so a stale Enter press cannot fire later.
        _enterKeyPressed = False
    End Sub

    Private Sub uiTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'If there is a max length check to see if the text going in exceeds it. If it does, eat the key. This prevents the MaxLength property from being set in
        'each screen in the DeviceLayouts
        If _maxLength > 0 Then
            ' Counts bytes of the text as it would be with the new character appended. Selected
            ' text is subtracted because typing replaces it. Example: with a max of 5, text
            ' "ABCDE" and "CD" selected, typing "X" gives 6 - 2 = 4, so the key is allowed.
            Dim textLength As Integer = BinaryUtils.AsciiToByteArray(Me.Text & e.KeyChar).Length
            Dim selectedLength As Integer = BinaryUtils.AsciiToByteArray(Me.SelectedText).Length
            ' Control characters such as Backspace always pass, so the user can still delete when
            ' at the limit.
            If Not Char.IsControl(e.KeyChar) AndAlso (textLength - selectedLength) > _maxLength Then
                e.Handled = True
            End If
        End If

        If e.KeyChar = Chr(Keys.Enter) Then
            _enterKeyPressed = True
            ' Handled keeps the base text box from processing the Enter character.
            e.Handled = True
        End If
    End Sub

    Private Sub BaslerTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' November 26, 2010 Modified the TextBox_Enter event to SelectAll.
        'This allows the user to type new data into the control as soon as they focus on it.
        ' This is done for the left-hand tree so that bad data can be removed quickly.
        'Without doing this the user has to individually remove each character or press select all first before entering data
        Me.SelectAll()
    End Sub
    ' ValidateData is used when creating Device Layouts to verify the data 
    ' within the control and then update the DataToSend property if the data 
    ' is valid.
    Public Sub ValidateData(ByVal e As System.ComponentModel.CancelEventArgs) Implements ITextBoxControl.ValidateData
        ' Runs the same logic as the Validating event, with the caller's args receiving any
        ' Cancel.
        BaslerTextBox_Validating(Me, e)
    End Sub

    Private Sub BaslerTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Check for null object to handle the unselect enum values in the selected object combobox
        If (_isValidObject) Then
            ' Pasted or assigned text skips the KeyPress check, so the byte limit is enforced
            ' again here. Cancel keeps focus in the control.
            If _maxLength > 0 AndAlso BinaryUtils.AsciiToByteArray(Me.Text).Length > _maxLength Then
                e.Cancel = True
            Else
                ' After this, DataToSend is never empty for a valid object.
                If Me.Text = String.Empty Then
                    'Set the Text to a single space and then let the validating rules 
                    'determine if the value of empty space is acceptable.
                    Me.Text = " "
                End If

                ' Dirty is only ever set here. It stays True until ResetControlDataDirty or
                ' RestoreOldData clears it.
                If Me.Text <> _oldControlData Then
                    _controlDataDirty = True
                End If
                _dataToSend = Me.Text
            End If
        End If
    End Sub

    Public ReadOnly Property ControlDataDirty() As Boolean Implements IBaseTextBoxControl.ControlDataDirty
        Get
            Dim result As Boolean

            ' An OrangeRed background marks the value as invalid, and such a control never reports
            ' dirty.
            If (Me.BackColor.Equals(Color.OrangeRed)) Then
                'If invalid, don't allow the data to be set back to default
                result = False
            Else
                result = _controlDataDirty
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property DataToSend() As String Implements IBaseTextBoxControl.DataToSend
        Get
            ' Used to update the DataToSend field from the DeviceLayout_Load and 
            ' DeviceLayout_Updated logic.
            Return _dataToSend
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Shadows the base property so it can implement the interface member.
    ''' </summary>
    Public Shadows Property [ReadOnly]() As Boolean Implements IBaseTextBoxControl.ReadOnly
        Get
            Return MyBase.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            MyBase.ReadOnly = value
        End Set
    End Property

#Region " Properties"

    Public Sub ResetControlDataDirty() Implements IBaseTextBoxControl.ResetControlDataDirty
        _oldControlData = Text
        _controlDataDirty = False
    End Sub

    Public Sub RestoreOldData() Implements IBaseTextBoxControl.RestoreOldData
        Text = _oldControlData
        ' After restoring old data, clear the dirty flag so old dirty value is not reapplied
        _controlDataDirty = False
    End Sub

    Public Property DeviceData() As String Implements ITextBoxControl.DeviceData
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            ' Sets the baseline first, so a value loaded from the device does not count as an
            ' edit. The dirty flag is not cleared here.
            _oldControlData = value
            Text = value
        End Set
    End Property

    Public Overrides Property MaxLength() As Integer Implements ITextBoxControl.MaxLength
        Get
            Return MyBase.MaxLength
        End Get
        Set(ByVal value As Integer)
            MyBase.MaxLength = value
            ' The base limit counts characters, while _maxLength drives the byte-count checks.
            _maxLength = value
        End Set
    End Property

    Public Property IsValidObject() As Boolean Implements ITextBoxControl.IsValidObject
        Get
            Return _isValidObject
        End Get
        Set(ByVal value As Boolean)
            _isValidObject = value
        End Set
    End Property


#End Region

End Class
