' A user control that pairs a label with a combo box and passes the inner combo box's selection
' events out to its own listeners. Each such event is first offered as a cancellable Before event.
' A cancel puts back the index held in _currentIndex, which is captured on Enter and updated on
' every accepted change. When AutoResize is on, widths come from the measured text of the
' description and the items. Enabled changes go through CompatibilityHelper, whose SetEnabled
' event writes Enabled back. Key handling raises EnterKeyPressed and forwards test key
' combinations found by ControlHelpers.
Imports Basler.BESTCOMSPro.Utilities
Imports System
Imports System.ComponentModel

''' <summary>
''' The designer uses this as the event it wires up when the control is double-clicked.
''' </summary>
<DefaultEvent("SelectedIndexChanged")> _
Public Class BaslerComboBoxAndLabel
    Implements IControlAndLabel, _
               IComboBox, _
               IColumnControl, _
               ICompatibilityControl, _
               IControlTesting

#Region "Local Variables"

    'Since we are a control container we must delegate
    '   all events from the inner combo-box control to the outer user control.
    Public Event BeforeSelectedIndexChanged As IComboBox.BeforeSelectedIndexChangedEventHandler Implements IComboBox.BeforeSelectedIndexChanged
    Public Event BeforeSelectedValueChanged As IComboBox.BeforeSelectedValueChangedEventHandler Implements IComboBox.BeforeSelectedValueChanged
    Public Event BeforeSelectionChangeCommitted As IComboBox.BeforeSelectionChangeCommittedEventHandler Implements IComboBox.BeforeSelectionChangeCommitted
    Public Event SelectedValueChanged As IComboBox.SelectedValueChangedEventHandler Implements IComboBox.SelectedValueChanged
    Public Event SelectionChangeCommitted As IComboBox.SelectionChangeCommittedEventHandler Implements IComboBox.SelectionChangeCommitted
    Public Event SelectedIndexChanged As IComboBox.SelectedIndexChangedEventHandler Implements IComboBox.SelectedIndexChanged

    Private _autoResize As Boolean
    ''' <summary>
    ''' Last accepted selection, used to roll back a cancelled change. The value -1 is the combo box
    ''' convention for no selection.
    ''' </summary>
    Private _currentIndex As Int32 = -1
    ''' <summary>
    ''' The helper is built with delegates to the base class handlers, so the overrides below can
    ''' hand all enabled-state logic to it while it can still run the base behaviour. WithEvents
    ''' lets SetEnabled be handled here.
    ''' </summary>
    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)

#End Region

