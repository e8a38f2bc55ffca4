Imports System.ComponentModel
Imports System.Drawing.Design

Friend Interface IColumnControl

    ''' <summary>
    ''' Get or Set the column that the control should be located in for PrintItem.
    ''' </summary>
    Property ColumnNumber() As Integer

    ''' <summary>
    ''' Indicates if column control has enough space to fit an error provider icon.
    ''' </summary>
    ReadOnly Property NeedsSpaceForErrorProvider() As Boolean

End Interface
