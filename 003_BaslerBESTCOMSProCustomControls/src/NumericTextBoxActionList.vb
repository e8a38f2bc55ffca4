''' <summary>
''' Designer smart-tag action list for NumericTextBox. The constructor keeps the component as a
''' typed control. ColumnNumber reads the control directly but writes through SetPropertyByName.
''' AddActionItems builds a Main group for Name and Text and a column group for ColumnNumber.
''' </summary>
Public Class NumericTextBoxActionList
    Inherits SmartTagDesigners.SmartTagActionListBase

    Private m_Control As NumericTextBox
    Public Sub New(ByVal component As System.ComponentModel.IComponent)
        MyBase.New(component)

        ' DirectCast throws InvalidCastException if the designer passes any other component type.
        m_Control = DirectCast(component, NumericTextBox)
    End Sub


    ''' <summary>
    ''' Column the control appears in.
    ''' </summary>
    Public Property ColumnNumber() As Integer
        Get
            Return m_Control.ColumnNumber
        End Get
        Set(ByVal value As Integer)
            SetPropertyByName(m_Control, "ColumnNumber", value)
        End Set
    End Property

    ''' <summary>
    ''' Add items to the smart tag.
    ''' </summary>
    Public Overrides Sub AddActionItems()
        AddActionHeader("Main")
        AddActionProperty("Name", "Name:", "Main", "Set the control name")
        AddActionProperty("Text", "Text:", "Main", "Set the control text")

        AddActionHeader("Column Control Data")
        ' The category string must match the header text above for the item to be grouped under
        ' it.
        AddActionProperty("ColumnNumber", "Column Number", "Column Control Data", "Set the column number this control will be displayed in.")
    End Sub

End Class
