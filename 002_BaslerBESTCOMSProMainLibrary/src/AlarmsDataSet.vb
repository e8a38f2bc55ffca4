''' <summary>
''' Typed dataset over the alarm tables of the application database (ControllerTypes,
''' AlarmStructures, AlarmDescriptions, MLStrings). Columns are those the alarm import and the
''' alarm configuration screen read and write.
''' </summary>
Partial Public Class AlarmsDataSet
    Inherits DataSet

    ''' <summary>
    ''' Each table property is a read-only auto-property; the constructor sets its backing field
    ''' once, so callers always get the same table instance that is also held in Tables.
    ''' </summary>
    Public ReadOnly Property ControllerTypes As ControllerTypesDataTable
    Public ReadOnly Property AlarmStructures As AlarmStructuresDataTable
    Public ReadOnly Property AlarmDescriptions As AlarmDescriptionsDataTable
    Public ReadOnly Property MLStrings As MLStringsDataTable

    Public Sub New()
        ' The constructor builds all four tables and registers them under their TableName values,
        ' so they can also be reached as Tables("ControllerTypes") and so on.
        DataSetName = "AlarmsDataSet"
        _ControllerTypes = New ControllerTypesDataTable()
        _AlarmStructures = New AlarmStructuresDataTable()
        _AlarmDescriptions = New AlarmDescriptionsDataTable()
        _MLStrings = New MLStringsDataTable()
        ' Adding the tables in this order fixes their index in Tables: ControllerTypes is 0 and
        ' MLStrings is 3.
        Tables.AddRange(New DataTable() {_ControllerTypes, _AlarmStructures, _AlarmDescriptions, _MLStrings})
    End Sub

    ''' <summary>
    ''' Adds the columns to a table and sets its primary key from the named columns.
    ''' </summary>
    Private Shared Sub DefineColumns(table As DataTable, columns As Object(,), ParamArray key As String())
        ' Columns is a two-dimensional array whose rows are (name, type) pairs; GetUpperBound(0)
        ' is the last row index, so a three-row array such as the ControllerTypes one runs i = 0,
        ' 1, 2 and adds three columns in that order.
        For i As Integer = 0 To columns.GetUpperBound(0)
            ' The second entry must be a Type or CType throws InvalidCastException; a name already
            ' in the table makes Columns.Add throw DuplicateNameException.
            table.Columns.Add(CStr(columns(i, 0)), CType(columns(i, 1), Type))
        Next
        ' The key is built after every column exists, in the order the names are given. Setting
        ' PrimaryKey also adds a unique constraint and disallows DBNull in those columns, so a row
        ' that lacks a key value or repeats one is rejected when added to Rows.
        table.PrimaryKey = key.Select(Function(name) table.Columns(name)).ToArray()
    End Sub

    Public Class ControllerTypesDataTable
        Inherits TypedTableBase(Of ControllerTypesRow)

        Public Sub New()
            TableName = "ControllerTypes"
            ' The single-column key lets Rows.Find(controllerTypeID) return the matching row.
            DefineColumns(Me, {{"ControllerTypeID", GetType(Integer)}, {"ControllerID", GetType(Integer)}, {"Name", GetType(String)}}, "ControllerTypeID")
        End Sub

        Public Function NewControllerTypesRow() As ControllerTypesRow
            ' NewRow goes through NewRowFromBuilder below, so the cast succeeds; the row is
            ' detached until it is added with Rows.Add.
            Return CType(NewRow(), ControllerTypesRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            ' DataTable calls this whenever it creates a row, including when rows are loaded or
            ' imported, so every row of the table is a ControllerTypesRow and the typed properties
            ' can be used on it.
            Return New ControllerTypesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' GetRowType tells the base class which row class NewRowFromBuilder makes, and it must
            ' name that same class.
            Return GetType(ControllerTypesRow)
        End Function
    End Class

    Public Class AlarmStructuresDataTable
        Inherits TypedTableBase(Of AlarmStructuresRow)

        Public Sub New()
            TableName = "AlarmStructures"
            ' ControllerTypeID and MLStringID share names with columns of other tables, but this
            ' constructor declares no DataRelation or foreign-key constraint between them, so the
            ' dataset accepts any integer here.
            DefineColumns(Me, {{"AlarmStructureID", GetType(Integer)}, {"ControllerTypeID", GetType(Integer)}, {"Name", GetType(String)}, {"MLStringID", GetType(Integer)}}, "AlarmStructureID")
        End Sub

        Public Function NewAlarmStructuresRow() As AlarmStructuresRow
            Return CType(NewRow(), AlarmStructuresRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New AlarmStructuresRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(AlarmStructuresRow)
        End Function
    End Class

    Public Class AlarmDescriptionsDataTable
        Inherits TypedTableBase(Of AlarmDescriptionsRow)

        Public Sub New()
            TableName = "AlarmDescriptions"
            ' The key is the pair (StringID, AlarmStructureID): rows (5, 1) and (5, 2) can both be
            ' present, while adding a second (5, 1) throws ConstraintException.
            DefineColumns(Me, {{"StringID", GetType(Integer)}, {"AlarmStructureID", GetType(Integer)}, {"BitNumber", GetType(Integer)}, {"Description", GetType(String)},
                               {"OverrideNumber", GetType(Integer)}, {"DisableNotification", GetType(Boolean)}, {"MLStringID", GetType(Integer)}}, "StringID", "AlarmStructureID")
            ' The database numbers new descriptions; rows added here count down from -1 until saved.
            With Columns("StringID")
                ' AutoIncrement fills StringID only when a new row leaves it unset; a value set
                ' explicitly, as on rows loaded from the database, is kept.
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
        End Sub

        Public Function NewAlarmDescriptionsRow() As AlarmDescriptionsRow
            Return CType(NewRow(), AlarmDescriptionsRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New AlarmDescriptionsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(AlarmDescriptionsRow)
        End Function
    End Class

    Public Class MLStringsDataTable
        Inherits TypedTableBase(Of MLStringsRow)

        Public Sub New()
            TableName = "MLStrings"
            ' One MLStringID holds one Value per Language: (12, "en") and (12, "de") are separate
            ' rows, while a second (12, "en") is rejected.
            DefineColumns(Me, {{"MLStringID", GetType(Integer)}, {"Language", GetType(String)}, {"Value", GetType(String)}}, "MLStringID", "Language")
        End Sub

        Public Function NewMLStringsRow() As MLStringsRow
            Return CType(NewRow(), MLStringsRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New MLStringsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MLStringsRow)
        End Function
    End Class

    ''' <summary>
    ''' Row classes wrap the columns by name; the Friend constructor keeps creation inside this
    ''' assembly, where the table's NewRowFromBuilder uses it.
    ''' </summary>
    Public Class ControllerTypesRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ControllerTypeID As Integer
            Get
                ' CInt on a DBNull value throws InvalidCastException, so this getter must not be
                ' read on a row whose ControllerTypeID is still unset.
                Return CInt(Me("ControllerTypeID"))
            End Get
            Set(value As Integer)
                ' Writing through the row indexer applies the column's type and the table's
                ' constraints: on a row already in the table, a value equal to another row's key
                ' throws ConstraintException.
                Me("ControllerTypeID") = value
            End Set
        End Property

        Public Property ControllerID As Integer
            Get
                Return CInt(Me("ControllerID"))
            End Get
            Set(value As Integer)
                Me("ControllerID") = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return CStr(Me("Name"))
            End Get
            Set(value As String)
                Me("Name") = value
            End Set
        End Property
    End Class

    Public Class AlarmStructuresRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property AlarmStructureID As Integer
            Get
                Return CInt(Me("AlarmStructureID"))
            End Get
            Set(value As Integer)
                Me("AlarmStructureID") = value
            End Set
        End Property

        Public Property ControllerTypeID As Integer
            Get
                Return CInt(Me("ControllerTypeID"))
            End Get
            Set(value As Integer)
                Me("ControllerTypeID") = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return CStr(Me("Name"))
            End Get
            Set(value As String)
                Me("Name") = value
            End Set
        End Property

        Public Property MLStringID As Integer
            Get
                Return CInt(Me("MLStringID"))
            End Get
            Set(value As Integer)
                Me("MLStringID") = value
            End Set
        End Property
    End Class

    Public Class AlarmDescriptionsRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property StringID As Integer
            Get
                ' On a row created by NewAlarmDescriptionsRow this already holds the
                ' auto-increment value, so it can be read before any set.
                Return CInt(Me("StringID"))
            End Get
            Set(value As Integer)
                ' Setting StringID replaces the auto-increment value; the pair with
                ' AlarmStructureID must stay unique within the table.
                Me("StringID") = value
            End Set
        End Property

        Public Property AlarmStructureID As Integer
            Get
                Return CInt(Me("AlarmStructureID"))
            End Get
            Set(value As Integer)
                Me("AlarmStructureID") = value
            End Set
        End Property

        Public Property BitNumber As Integer
            Get
                Return CInt(Me("BitNumber"))
            End Get
            Set(value As Integer)
                Me("BitNumber") = value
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

        Public Property OverrideNumber As Integer
            Get
                Return CInt(Me("OverrideNumber"))
            End Get
            Set(value As Integer)
                Me("OverrideNumber") = value
            End Set
        End Property

        Public Property DisableNotification As Boolean
            Get
                ' CBool on a DBNull value throws InvalidCastException like the integer getters, so
                ' DisableNotification must be set on every new row before it is read.
                Return CBool(Me("DisableNotification"))
            End Get
            Set(value As Boolean)
                Me("DisableNotification") = value
            End Set
        End Property

        Public Property MLStringID As Integer
            Get
                Return CInt(Me("MLStringID"))
            End Get
            Set(value As Integer)
                Me("MLStringID") = value
            End Set
        End Property
    End Class

    Public Class MLStringsRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property MLStringID As Integer
            Get
                ' MLStringID and Language together form the key, so changing either on a row in
                ' the table can collide with another row.
                Return CInt(Me("MLStringID"))
            End Get
            Set(value As Integer)
                Me("MLStringID") = value
            End Set
        End Property

        Public Property Language As String
            Get
                Return CStr(Me("Language"))
            End Get
            Set(value As String)
                Me("Language") = value
            End Set
        End Property

        Public Property Value As String
            Get
                Return CStr(Me("Value"))
            End Get
            Set(value As String)
                Me("Value") = value
            End Set
        End Property
    End Class
End Class
