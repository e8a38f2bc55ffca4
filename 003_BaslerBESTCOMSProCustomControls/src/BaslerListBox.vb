' A Windows Forms list box that reports Enter key presses, scrolling and test key combinations as
' events, and routes its enabled-state changes through a compatibility helper. Enter is reported
' on KeyUp only after a KeyPress carriage return was seen, and the flag is cleared after every
' KeyUp. Scrolling is detected from raw window messages and from mouse wheel movement.
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Project	 : BESTCOMSPro_Custom_Controls
''' Class	 : BaslerListBox
'''
''' ---------------------------------------------------------------------------
''' <summary>
''' This list box adds an "OldState" property, raises events for the Enter key
''' and for scrolling, and supports compatibility checking.
''' </summary>
''' -----------------------------------------------------------------------------
Partial Public Class BaslerListBox
    Inherits System.Windows.Forms.ListBox
    Implements ICompatibilityControl, IControlTesting

#Region "Public Events"

    Public Event EnterKeyPressed(sender As Object, e As EventArgs)
    Public Event VerticalScroll()
    Public Event HorizontalScroll()

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows form designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Properties"

#Region "Enabled Property"

    <Browsable(False), Description("Stores the old state of the control.")> _
    Public Property OldState() As Integer
        Get
            Return _oldState
        End Get
        Set(ByVal value As Integer)
            _oldState = value
        End Set
    End Property

    Private _oldState As Integer

#End Region

#End Region

    Private Const WM_HSCROLL As Integer = &H114
    Private Const WM_VSCROLL As Integer = &H115
    ''' <summary>
    ''' Set by KeyPress on a carriage return and read, then reset, by KeyUp, so EnterKeyPressed
    ''' fires only for an Enter key that produced a character in this control.
    ''' </summary>
    Private _enterKeyPressed As Boolean = False

#Region "Compatibility"

    ''' <summary>
    ''' The helper gets the base-class enabled handlers as delegates, so the overrides below reach
    ''' the base behaviour only through the helper. The helper raises SetEnabled when it wants the
    ''' Enabled value changed.
    ''' </summary>
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)


    ''' <summary>
    ''' Compatibility flag. Set by product if instantiated control is not compatible with the product.
    ''' </summary>
    <Browsable(False), DefaultValue(True)> _
    Public Property IsCompatible As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The current Enabled value is passed along so the helper can act on the new state.
        _compatibilityHelper.OnEnabledChanged(e, Me.Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    Private Sub _compatibilityHelper_SetEnabled(enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' Assigning Enabled raises OnEnabledChanged again when the value changes, which passes
        ' back through the helper.
        Me.Enabled = enabled
    End Sub

#End Region

#Region "Subroutines"

    Public Event KeysPressedForTesting(ByVal keyPresses As IControlTesting.KeyUpTestOptions) Implements IControlTesting.KeysPressedForTesting

    Private Sub BaslerListBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' KeyUp will allow us to get the final value, after mouse wheel.
        If e.KeyCode = Keys.Enter AndAlso _enterKeyPressed Then
            RaiseEvent EnterKeyPressed(sender, e)
        End If

        ' None means no test key combination was found; any other value is forwarded to testing
        ' subscribers.
        Dim keyPresses As IControlTesting.KeyUpTestOptions = ControlHelpers.CheckTestKeyPresses(e)
        If keyPresses <> IControlTesting.KeyUpTestOptions.None Then
            RaiseEvent KeysPressedForTesting(keyPresses)
        End If

        ' Cleared on every KeyUp, whatever the key, so a stale flag cannot make a later Enter
        ' KeyUp fire without its own KeyPress.
        _enterKeyPressed = False
    End Sub

    Private Sub BaslerListBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            _enterKeyPressed = True
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        ' Events are raised before the base list box handles the message, so the scroll position
        ' has not yet been changed by this message.
        If msg.Msg = WM_VSCROLL Then
            RaiseEvent VerticalScroll()
        ElseIf msg.Msg = WM_HSCROLL Then
            RaiseEvent HorizontalScroll()
        End If
        MyBase.WndProc(msg)
    End Sub

    ''' <summary>
    ''' Wheel movement is reported as a vertical scroll.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        RaiseEvent VerticalScroll()
    End Sub

#End Region

End Class
