Option Strict Off
Option Explicit On

''' <summary>
''' The settings of a device, one row per block, block context, port and port context, as
''' SettingsDataSetExtensions.Fill writes them. The relations give the settings report its
''' detail levels.
''' </summary>
Public Class Settings
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Tables are added before the relations because each relation reaches its columns through the
    ''' Block, BlockContext, BlockPorts and PortContext properties, which look a table up by name
    ''' and would find nothing yet. Every relation passes False for createConstraints, so no unique
    ''' or foreign-key constraint is created: a context or port row may name a block number that has
    ''' no Block row, and Block.Number is not made unique.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "Settings"
        Me.Tables.Add(New BlockDataTable())
        Me.Tables.Add(New BlockContextDataTable())
        Me.Tables.Add(New BlockPortsDataTable())
        Me.Tables.Add(New PortContextDataTable())
        ' Parent and child columns of a relation must share a data type. Block.Number and both
        ' BlockNumber columns are Short. Each block row's children here are its context rows, one
        ' per Context value; Block_BlockPorts does the same for its ports.
        Me.Relations.Add("Block_BlockContext", Me.Block.Columns("Number"), Me.BlockContext.Columns("BlockNumber"), False)
        Me.Relations.Add("Block_BlockPorts", Me.Block.Columns("Number"), Me.BlockPorts.Columns("BlockNumber"), False)
        ' A port is identified by three columns paired in order: BlockNumber, PortNumber and
        ' PortType, typed Short, Byte and Integer on both sides. Context is not part of the link,
        ' so a port row's children are all of its context rows; block 3, port 1, type 0 gets one
        ' child for each context stored for it.
        Me.Relations.Add("BlockPorts_PortContext", New Global.System.Data.DataColumn() {Me.BlockPorts.Columns("BlockNumber"), Me.BlockPorts.Columns("PortNumber"), Me.BlockPorts.Columns("PortType")}, New Global.System.Data.DataColumn() {Me.PortContext.Columns("BlockNumber"), Me.PortContext.Columns("PortNumber"), Me.PortContext.Columns("PortType")}, False)
    End Sub

    ''' <summary>
    ''' Each table property looks its table up by name on every call, so the names set in the table
    ''' constructors must stay Block, BlockContext, BlockPorts and PortContext.
    ''' </summary>
    Public ReadOnly Property Block() As BlockDataTable
        Get
            Return CType(Me.Tables("Block"), BlockDataTable)
        End Get
    End Property

    Public ReadOnly Property BlockContext() As BlockContextDataTable
        Get
            Return CType(Me.Tables("BlockContext"), BlockContextDataTable)
        End Get
    End Property

    Public ReadOnly Property BlockPorts() As BlockPortsDataTable
        Get
            Return CType(Me.Tables("BlockPorts"), BlockPortsDataTable)
        End Get
    End Property

    Public ReadOnly Property PortContext() As PortContextDataTable
        Get
            Return CType(Me.Tables("PortContext"), PortContextDataTable)
        End Get
    End Property

    ''' <summary>
    ''' The Block table sets no primary key, so it offers no Find method and two rows may hold the
    ''' same Number; finding a block by number means scanning the rows.
    ''' </summary>
    Public Class BlockDataTable
        Inherits Global.System.Data.TypedTableBase(Of BlockRow)

        ''' <summary>
        ''' Columns get no default value and keep AllowDBNull, so a new row starts with DBNull in
        ''' every column until it is assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Block"
            Me.Columns.Add("Name", GetType(String))
            ' Number is the parent column of both block relations, which need it to stay Short to
            ' match the BlockNumber columns of the child tables.
            Me.Columns.Add("Number", GetType(Short))
            Me.Columns.Add("TypeString", GetType(String))
            Me.Columns.Add("VersionString", GetType(String))
            Me.Columns.Add("Version", GetType(Byte))
            Me.Columns.Add("Revision", GetType(Byte))
            Me.Columns.Add("Date", GetType(Date))
            Me.Columns.Add("ExecutionTime", GetType(Short))
            Me.Columns.Add("MaxExecutions", GetType(Short))
            Me.Columns.Add("SpecialFunction", GetType(Short))
            Me.Columns.Add("Visible", GetType(Boolean))
            Me.Columns.Add("Group", GetType(Byte))
        End Sub

        ''' <summary>
        ''' NewRow builds its row through NewRowFromBuilder, so this cast always succeeds. The
        ''' returned row is detached until it is added to Rows.
        ''' </summary>
        Public Function NewBlockRow() As BlockRow
            Return CType(Me.NewRow, BlockRow)
        End Function

        ''' <summary>
        ''' Cloning or copying the table creates the new table through this method, so the copy
        ''' stays a BlockDataTable rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BlockDataTable()
        End Function

        ''' <summary>
        ''' Every row this table creates, whether through NewRow, Rows.Add with values or loading,
        ''' is built here as a BlockRow, which is what the typed casts rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BlockRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BlockRow)
        End Function
    End Class

    Public Class BlockRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' A DataRowBuilder is only handed out by a table, so rows come from NewBlockRow or the
        ''' table's own Add and Load paths, never from outside code.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Each getter casts the stored value directly. A column never assigned holds DBNull and
        ''' the cast then throws InvalidCastException; there are no IsNull helpers, so a caller has
        ''' to test the row's IsNull first. The same holds for every property of the row classes
        ''' below.
        ''' </summary>
        Public Property Name() As String
            Get
                Return CType(Me("Name"), String)
            End Get
            Set
                Me("Name") = value
            End Set
        End Property

        Public Property Number() As Short
            Get
                Return CType(Me("Number"), Short)
            End Get
            Set
                Me("Number") = value
            End Set
        End Property

        Public Property TypeString() As String
            Get
                Return CType(Me("TypeString"), String)
            End Get
            Set
                Me("TypeString") = value
            End Set
        End Property

        Public Property VersionString() As String
            Get
                Return CType(Me("VersionString"), String)
            End Get
            Set
                Me("VersionString") = value
            End Set
        End Property

        Public Property Version() As Byte
            Get
                Return CType(Me("Version"), Byte)
            End Get
            Set
                Me("Version") = value
            End Set
        End Property

        Public Property Revision() As Byte
            Get
                Return CType(Me("Revision"), Byte)
            End Get
            Set
                Me("Revision") = value
            End Set
        End Property

        ''' <summary>
        ''' The column is named Date; the property carries an underscore because Date is a Visual
        ''' Basic keyword.
        ''' </summary>
        Public Property _Date() As Date
            Get
                Return CType(Me("Date"), Date)
            End Get
            Set
                Me("Date") = value
            End Set
        End Property

        Public Property ExecutionTime() As Short
            Get
                Return CType(Me("ExecutionTime"), Short)
            End Get
            Set
                Me("ExecutionTime") = value
            End Set
        End Property

        Public Property MaxExecutions() As Short
            Get
                Return CType(Me("MaxExecutions"), Short)
            End Get
            Set
                Me("MaxExecutions") = value
            End Set
        End Property

        Public Property SpecialFunction() As Short
            Get
                Return CType(Me("SpecialFunction"), Short)
            End Get
            Set
                Me("SpecialFunction") = value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return CType(Me("Visible"), Boolean)
            End Get
            Set
                Me("Visible") = value
            End Set
        End Property

        Public Property Group() As Byte
            Get
                Return CType(Me("Group"), Byte)
            End Get
            Set
                Me("Group") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per block and context. The two-column primary key makes each pair unique, so adding
    ''' a second row for block 5, context 1 throws a ConstraintException, and both key columns
    ''' refuse DBNull.
    ''' </summary>
    Public Class BlockContextDataTable
        Inherits Global.System.Data.TypedTableBase(Of BlockContextRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "BlockContext"
            Me.Columns.Add("BlockNumber", GetType(Short))
            Me.Columns.Add("Context", GetType(Integer))
            Me.Columns.Add("ExecutionStrategy", GetType(String))
            Me.Columns.Add("ExecutionOrder", GetType(Integer))
            Me.Columns.Add("IsAssigned", GetType(Boolean))
            Me.Columns.Add("UserDescription", GetType(String))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("BlockNumber"), Me.Columns("Context")}
        End Sub

        ''' <summary>
        ''' Rows.Find matches key values in primary-key order, block number then context, and
        ''' returns Nothing when no row matches; FindByBlockNumberContext(5, 1) returns the row for
        ''' block 5 in context 1 if one was added.
        ''' </summary>
        Public Function FindByBlockNumberContext(ByVal BlockNumber As Short, ByVal Context As Integer) As BlockContextRow
            Return CType(Me.Rows.Find(New Object() {BlockNumber, Context}), BlockContextRow)
        End Function

        Public Function NewBlockContextRow() As BlockContextRow
            Return CType(Me.NewRow, BlockContextRow)
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BlockContextDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BlockContextRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BlockContextRow)
        End Function
    End Class

    ''' <summary>
    ''' Because BlockNumber and Context form the table's primary key, those two properties never
    ''' meet DBNull on a row that is in the table; the other four can.
    ''' </summary>
    Public Class BlockContextRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property BlockNumber() As Short
            Get
                Return CType(Me("BlockNumber"), Short)
            End Get
            Set
                Me("BlockNumber") = value
            End Set
        End Property

        Public Property Context() As Integer
            Get
                Return CType(Me("Context"), Integer)
            End Get
            Set
                Me("Context") = value
            End Set
        End Property

        Public Property ExecutionStrategy() As String
            Get
                Return CType(Me("ExecutionStrategy"), String)
            End Get
            Set
                Me("ExecutionStrategy") = value
            End Set
        End Property

        Public Property ExecutionOrder() As Integer
            Get
                Return CType(Me("ExecutionOrder"), Integer)
            End Get
            Set
                Me("ExecutionOrder") = value
            End Set
        End Property

        Public Property IsAssigned() As Boolean
            Get
                Return CType(Me("IsAssigned"), Boolean)
            End Get
            Set
                Me("IsAssigned") = value
            End Set
        End Property

        Public Property UserDescription() As String
            Get
                Return CType(Me("UserDescription"), String)
            End Get
            Set
                Me("UserDescription") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Ports carry no primary key, even though BlockNumber, PortNumber and PortType together are
    ''' the parent columns of BlockPorts_PortContext. Since that relation has no constraints,
    ''' duplicate port rows are allowed, and each duplicate would list the same PortContext rows as
    ''' its children.
    ''' </summary>
    Public Class BlockPortsDataTable
        Inherits Global.System.Data.TypedTableBase(Of BlockPortsRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "BlockPorts"
            Me.Columns.Add("BlockNumber", GetType(Short))
            ' PortNumber is a Byte, so port numbers range from 0 to 255; its type must stay equal
            ' to PortContext.PortNumber for the three-column relation.
            Me.Columns.Add("PortNumber", GetType(Byte))
            Me.Columns.Add("PortType", GetType(Integer))
            Me.Columns.Add("PortName", GetType(String))
            Me.Columns.Add("DataType", GetType(Integer))
            Me.Columns.Add("DataTypeString", GetType(String))
            Me.Columns.Add("DisplayBase", GetType(Integer))
            Me.Columns.Add("DisplayBaseString", GetType(String))
            Me.Columns.Add("DefaultNumberBase", GetType(Integer))
            Me.Columns.Add("DefaultNumberBaseString", GetType(String))
            Me.Columns.Add("SymbolType", GetType(Integer))
            Me.Columns.Add("SymbolTypeString", GetType(String))
        End Sub

        Public Function NewBlockPortsRow() As BlockPortsRow
            Return CType(Me.NewRow, BlockPortsRow)
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BlockPortsDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BlockPortsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BlockPortsRow)
        End Function
    End Class

    ''' <summary>
    ''' Unlike the context rows, every column here may hold DBNull, including the three columns that
    ''' link a port to its contexts.
    ''' </summary>
    Public Class BlockPortsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property BlockNumber() As Short
            Get
                Return CType(Me("BlockNumber"), Short)
            End Get
            Set
                Me("BlockNumber") = value
            End Set
        End Property

        Public Property PortNumber() As Byte
            Get
                Return CType(Me("PortNumber"), Byte)
            End Get
            Set
                Me("PortNumber") = value
            End Set
        End Property

        Public Property PortType() As Integer
            Get
                Return CType(Me("PortType"), Integer)
            End Get
            Set
                Me("PortType") = value
            End Set
        End Property

        Public Property PortName() As String
            Get
                Return CType(Me("PortName"), String)
            End Get
            Set
                Me("PortName") = value
            End Set
        End Property

        Public Property DataType() As Integer
            Get
                Return CType(Me("DataType"), Integer)
            End Get
            Set
                Me("DataType") = value
            End Set
        End Property

        Public Property DataTypeString() As String
            Get
                Return CType(Me("DataTypeString"), String)
            End Get
            Set
                Me("DataTypeString") = value
            End Set
        End Property

        Public Property DisplayBase() As Integer
            Get
                Return CType(Me("DisplayBase"), Integer)
            End Get
            Set
                Me("DisplayBase") = value
            End Set
        End Property

        Public Property DisplayBaseString() As String
            Get
                Return CType(Me("DisplayBaseString"), String)
            End Get
            Set
                Me("DisplayBaseString") = value
            End Set
        End Property

        Public Property DefaultNumberBase() As Integer
            Get
                Return CType(Me("DefaultNumberBase"), Integer)
            End Get
            Set
                Me("DefaultNumberBase") = value
            End Set
        End Property

        Public Property DefaultNumberBaseString() As String
            Get
                Return CType(Me("DefaultNumberBaseString"), String)
            End Get
            Set
                Me("DefaultNumberBaseString") = value
            End Set
        End Property

        Public Property SymbolType() As Integer
            Get
                Return CType(Me("SymbolType"), Integer)
            End Get
            Set
                Me("SymbolType") = value
            End Set
        End Property

        Public Property SymbolTypeString() As String
            Get
                Return CType(Me("SymbolTypeString"), String)
            End Get
            Set
                Me("SymbolTypeString") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per port and context. The four-column primary key extends the port's three linking
    ''' columns with Context, so a port holds at most one row per context; a duplicate throws
    ''' ConstraintException.
    ''' </summary>
    Public Class PortContextDataTable
        Inherits Global.System.Data.TypedTableBase(Of PortContextRow)

        ''' <summary>
        ''' BlockNumber, PortNumber and PortType repeat the types used in BlockPorts, as the
        ''' three-column relation requires.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "PortContext"
            Me.Columns.Add("BlockNumber", GetType(Short))
            Me.Columns.Add("PortNumber", GetType(Byte))
            Me.Columns.Add("PortType", GetType(Integer))
            Me.Columns.Add("Context", GetType(Integer))
            Me.Columns.Add("Assignment", GetType(String))
            Me.Columns.Add("AssignedBlockNumber", GetType(Integer))
            ' AssignedPortNumber is a UInteger and AssignedBlockNumber an Integer, unlike the Byte
            ' and Short used for a port's own numbers; no relation uses the assigned columns.
            Me.Columns.Add("AssignedPortNumber", GetType(UInteger))
            Me.Columns.Add("AssignedValue", GetType(Single))
            Me.Columns.Add("RamAddress", GetType(UInteger))
            Me.Columns.Add("UserDescription", GetType(String))
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("BlockNumber"), Me.Columns("PortNumber"), Me.Columns("PortType"), Me.Columns("Context")}
        End Sub

        ''' <summary>
        ''' Key values follow primary-key order. For block 2, port 4, port type 1 and context 0 the
        ''' call is FindByBlockNumberPortNumberPortTypeContext(2, 4, 1, 0); the result is Nothing
        ''' when no row matches.
        ''' </summary>
        Public Function FindByBlockNumberPortNumberPortTypeContext(ByVal BlockNumber As Short, ByVal PortNumber As Byte, ByVal PortType As Integer, ByVal Context As Integer) As PortContextRow
            Return CType(Me.Rows.Find(New Object() {BlockNumber, PortNumber, PortType, Context}), PortContextRow)
        End Function

        Public Function NewPortContextRow() As PortContextRow
            Return CType(Me.NewRow, PortContextRow)
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PortContextDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PortContextRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PortContextRow)
        End Function
    End Class

    ''' <summary>
    ''' The four key properties never meet DBNull on a row that is in the table; Assignment, the
    ''' assigned columns, RamAddress and UserDescription can.
    ''' </summary>
    Public Class PortContextRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' As with the other row classes, only the table constructs these rows; NewPortContextRow
        ''' is the way to get one.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property BlockNumber() As Short
            Get
                Return CType(Me("BlockNumber"), Short)
            End Get
            Set
                Me("BlockNumber") = value
            End Set
        End Property

        Public Property PortNumber() As Byte
            Get
                Return CType(Me("PortNumber"), Byte)
            End Get
            Set
                Me("PortNumber") = value
            End Set
        End Property

        Public Property PortType() As Integer
            Get
                Return CType(Me("PortType"), Integer)
            End Get
            Set
                Me("PortType") = value
            End Set
        End Property

        Public Property Context() As Integer
            Get
                Return CType(Me("Context"), Integer)
            End Get
            Set
                Me("Context") = value
            End Set
        End Property

        Public Property Assignment() As String
            Get
                Return CType(Me("Assignment"), String)
            End Get
            Set
                Me("Assignment") = value
            End Set
        End Property

        Public Property AssignedBlockNumber() As Integer
            Get
                Return CType(Me("AssignedBlockNumber"), Integer)
            End Get
            Set
                Me("AssignedBlockNumber") = value
            End Set
        End Property

        Public Property AssignedPortNumber() As UInteger
            Get
                Return CType(Me("AssignedPortNumber"), UInteger)
            End Get
            Set
                Me("AssignedPortNumber") = value
            End Set
        End Property

        Public Property AssignedValue() As Single
            Get
                Return CType(Me("AssignedValue"), Single)
            End Get
            Set
                Me("AssignedValue") = value
            End Set
        End Property

        Public Property RamAddress() As UInteger
            Get
                Return CType(Me("RamAddress"), UInteger)
            End Get
            Set
                Me("RamAddress") = value
            End Set
        End Property

        Public Property UserDescription() As String
            Get
                Return CType(Me("UserDescription"), String)
            End Get
            Set
                Me("UserDescription") = value
            End Set
        End Property
    End Class
End Class
