Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class BaslerComboBox
    Inherits ComboBox_wScrollOption
    Implements IComboBox
    Implements IColumnControl
    Implements ICompatibilityControl
    Implements IControlTesting

#Region "Variables"

    Private _enterKeyPressed As Boolean 'True if the enter key was pressed.

    Private _currentIndex As Integer = -1 'Stores the current selected index so we can fire the BeforeSelectedIndexChanged event with correct values.

    Private _autoResize As Boolean 'True if the control should resize with the description length.
    Private _comboBoxMinWidth As Integer = 100 'A marker used to determine the minimum width for the Combo Box.
    Private _userProgrammableDescription As String = String.Empty 'User programmable description used for printing.
    ''' <summary>
    ''' Only stored and returned here. Nothing in this class reads or changes it otherwise.
    ''' </summary>
    Private _oldState As Integer
    Private _columnNumber As Integer = 1
#End Region

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region "Events"

    ''' <summary>
    '''  Fires when the selection is about to change.  Allows other code to stop the change from occurring.
    '''  Make sure that when this event fires the selected index is not changed before the when the SelectionChangeCommitted
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">Whether the selection is changing.</param>
    ''' <remarks></remarks>
    Public Event BeforeSelectionChangeCommitted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements IComboBox.BeforeSelectionChangeCommitted

    ''' <summary>
    '''  Fires when the selected index property is about to change.  Allows other code to stop the change from occurring.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">Whether the selected index is changing.</param>
    ''' <remarks></remarks>
    Public Event BeforeSelectedIndexChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements IComboBox.BeforeSelectedIndexChanged

    ''' <summary>
    '''  Fires when the selected value property is about to change.  Allows other code to stop the change from occurring.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">Whether the selected value is changing.</param>
    ''' <remarks></remarks>
    Public Event BeforeSelectedValueChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements IComboBox.BeforeSelectedValueChanged

    ''' <summary>
    '''  Fires when the enter key is pressed.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">The KeyEventArgs for the enter key.</param>
    ''' <remarks></remarks>
    Public Event EnterKeyPressed(ByVal sender As Object, ByVal e As System.EventArgs) Implements IComboBox.EnterKeyPressed

    ''' <summary>
    '''  Fires when the selected index has been changed.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IComboBox.SelectedIndexChanged

    ''' <summary>
    '''  Fires when the selected value has been changed.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Public Event SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IComboBox.SelectedValueChanged

    ''' <summary>
    '''  Fires when the selection has been changed.
    ''' </summary>
    ''' <param name="sender">This</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Public Event SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Implements IComboBox.SelectionChangeCommitted

#End Region

