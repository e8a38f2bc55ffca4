Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Radio button that widens itself to fit its caption. It clamps its column number and raises
''' Enter-key and test-key events.
''' </summary>
Public Class BaslerRadioControl
    Inherits RadioButton
    Implements IColumnControl, ICompatibilityControl, IControlTesting

#Region " Member Variables "
    Private _enterKeyPressed As Boolean = False
#End Region

#Region " Enums "
    Public Enum BinaryBitStateType
        High = 0
        Low = 1
    End Enum

    Public Enum RadioButtonModeType
        Standard = 0
        Binary = 1
    End Enum
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Properties "
    ' When the RadioButtonMode equals 'Binary' then the BinaryBitState Property will return whether it is High (True) or Low (False)
    <Browsable(True), DefaultValue(BinaryBitStateType.High), Category("Basler Properties"), _
    Description("Indicates if the bit is set High or Low.")> _
    Public Property BinaryBitState() As BinaryBitStateType
        Get
            ' The field starts at High (0), matching the DefaultValue attribute.
            Return _binaryBitState
        End Get
        Set(ByVal value As BinaryBitStateType)
            _binaryBitState = value
        End Set
    End Property
    Private _binaryBitState As BinaryBitStateType


    <Browsable(True), DefaultValue(RadioButtonModeType.Standard), Category("Basler Properties"), _
    Description("Indicated the mode of the radio button.")> _
    Public Property RadioButtonMode() As RadioButtonModeType
        Get
            ' The field starts at Standard (0), matching the DefaultValue attribute.
            Return _radioButtonMode
        End Get
        Set(ByVal value As RadioButtonModeType)
            _radioButtonMode = value
        End Set
    End Property
    Private _radioButtonMode As RadioButtonModeType
#End Region

#Region " Events"
    'Event will fire when the user presses the Enter key
    Public Event EnterKeyPressed(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Event KeysPressedForTesting As IControlTesting.KeysPressedForTestingEventHandler Implements IControlTesting.KeysPressedForTesting

#End Region

    Private _columnNumber As Integer = 1
    <Category("Basler Properties"), DefaultValue(1), _
    Description("Column number the control is in.")> _
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal value As Integer)
            ' Zero and negative values become 1, so the column is always at least 1.
            If value < 1 Then
                _columnNumber = 1
            Else
                _columnNumber = value
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' Always False, so layouts never reserve error-provider space for this control.
            Return False
        End Get
    End Property

#Region "ICompatibilityControl Implementation"

    ' The CompatibilityHelper is where the logic for handling incompatibility resides
    Private WithEvents _compatibilityHelper As CompatibilityHelper = _
        New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)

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

    Private Sub _compatibilityHelper_SetEnabled(ByVal enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' Preserve initial functionality: It's "disabled" if parent is disabled, but don't reach up and change parent to match child
        MyBase.Enabled = enabled
    End Sub

#End Region

#Region "IControlTesting Implementation"

    Private Sub BaslerRadioControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Fires only if the Enter key press also reached this control, so an Enter carried over
        ' from a previous control is ignored.
        If e.KeyCode = Keys.Enter AndAlso _enterKeyPressed Then
            RaiseEvent EnterKeyPressed(sender, e)
        End If

        Dim result As IControlTesting.KeyUpTestOptions = ControlHelpers.CheckTestKeyPresses(e)
        If result <> IControlTesting.KeyUpTestOptions.None Then
            RaiseEvent KeysPressedForTesting(result)
        End If
        _enterKeyPressed = False
    End Sub

    Private Sub BaslerRadioControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Unlike the text box, the key is not marked handled, so the base radio button still
        ' processes it.
        If e.KeyChar = Chr(Keys.Enter) Then
            _enterKeyPressed = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every caption change. Only the width is recalculated and the height is left as it
    ''' was.
    ''' </summary>
    Private Sub BaslerRadioControl_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.TextChanged
        Dim g As Graphics = Me.CreateGraphics()
        ' Measures only the caption text, not the radio glyph, so 24 pixels are added for the
        ' glyph. Example: a caption measuring 20.4 pixels rounds to 20 and gives a width of 44.
        Dim textSize As SizeF = g.MeasureString(Me.Text, Me.Font)
        'The *reason* this figure is required is that it's merely looking at the 
        'size of the string, not the entire control, and of course a radio 
        'group graphic is also attached, so groups cannot occupy 100% width.
        Me.Width = CInt(textSize.Width) + 24
        g.Dispose()
    End Sub

End Class
