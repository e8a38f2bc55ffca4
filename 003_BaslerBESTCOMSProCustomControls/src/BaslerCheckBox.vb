Imports System.Windows.Forms
Imports ComponentModel = System.ComponentModel

Imports Basler.BESTCOMSPro.Utilities.ApplicationTestingManagement
Imports Basler.BESTCOMSPro.Utilities.ApplicationTestingManagement.Testing

''' <summary>
''' Custom checkbox with extra Basler properties
''' </summary>
Public Class BaslerCheckBox
    Inherits CheckBox
    Implements IColumnControl
    Implements ICompatibilityControl
    Implements IControlTesting

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Events"

#Region "KeyPressOverrides"

    ''' <summary>
    ''' Handles the key pressed and calls function CheckTestKeyPresses(e) to check if a test key was pressed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaslerCheckBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        'If the return key is pressed while the enterKeypressed is 'on' raise the Enter Key press event
        If e.KeyCode = Keys.Enter AndAlso _enterKeyPressed = True Then
            ' The KeyUp sender and KeyEventArgs are passed through unchanged.
            RaiseEvent EnterKeyPressed(sender, e)
        End If

        Dim keypressed As IControlTesting.KeyUpTestOptions

        'Check whether a test key was pressed
        keypressed = ControlHelpers.CheckTestKeyPresses(e)
        ' A result of zero means no test key was pressed.
        If keypressed <> 0 Then
            RaiseEvent KeysPressedForTesting(keypressed)
        End If
        ' The flag is cleared on every key up, so EnterKeyPressed needs a fresh Enter key press
        ' before each Enter key up.
        _enterKeyPressed = False

    End Sub

    ''' <summary>
    ''' Handles the key pressed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaslerCheckBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        'Set the enter key pressed flag to true.  The user has clicked the enter key
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' KeyUp reads this flag to decide whether to raise EnterKeyPressed.
            _enterKeyPressed = True
        End If

    End Sub

#End Region

#Region "EnterKeyPressed"
    Public Delegate Sub EnterKeyPressedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EnterKeyPressed As EnterKeyPressedEventHandler
#End Region

#End Region

#Region "Properties"

    Private _enterKeyPressed As Boolean = False
    Private _userProgrammableDescription As String = ""
    Private _oldState As Boolean
    Private _enableCheckedChanged As Boolean = True
    Private _columnNumber As Integer = 1

    ''' <summary>
    ''' The field starts True, so CheckedChanged is raised until this property is set False.
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DefaultValue(True)> _
    Public Property EnableCheckedChangedEvent() As Boolean
        Get
            Return _enableCheckedChanged
        End Get
        Set(ByVal value As Boolean)
            _enableCheckedChanged = value
        End Set
    End Property

    <ComponentModel.DefaultValue("")> _
    <ComponentModel.Localizable(True)> _
    <ComponentModel.Description("User programmable description used for printing")> _
    Public Property UserProgrammableDescription() As String
        Get
            Return _userProgrammableDescription
        End Get
        Set(ByVal value As String)
            _userProgrammableDescription = value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    <ComponentModel.Description("Stores the old state of the control.")> _
    Public Property OldState() As Boolean
        Get
            Return _oldState
        End Get
        Set(ByVal value As Boolean)
            _oldState = value
        End Set
    End Property

    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.DefaultValue(1)> _
    <ComponentModel.Description("Column number the control is in.")> _
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 become 1, so 0 or -3 both give column 1.
            If value < 1 Then
                _columnNumber = 1    'Make sure that the value is at least 1
            Else
                _columnNumber = value
            End If
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' A checkbox reserves no extra column space for an error provider.
            Return False
        End Get
    End Property
#End Region

#Region "Compatibility Helper"

#Region "Variables"
    ''' <summary>
    ''' The helper gets the base handlers so it can raise the base enabled events itself, because
    ''' the overrides below do not call MyBase.
    ''' </summary>
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)
#End Region

#Region "Properties"

    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Browsable(False)> _
    Public Property IsCompatible() As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

#End Region

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The current Enabled value goes to the helper, which decides whether to pass the change
        ' on.
        _compatibilityHelper.OnEnabledChanged(e, Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    Private Sub _compatibilityHelper_SetEnabled(ByVal isEnabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' Changing Enabled calls OnEnabledChanged again, which routes back through the helper.
        Me.Enabled = isEnabled 'Enables or disables this control
    End Sub

#End Region

#Region "IControlTesting"

    Public Event KeysPressedForTesting(ByVal keysPressed As IControlTesting.KeyUpTestOptions) Implements IControlTesting.KeysPressedForTesting

#End Region

    ''' <summary>
    ''' Overrides OnCheckedChanged
    ''' Only raises the checked changed event when EnableCheckedChangedEvent is set
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        ' When notifications are off, CheckedChanged handlers do not run, but Checked itself still
        ' changes.
        If _enableCheckedChanged = True Then
            MyBase.OnCheckedChanged(e)
        End If
    End Sub
End Class