#Region "Properties"

    ''' <summary>
    ''' A second tag the designers set (the shell's preferences dialog); only stored.
    ''' </summary>
    <Browsable(False)>
    Public Property Tag1 As Object

    ''' <summary>
    ''' Set true to have the control auto resized based on the length of the description text.
    ''' </summary>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Category("Basler Properties"), _
     System.ComponentModel.Description("Set true to have the control auto resized based on the length of the description text.")> _
    Public Property AutoResize() As Boolean
        Get
            Return _autoResize
        End Get
        Set(ByVal value As Boolean)
            _autoResize = value
        End Set
    End Property

    ''' <summary>
    ''' Combo Box minimum width
    ''' </summary>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks>If the ComboBox is smaller than comboBoxMinWidth it is resized to comboBoxMinWidth.</remarks>
    <System.ComponentModel.Category("Basler Properties"), _
     System.ComponentModel.DefaultValue(100), _
     System.ComponentModel.Description("Combo Box minimum width")> _
    Public Property ComboBoxMinWidth() As Integer
        Get
            Return _comboBoxMinWidth
        End Get
        Set(ByVal value As Integer)
            _comboBoxMinWidth = value
            ' Setting the minimum also sets Width straight to that value, even when items are
            ' wider. AdjustComboBoxWidth must run again to widen it to fit them.
            Me.Width = value
        End Set
    End Property

    ''' <summary>
    ''' User programmable description used for printing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.Description("User programmable description used for printing")> _
    <System.ComponentModel.Localizable(True)> _
    Public Property UserProgrammableDescription() As String Implements IComboBox.UserProgrammableDescription
        Get
            Return _userProgrammableDescription
        End Get
        Set(ByVal value As String)
            _userProgrammableDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the old state of the control.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks>This state is set by the hosting UI control and checked by the WriteControl[_?].</remarks>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Description("Stores the old state of the control.")> _
    Public Property OldState() As Integer Implements IComboBox.OldState
        Get
            Return _oldState
        End Get
        Set(ByVal value As Integer)
            _oldState = value
        End Set
    End Property

    ''' <summary>
    '''  Adjusts the width of the ComboBox based on the current fonts etc...
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AdjustComboBoxWidth() Implements IComboBox.AdjustComboBoxWidth
        Dim stringSize As SizeF
        Dim width As Integer

        ' With AutoResize off, the width is left unchanged.
        If _autoResize Then
            ' The minimum width is the starting value, so the result is never narrower than
            ' ComboBoxMinWidth. An empty list gives exactly the minimum.
            Dim maxWidth As Integer = _comboBoxMinWidth
            Using g As Graphics = Me.CreateGraphics
            For itemIndex As Integer = 0 To Me.Items.Count - 1

                stringSize = g.MeasureString(Me.Items.Item(itemIndex).ToString, Font)
                ' Example: a measured width of 130.4 converts to 130, plus 25 gives 155. CType
                ' rounds the Single rather than truncating it.
                width = CType(stringSize.Width, Integer) + 25
                maxWidth = Math.Max(maxWidth, width)
            Next
            End Using
            ' Width is also set when it shrinks the control. It goes to the widest item or the
            ' minimum, whichever is larger.
            Me.Width = maxWidth
        End If

    End Sub

    ''' <summary>
    '''  Gets or sets the column number the control is in.  1 -n
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Basler Properties"), _
     System.ComponentModel.DefaultValue(1), _
     System.ComponentModel.Description("Column number the control is in.")> _
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal value As Integer)

            ' Columns are numbered from 1. Any value below 1, such as 0 or -5, is stored as 1.
            If value < 1 Then
                _columnNumber = 1
            Else
                _columnNumber = value
            End If

        End Set
    End Property

    ''' <summary>
    '''  Not used for ComboBoxes, just always false.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <exception cref="System.Exception">If assignment fails.</exception>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' Always False, so a layout never reserves error-provider space for this control.
            Return False
        End Get
    End Property

#Region "Interface Properties"

    ''' <summary>
    ''' Shadows hides the base member only for callers typed as BaslerComboBox or IComboBox. Callers
    ''' using a ComboBox reference reach the base property directly, which gives the same value
    ''' because these members only forward.
    ''' </summary>
    Public Shadows Property SelectedIndex() As Integer Implements IComboBox.SelectedIndex
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            MyBase.SelectedIndex = value
        End Set
    End Property

    Public Shadows Property BackColor() As System.Drawing.Color Implements IComboBox.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the base collection itself, so items added through IComboBox appear in the control
    ''' and count towards AdjustComboBoxWidth.
    ''' </summary>
    Public ReadOnly Property Items() As System.Windows.Forms.ComboBox.ObjectCollection Implements IComboBox.Items
        Get
            Return MyBase.Items
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Name() As String Implements IComboBox.Name
        Get
            Return MyBase.Name
        End Get
        Set(ByVal value As String)
            MyBase.Name = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Tag() As Object Implements IComboBox.Tag
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal value As Object)
            MyBase.Tag = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Text() As String Implements IComboBox.Text
        Get
            Return MyBase.Text
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Parent() As Control Implements IComboBox.Parent
        Get
            Return MyBase.Parent
        End Get
    End Property

    ''' <summary>
    ''' The helper receives delegates to the base OnEnabledChanged and OnParentEnabledChanged.
    ''' AddressOf MyBase binds to the base implementations, so when the helper invokes them it does
    ''' not loop back into the overrides below.
    ''' </summary>
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DefaultValue(True)> _
    Public Property IsCompatible() As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The base method is not called here. The helper gets the new Enabled value and decides
        ' whether to pass the notification on.
        _compatibilityHelper.OnEnabledChanged(e, Me.Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        ' Forwarded to the helper instead of the base method, so a parent's enabled state is
        ' weighed against compatibility.
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    Private Sub _compatibilityHelper_SetEnabled(ByVal enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        ' Setting Enabled raises OnEnabledChanged again, which goes back to the helper with the
        ' new value.
        Me.Enabled = enabled
    End Sub

#End Region
#End Region

#Region "Event Handlers"

    Public Event KeysPressedForTesting(ByVal keys As IControlTesting.KeyUpTestOptions) Implements IControlTesting.KeysPressedForTesting

#End Region

#Region "Event Handlers"

    Private Sub BaslerComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Takes the selection at focus entry as the rollback point, so a cancelled change returns
        ' to what was shown when the user entered the control.
        _currentIndex = MyBase.SelectedIndex 'Store the current index
    End Sub

    Private Sub BaslerComboBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' KeyPress runs before KeyUp and sets the flag only for a carriage return. So
        ' EnterKeyPressed fires only when the Enter key produced that character in this control.
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso _enterKeyPressed Then 'Was the Enter Key Pressed

            ' The KeyEventArgs is passed on as the EventArgs of the event.
            RaiseEvent EnterKeyPressed(sender, e)

        End If

        Dim test As IControlTesting.KeyUpTestOptions = ControlHelpers.CheckTestKeyPresses(e)
        ' A result of 0 means no testing combination was recognised, and no event is raised.
        If test <> 0 Then
            RaiseEvent KeysPressedForTesting(test)
        End If

        ' Cleared on every KeyUp, whatever the key, so one Enter press raises EnterKeyPressed at
        ' most once.
        _enterKeyPressed = False

    End Sub

    Private Sub BaslerComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' If Enter is pressed set the enterKeyPressed flag = True, the Key Up event comes after then
        ' if the flag is True we know that the Enter key was pressed.
        If e.KeyChar = Chr(13) Then
            _enterKeyPressed = True
        End If

    End Sub

    ''' <summary>
    ''' Raises BeforeSelectedIndexChanged, then SelectedIndexChanged unless the change was cancelled.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaslerComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged

        ' A fresh CancelEventArgs for each change, so a Cancel set by an earlier change is never
        ' carried over.
        Dim cancelE As New CancelEventArgs() With {.Cancel = False}
        RaiseEvent BeforeSelectedIndexChanged(sender, cancelE)

        If Not cancelE.Cancel Then
            ' Only accepted changes update the remembered index. A cancelled change never becomes
            ' the value that later cancels roll back to.
            _currentIndex = MyBase.SelectedIndex
            RaiseEvent SelectedIndexChanged(sender, e)
        Else
            ' Cancelling puts back the last accepted index. Setting MyBase.SelectedIndex raises
            ' SelectedIndexChanged again, so this handler runs again and
            ' BeforeSelectedIndexChanged also fires for the restoring change. If no change was
            ' accepted since the control was entered, _currentIndex is -1 and the selection is
            ' cleared.
            MyBase.SelectedIndex = _currentIndex
        End If

    End Sub

    ''' <summary>
    ''' Fires when the selected value is changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaslerComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedValueChanged
        Dim cancelE As New CancelEventArgs() With {.Cancel = False}
        RaiseEvent BeforeSelectedValueChanged(sender, cancelE)

        If Not cancelE.Cancel Then
            _currentIndex = MyBase.SelectedIndex
            RaiseEvent SelectedValueChanged(sender, e)
        Else
            ' Rolls back through SelectedIndex, not SelectedValue. That assignment raises
            ' SelectedIndexChanged, and with it BeforeSelectedIndexChanged.
            MyBase.SelectedIndex = _currentIndex
        End If
    End Sub

    Private Sub BaslerComboBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SelectionChangeCommitted
        Dim cancelE As New CancelEventArgs() With {.Cancel = False}
        RaiseEvent BeforeSelectionChangeCommitted(sender, cancelE)

        If Not cancelE.Cancel Then
            _currentIndex = MyBase.SelectedIndex
            RaiseEvent SelectionChangeCommitted(sender, e)
        Else
            ' Same rollback as the index and value handlers. The base SelectedIndexChanged fires
            ' again and runs the index handler.
            MyBase.SelectedIndex = _currentIndex
        End If
    End Sub

#End Region

End Class
