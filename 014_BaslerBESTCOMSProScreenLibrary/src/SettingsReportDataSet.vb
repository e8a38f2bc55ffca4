''' <summary>
''' Data behind the settings report view: one BlockPort row per reported block port, with its
''' assignment and description.
''' </summary>
<System.ComponentModel.DesignerCategory("Code")>
Public Class SettingsReportDataSet
    Inherits DataSet

    ''' <summary>
    ''' This is the only table in the data set. It is created once and returned unchanged by
    ''' BlockPort.
    ''' </summary>
    Private ReadOnly _blockPort As New BlockPortDataTable

    Public Sub New()
        DataSetName = "SettingsReportDataSet"
        Tables.Add(_blockPort)
    End Sub

    Public ReadOnly Property BlockPort As BlockPortDataTable
        Get
            Return _blockPort
        End Get
    End Property

    Public Class BlockPortDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("BlockPort")
            Columns.Add("BlockNumber", GetType(Integer))
            Columns.Add("PortNumber", GetType(Integer))
            ' PortType and GroupNumber are stored as integers. GroupNumber has no typed property
            ' on BlockPortRow, so it is read and written by column name, as in row("GroupNumber").
            Columns.Add("PortType", GetType(Integer))
            Columns.Add("GroupNumber", GetType(Integer))
            Columns.Add("BlockName", GetType(String))
            Columns.Add("PortName", GetType(String))
            Columns.Add("Assignment", GetType(String))
            Columns.Add("Description", GetType(String))
        End Sub

        ''' <summary>
        ''' NewRow goes through the NewRowFromBuilder override below, so the result is a
        ''' BlockPortRow. It stays detached until it is added to Rows, with every column DBNull
        ''' until set.
        ''' </summary>
        Public Function NewBlockPortRow() As BlockPortRow
            Return CType(NewRow(), BlockPortRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New BlockPortRow(builder)
        End Function

        ''' <summary>
        ''' Lets DataTable type the row arrays it creates internally as BlockPortRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(BlockPortRow)
        End Function
    End Class

    Public Class BlockPortRow
        Inherits DataRow

        ''' <summary>
        ''' Only a DataTable supplies a DataRowBuilder, so BlockPortRow objects come only from
        ''' BlockPortDataTable.NewRow.
        ''' </summary>
        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property BlockNumber As Integer
            Get
                ' CInt throws InvalidCastException on a DBNull cell, so each integer property must
                ' be set before it is read. CStr behaves the same way for the string properties.
                Return CInt(Me("BlockNumber"))
            End Get
            Set(value As Integer)
                Me("BlockNumber") = value
            End Set
        End Property

        Public Property PortNumber As Integer
            Get
                Return CInt(Me("PortNumber"))
            End Get
            Set(value As Integer)
                Me("PortNumber") = value
            End Set
        End Property

        Public Property PortType As Integer
            Get
                Return CInt(Me("PortType"))
            End Get
            Set(value As Integer)
                Me("PortType") = value
            End Set
        End Property

        Public Property BlockName As String
            Get
                Return CStr(Me("BlockName"))
            End Get
            Set(value As String)
                Me("BlockName") = value
            End Set
        End Property

        Public Property PortName As String
            Get
                Return CStr(Me("PortName"))
            End Get
            Set(value As String)
                Me("PortName") = value
            End Set
        End Property

        Public Property Assignment As String
            Get
                Return CStr(Me("Assignment"))
            End Get
            Set(value As String)
                Me("Assignment") = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return CStr(Me("Description"))
            End Get
            Set(value As String)
                Me("Description") = value
            End Set
        End Property
    End Class
End Class
