''' <summary>
''' Data behind the data recorder setup view: the selected recorder block (BlockList), its channels
''' and their assignments (ChannelList, bound to the channel grid) and its triggers (TriggerList).
''' </summary>
<System.ComponentModel.DesignerCategory("Code")>
Public Class EventRecorderDataSet
    Inherits DataSet

    ''' <summary>
    ''' The three tables are created with the data set and never replaced, so the properties below
    ''' always return the same instances that Tables holds.
    ''' </summary>
    Private ReadOnly _blockList As New BlockListDataTable
    Private ReadOnly _channelList As New ChannelListDataTable
    ''' <summary>
    ''' No columns are defined for this table here, and its rows are plain DataRow objects read by
    ''' column name, unlike the two typed tables.
    ''' </summary>
    Private ReadOnly _triggerList As New DataTable("TriggerList")

    Public Sub New()
        DataSetName = "EventRecorderDataSet"
        ' Each table goes into Tables under its own name (BlockList, ChannelList, TriggerList). A
        ' DataSet rejects a second table with the same name, and a table can belong to only one
        ' DataSet.
        Tables.Add(_blockList)
        Tables.Add(_channelList)
        Tables.Add(_triggerList)
    End Sub

    Public ReadOnly Property BlockList As BlockListDataTable
        Get
            Return _blockList
        End Get
    End Property

    Public ReadOnly Property ChannelList As ChannelListDataTable
        Get
            Return _channelList
        End Get
    End Property

    Public ReadOnly Property TriggerList As DataTable
        Get
            Return _triggerList
        End Get
    End Property

    Public Class BlockListDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("BlockList")
            Columns.Add("BlockNumber", GetType(Integer))
            Columns.Add("BlockName", GetType(String))
        End Sub

        ''' <summary>
        ''' NewRow calls the NewRowFromBuilder override below, so the cast to BlockListRow always
        ''' succeeds. The row stays detached until it is added to Rows, and its columns hold DBNull
        ''' until they are set.
        ''' </summary>
        Public Function NewBlockListRow() As BlockListRow
            Return CType(NewRow(), BlockListRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New BlockListRow(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable which row type it builds, so the row arrays it creates internally are
        ''' typed as BlockListRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(BlockListRow)
        End Function
    End Class

    Public Class BlockListRow
        Inherits DataRow

        ''' <summary>
        ''' Only a DataTable supplies a DataRowBuilder, so rows of this type are created only
        ''' through the table's NewRow.
        ''' </summary>
        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property BlockNumber As Integer
            Get
                ' CInt of DBNull throws InvalidCastException, so BlockNumber must be set before it
                ' is read. The same holds for every property in these row classes, including those
                ' using CStr.
                Return CInt(Me("BlockNumber"))
            End Get
            Set(value As Integer)
                Me("BlockNumber") = value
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
    End Class

    Public Class ChannelListDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ChannelList")
            ' BlockNumber ties a channel to a BlockList row by value only. No DataRelation or
            ' constraint is defined between the tables, so a channel is matched to its block by
            ' comparing numbers.
            Columns.Add("BlockNumber", GetType(Integer))
            Columns.Add("PortNumber", GetType(Integer))
            Columns.Add("PortName", GetType(String))
            Columns.Add("Assignment", GetType(String))
            Columns.Add("UserDescription", GetType(String))
        End Sub

        Public Function NewChannelListRow() As ChannelListRow
            Return CType(NewRow(), ChannelListRow)
        End Function

        ''' <summary>
        ''' This follows the BlockListDataTable pattern: NewRow yields a ChannelListRow, so the cast
        ''' in NewChannelListRow holds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New ChannelListRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(ChannelListRow)
        End Function
    End Class

    Public Class ChannelListRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property BlockNumber As Integer
            Get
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

        Public Property UserDescription As String
            Get
                Return CStr(Me("UserDescription"))
            End Get
            Set(value As String)
                Me("UserDescription") = value
            End Set
        End Property
    End Class
End Class