#Region "Property Pages"

    <Browsable(True), _
     DefaultValue(False), _
     Category("Basler Properties"), _
     Description("Set true to have the control auto resized based on the length of the description text.")> _
    Public Property AutoResize As Boolean
        Get
            Return _autoResize
        End Get
        Set(value As Boolean)
            _autoResize = value
        End Set
    End Property

    <Browsable(False), DefaultValue(True)> _
    Public Overloads Property IsCompatible As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    ''' <summary>
    ''' The current Enabled value is passed along so the helper can decide what to do with the
    ''' change instead of the base class.
    ''' </summary>
    Protected Overloads Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnEnabledChanged(e, Me.Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(e As EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    ''' <summary>
    ''' Setting Enabled to a different value raises OnEnabledChanged again, which re-enters the
    ''' helper through the override above.
    ''' </summary>
    Private Sub _compatibilityHelper_SetEnabled(enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        Me.Enabled = enabled
    End Sub

    Public Event EnterKeyPressed As IComboBox.EnterKeyPressedEventHandler Implements IComboBox.EnterKeyPressed
    ''' <summary>
    ''' Set by KeyPress of Return and cleared on every KeyUp. EnterKeyPressed fires only when both
    ''' the press and the release of Return reach this combo box.
    ''' </summary>
    Private _enterKeyPressed As Boolean

    <Category("Basler Properties"), DefaultValue(""), Description("User programmable description used for printing"), Localizable(True)> _
    Public Property UserProgrammableDescription As String Implements IComboBox.UserProgrammableDescription
        Get
            Return _userProgrammableDescription
        End Get
        Set(ByVal value As String)
            _userProgrammableDescription = value
        End Set
    End Property
    Private _userProgrammableDescription As String = String.Empty

    <Browsable(False), Description("Stores the old state of the control.")> _
    Public Property OldState() As Integer Implements IComboBox.OldState
        Get
            Return _oldState
        End Get
        Set(ByVal value As Integer)
            _oldState = value
        End Set
    End Property
    Private _oldState As Integer

    ''' <summary>
    ''' One provider per control, used only by SetError for the inner combo box.
    ''' </summary>
    Private _errorProvider As New ErrorProvider()

    <Category("Basler Properties"), _
    DefaultValue(100), _
    Description("Combo Box minimum width")> _
    Public Property ComboBoxMinWidth As Int32
        Get
            Return _comboBoxMinWidth
        End Get
        Set(value As Int32)
            _comboBoxMinWidth = value
            ' The width is written even when AutoResize is off. Only the outer size recalculation
            ' depends on the flag.
            Me.uiComboBox.Width = value

            If _autoResize Then
                Me.ResizeControl()
            End If
        End Set
    End Property
    Private _comboBoxMinWidth As Int32 = 100

    ''' <summary>
    ''' Call this after filling Items, since the width comes from the items present at call time. It
    ''' does nothing when AutoResize is off.
    ''' </summary>
    Public Sub AdjustComboBoxWidth() Implements IComboBox.AdjustComboBoxWidth
        If _autoResize Then
            ' Starting from the minimum means the combo box never gets narrower than
            ' ComboBoxMinWidth. With an empty list it gets exactly that width.
            Dim maxLength As Integer = _comboBoxMinWidth
            Using g As System.Drawing.Graphics = Me.CreateGraphics()
            For i As Integer = 0 To Me.ComboBox.Items.Count - 1
                Dim fontSize As SizeF = g.MeasureString(Me.ComboBox.Items(i).ToString(), Me.Font)
                ' Each item's text is measured in the control's font, rounded by CInt, and given
                ' 25 pixels of extra room. An item measuring 140.6 gives 141 + 25 = 166, which
                ' beats a minimum of 100.
                Dim itemWidth As Int32 = CInt(fontSize.Width) + 25
                maxLength = Math.Max(maxLength, itemWidth)
            Next
            End Using
            Me.ComboBox.Width = maxLength
            Me.ResizeControl()
        End If
    End Sub

    <Category("Basler Properties"), DefaultValue(1), Description("Column number the control is in.")> _
    Public Property ColumnNumber As Int32 Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(value As Int32)
            ' Columns are 1-based, so 0 or -3 is stored as 1.
            If value < 1 Then
                Me._columnNumber = 1
            Else
                Me._columnNumber = value
            End If
        End Set
    End Property
    Private _columnNumber As Int32 = 1

    <Browsable(False)> Public ReadOnly Property NeedsSpaceForErrorProvider As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' This control never asks its column layout to reserve room for an error icon.
            Return False
        End Get
    End Property

    'Sent by forms with IControlTesting implemented. Raised by controls on the form (if the control supports it) to let host form know something has changed on the test controls that they want sent to the relay.
    Public Event KeysPressedForTesting As IControlTesting.KeysPressedForTestingEventHandler Implements IControlTesting.KeysPressedForTesting

#Region "Delegated Properties to _uiComboBox object"
    <Browsable(True), Category("Basler Properties"), Description("Get or Set the size of the ComboBox Control")> _
    Public Overloads Property ControlSize() As System.Drawing.Size Implements IControlAndLabel.ControlSize
        Get
            ' The size is that of the inner combo box, not of this container.
            Return uiComboBox.Size
        End Get
        Set(ByVal value As System.Drawing.Size)
            uiComboBox.Size = value
        End Set
    End Property

    <Browsable(True), Category("Basler Properties"), Description("TextBox Control")> _
    Public ReadOnly Property ComboBox() As System.Windows.Forms.ComboBox
        Get
            ' Returns the same instance as Control, but typed as ComboBox so combo box members can
            ' be used directly.
            Return Me.uiComboBox
        End Get
    End Property

    <Browsable(True), Category("Basler Properties"), Description("TextBox Control")> _
    Public Shadows ReadOnly Property Control() As System.Windows.Forms.Control Implements IControlAndLabel.Control
        Get
            Return Me.uiComboBox
        End Get
    End Property

    <Browsable(True), Category("Basler Properties"), Description("Label Control")> _
    Public ReadOnly Property Label() As System.Windows.Forms.Label Implements IControlAndLabel.Label
        Get
            Return Me.uiLabel
        End Get
    End Property

    Private _description As String
    <Browsable(True), Category("Basler Properties"), Description("String to be displayed in the Label"), Localizable(True)> _
    Public Property Description() As String Implements IControlAndLabel.Description
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            ' The label text always follows the description. With AutoResize the outer width is
            ' also recomputed to fit it.
            Me.uiLabel.Text = _description
            If _autoResize Then
                Me.ResizeControl()
            End If
        End Set
    End Property

    <Browsable(True), Category("Basler Properties"), Description("Selected Index of the ComboBox")> _
    Public Overloads Property SelectedIndex() As Integer Implements IComboBox.SelectedIndex
        Get
            Return uiComboBox.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' A programmatic change to a different index raises the inner SelectedIndexChanged, so
            ' the Before event and its cancel apply here too.
            uiComboBox.SelectedIndex = value
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Parent() As System.Windows.Forms.Control Implements IComboBox.Parent
        Get
            Return MyBase.Parent
        End Get
    End Property
    <Browsable(False)> _
    Public Shadows Property Name() As String Implements IComboBox.Name
        Get
            Return MyBase.Name
        End Get
        Set(ByVal value As String)
            MyBase.Name = value
        End Set
    End Property
    <Browsable(False)> Public Shadows Property Tag As Object Implements IComboBox.Tag
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal value As Object)
            MyBase.Tag = value
        End Set
    End Property
    <Browsable(False)> _
    Public Shadows ReadOnly Property Text() As String Implements IComboBox.Text
        Get
            ' Read-only, and it reports the combo box text rather than this container's text.
            Return uiComboBox.Text
        End Get
    End Property
    <Browsable(False)> _
    Public Shadows Property BackColor() As System.Drawing.Color Implements IComboBox.BackColor
        Get
            ' Only the combo box color is read or written here. The BackColorChanged handler below
            ' copies the base class color instead.
            Return Me.uiComboBox.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.uiComboBox.BackColor = value
        End Set
    End Property

    <Browsable(True), Category("Basler Properties"), Description("Selected Item of the ComboBox")> _
    Public Overloads Property SelectedItem() As Object
        Get
            Return Me.uiComboBox.SelectedItem
        End Get
        Set(ByVal value As Object)
            Me.uiComboBox.SelectedItem = value
        End Set
    End Property

    Public ReadOnly Property Items As System.Windows.Forms.ComboBox.ObjectCollection Implements IComboBox.Items
        Get
            Return ComboBox.Items
        End Get
    End Property
#End Region
#End Region

#Region "Event Handlers"


    Private Sub BaslerComboBoxAndLabel_Enter(sender As Object, e As System.EventArgs) Handles Me.Enter
        ' Records the index shown on entry as the rollback point for a cancel before any change is
        ' accepted.
        _currentIndex = uiComboBox.SelectedIndex
    End Sub

    Private Sub BaslerTextBoxAndLabel_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Forces a repaint after any size change.
        Me.Invalidate()
    End Sub
    Private Sub BaslerTextBoxAndLabel_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Try
            'Set the colors of the combo box and label to the base class back color since they are on top of it
            Me.uiComboBox.BackColor = MyBase.BackColor
            Me.uiLabel.BackColor = MyBase.BackColor
        Catch ex As Exception
        End Try
    End Sub

    Private Sub uiComboBox_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles uiComboBox.KeyUp
        Dim testOption As IControlTesting.KeyUpTestOptions

        ' Return counts only if its KeyPress was seen, so a key released here after being pressed
        ' elsewhere is ignored.
        If (e.KeyCode = Keys.Return AndAlso _enterKeyPressed) Then
            RaiseEvent EnterKeyPressed(sender, e)
        End If
        ' Every key release is checked for a test key combination, independent of Return.
        testOption = ControlHelpers.CheckTestKeyPresses(e)
        If testOption <> IControlTesting.KeyUpTestOptions.None Then
            'Some control said that we now need to send all the test control values to the relay
            RaiseEvent KeysPressedForTesting(testOption)
        End If
        ' Cleared after every release so that a stale flag cannot make a later Return count.
        _enterKeyPressed = False
    End Sub

    Private Sub uiComboBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles uiComboBox.KeyPress
        ' ChrW(Keys.Return) is the carriage return character that KeyPress reports for Enter.
        If e.KeyChar = ChrW(Keys.Return) Then
            _enterKeyPressed = True
        End If
    End Sub

    Private Sub uiComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles uiComboBox.SelectedIndexChanged
        Dim bubbleDownEvent As CancelEventArgs

        ' A fresh argument object is made for each change with Cancel false, so a listener must
        ' opt in to block the change.
        bubbleDownEvent = New CancelEventArgs With {.Cancel = False}
        RaiseEvent BeforeSelectedIndexChanged(sender, bubbleDownEvent)

        ' The forwarded event keeps the original sender, which is the inner combo box and not this
        ' control.
        If Not (bubbleDownEvent.Cancel = True) Then
            _currentIndex = uiComboBox.SelectedIndex
            RaiseEvent SelectedIndexChanged(sender, e)
        Else
            ' Assigning the old index raises the inner SelectedIndexChanged again, so listeners
            ' see a second Before event for the restored index. For example, with current 2 and a
            ' pick of 5 that is cancelled, the index goes back to 2 and Before fires for 2. A
            ' cancel at that point assigns 2 again, which is unchanged and raises nothing more.
            uiComboBox.SelectedIndex = _currentIndex
        End If
    End Sub

    Private Sub uiComboBox_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles uiComboBox.SelectedValueChanged
        Dim bubbleDownEvent As CancelEventArgs

        bubbleDownEvent = New CancelEventArgs With {.Cancel = False}
        ' A single selection change can raise both the index and value events, each with its own
        ' Before event and rollback to the same stored index.
        RaiseEvent BeforeSelectedValueChanged(sender, bubbleDownEvent)

        If Not (bubbleDownEvent.Cancel = True) Then
            _currentIndex = uiComboBox.SelectedIndex
            RaiseEvent SelectedValueChanged(sender, e)
        Else
            uiComboBox.SelectedIndex = _currentIndex
        End If
    End Sub

    Private Sub uiComboBox_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles uiComboBox.SelectionChangeCommitted
        Dim bubbleDownEvent As CancelEventArgs

        bubbleDownEvent = New CancelEventArgs With {.Cancel = False}
        ' The combo box raises SelectionChangeCommitted only for changes made by the user, not for
        ' ones made in code.
        RaiseEvent BeforeSelectionChangeCommitted(sender, bubbleDownEvent)

        If Not (bubbleDownEvent.Cancel = True) Then
            _currentIndex = uiComboBox.SelectedIndex
            RaiseEvent SelectionChangeCommitted(sender, e)
        Else
            uiComboBox.SelectedIndex = _currentIndex
        End If
    End Sub
#End Region

#Region "Helper Routines"

    Public Sub SetError(ByVal message As String, Optional ByVal alignment As ErrorIconAlignment = ErrorIconAlignment.MiddleRight, Optional ByVal padding As Int32 = 2, Optional ByVal blinkrate As Int32 = 500, Optional ByVal style As ErrorBlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError) Implements IControlAndLabel.SetError
        ' Any existing error is cleared before the icon settings and the new message are applied.
        ' Passing an empty message leaves no error shown.
        _errorProvider.SetError(uiComboBox, String.Empty)
        _errorProvider.SetIconAlignment(uiComboBox, alignment)
        _errorProvider.SetIconPadding(uiComboBox, padding)
        ' Blink rate and style are set on the provider as a whole, and here the provider serves
        ' only this combo box.
        _errorProvider.BlinkRate = blinkrate
        _errorProvider.BlinkStyle = style
        _errorProvider.SetError(uiComboBox, message)
    End Sub

    Private Sub ResizeControl()
        Dim stringSize As SizeF
        Using g As System.Drawing.Graphics = Me.CreateGraphics()
            stringSize = g.MeasureString(_description, Me.Font)
        End Using
        ' The width is the larger of the combo box width plus 10 and the measured description
        ' width plus 1, and the height is kept. With a 100-pixel combo box and a description
        ' measuring 152.3, the result is max(110, 153) = 153.
        Me.Size = New Size(Math.Max((Me.uiComboBox.Width + 10), CType(stringSize.Width, Int32) + 1), Me.Height)
        Me.Invalidate()
    End Sub
#End Region
End Class
