Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
'''  Interface for the ComboBox controls.
''' </summary>
''' <remarks></remarks>
Public Interface IComboBox

    ''' <summary>
    ''' Event fired when the user presses Enter while focus is on this control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event EnterKeyPressed(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Event fired when before then selection change
    ''' </summary>
    ''' <param name="sener"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event BeforeSelectionChangeCommitted(sener As Object, e As CancelEventArgs)

    ''' <summary>
    ''' Event fired before then selected index changes
    ''' </summary>
    ''' <param name="sener"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event BeforeSelectedIndexChanged(sener As Object, e As CancelEventArgs)

    ''' <summary>
    ''' Event fired before then selected value changes
    ''' </summary>
    ''' <param name="sener"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event BeforeSelectedValueChanged(sener As Object, e As CancelEventArgs)

    ''' <summary>
    ''' Event fired when then selected index changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event SelectedIndexChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Event fired when then selected value changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event SelectedValueChanged(sender As Object, e As EventArgs)


    ''' <summary>
    ''' Event fired when then selection change has been committed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Event SelectionChangeCommitted(sender As Object, e As EventArgs)


    ''' <summary>
    ''' Replacement property for the combobox.  This property takes the place of the text of the combobox
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue("")> _
    <Description("User programmable description used for printing")> _
    Property UserProgrammableDescription() As String


    ''' <summary>
    ''' Stores the state of the contol
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <Description("Stores the old state of the control.")> _
    Property OldState() As Integer

    ''' <summary>
    ''' Sets the background color for the control and the label
    ''' </summary>
    ''' <remarks></remarks>
    Property BackColor() As Color

    ''' <summary>
    ''' Gets or sets the currently selected item in the ComboBox.  Returns a
    ''' value of negative one (-1) if the ComboBox's text has changed but has
    ''' not been added to the Items collection.
    ''' </summary>
    Property SelectedIndex() As Integer


    ''' <summary>
    ''' Gets or sets the object that contains data about the control.  This property
    ''' is primarily used by linked components in the .NET framework.
    ''' </summary>
    ''' <remarks>Inherited from System.Windows.Forms.Control</remarks>
    Property Tag() As Object

    ''' <summary>
    ''' Gets or sets the name of the control.  This property is primarily used
    ''' by linked components in the .NET framework.
    ''' </summary>
    ''' <remarks>Inherited from System.Windows.Forms.Control</remarks>
    ReadOnly Property Name() As String

    ''' <summary>
    ''' Gets the collection of items contained in the ComboBox.
    ''' </summary>
    ReadOnly Property Items() As ComboBox.ObjectCollection

    ''' <summary>
    ''' Gets or sets the current text in the ComboBox.  Note that if you
    ''' change the text in the ComboBox, the Value and SelectedIndex properties
    ''' return incorrect values until the user enters the text into the list
    ''' or the object loses focus.
    ''' </summary>
    ReadOnly Property Text() As String

    ''' <summary>
    ''' Gets the parent container of the control.  This property is primarily used
    ''' for linked components in the .NET framework.
    ''' </summary>
    ReadOnly Property Parent() As Control


    ''' <summary>
    ''' Automatically adjusts the width of the drop-down area of the ComboBox
    ''' depending on the length of the items in the list.
    ''' </summary>
    ''' <remarks></remarks>
    Sub AdjustComboBoxWidth()

End Interface
