Option Strict Off
Option Explicit On

' The data set members the ConfigDifferences designer files lack: the data set's tables and
' relations, the BlockDifferences table's constructor and columns, the rest of its row, the
' BlockInfo and ProductInfo rows, and the row change events.
Partial Public Class ConfigDifferences
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Set once in the constructor and never replaced, so the BlockDifferences property and both
    ''' relations built there keep referring to this same table object.
    ''' </summary>
    Private tableBlockDifferences As BlockDifferencesDataTable

    Private tablePortDifferences As PortDifferencesDataTable

    Private tableBlockInfo As BlockInfoDataTable

    Private tableProductInfo As ProductInfoDataTable

    ''' <summary>
    ''' Builds the data set in a fixed order: each table is created and added before the relations
    ''' that read its columns, and BeginInit and EndInit wrap the whole build.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.DataSetName = "ConfigDifferences"
        Me.tableBlockDifferences = New BlockDifferencesDataTable()
        ' Tables are added in this order, so the data set's Tables collection holds them at
        ' indexes 0 to 3: BlockDifferences, PortDifferences, BlockInfo, ProductInfo.
        MyBase.Tables.Add(Me.tableBlockDifferences)
        Me.tablePortDifferences = New PortDifferencesDataTable()
        MyBase.Tables.Add(Me.tablePortDifferences)
        Me.tableBlockInfo = New BlockInfoDataTable()
        MyBase.Tables.Add(Me.tableBlockInfo)
        Me.tableProductInfo = New ProductInfoDataTable()
        MyBase.Tables.Add(Me.tableProductInfo)
        ' Links each BlockDifferences row to its port rows through the key pair (BlockName,
        ' BlockNumber), and the two arrays pair column by column. For example, a parent ("Timer",
        ' 5) finds only the port rows whose name is "Timer" and whose number is 5. Passing False
        ' creates no unique or foreign-key constraint, so a port row without a matching block is
        ' allowed, and two block rows with the same key are not rejected.
        Me.Relations.Add(New Global.System.Data.DataRelation("Ports", New Global.System.Data.DataColumn() {Me.tableBlockDifferences.BlockNameColumn, Me.tableBlockDifferences.BlockNumberColumn}, New Global.System.Data.DataColumn() {Me.tablePortDifferences.BlockNameColumn, Me.tablePortDifferences.BlockNumberColumn}, False))
        ' Uses the same (BlockName, BlockNumber) key as "Ports" and also creates no constraints,
        ' so BlockInfo child rows are found by matching both values, not by row position.
        Me.Relations.Add(New Global.System.Data.DataRelation("BlockInfo", New Global.System.Data.DataColumn() {Me.tableBlockDifferences.BlockNameColumn, Me.tableBlockDifferences.BlockNumberColumn}, New Global.System.Data.DataColumn() {Me.tableBlockInfo.BlockNameColumn, Me.tableBlockInfo.BlockNumberColumn}, False))
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Returns the table this instance built in its constructor. It is never Nothing after
    ''' construction.
    ''' </summary>
    Public ReadOnly Property BlockDifferences() As BlockDifferencesDataTable
        Get
            Return Me.tableBlockDifferences
        End Get
    End Property

    ''' <summary>
    ''' The difference report's grids name their cases with columns of this table. A column's
    ''' ToString gives its ColumnName when the column has no expression, so those cases match the
    ''' grid FieldName only while the names agree.
    ''' </summary>
    Public ReadOnly Property PortDifferences() As PortDifferencesDataTable
        Get
            Return Me.tablePortDifferences
        End Get
    End Property

    Public ReadOnly Property BlockInfo() As BlockInfoDataTable
        Get
            Return Me.tableBlockInfo
        End Get
    End Property

    Public ReadOnly Property ProductInfo() As ProductInfoDataTable
        Get
            Return Me.tableProductInfo
        End Get
    End Property

    Partial Public Class BlockDifferencesDataTable

        ''' <summary>
        ''' TableName is set first, before BeginInit, so the name is in place before InitClass runs
        ''' and before the table is added to the data set.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "BlockDifferences"
            Me.BeginInit
            ' The data set's constructor reads BlockNameColumn and BlockNumberColumn right after
            ' this constructor returns and passes them to its relations, so those columns must
            ' already exist when this call finishes.
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Each column property returns a cached column object. The row properties and the
        ''' relations use these objects instead of looking columns up by name, so renaming a column
        ''' does not break them.
        ''' </summary>
        Public ReadOnly Property BlockNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlockName
            End Get
        End Property

        Public ReadOnly Property BlockNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlockNumber
            End Get
        End Property

        ''' <summary>
        ''' The Left columns and the Right columns hold the same block fields, one set taken from
        ''' each of the two configurations being compared. A report row sets them side by side so
        ''' the views can test each pair for a difference.
        ''' </summary>
        Public ReadOnly Property LeftBlockNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftBlockName
            End Get
        End Property

        Public ReadOnly Property LeftBlockNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftBlockNumber
            End Get
        End Property

        Public ReadOnly Property LeftBlockTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftBlockType
            End Get
        End Property

        Public ReadOnly Property LeftStrategyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftStrategy
            End Get
        End Property

        Public ReadOnly Property LeftOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftOrder
            End Get
        End Property

        Public ReadOnly Property LeftUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftUserDescription
            End Get
        End Property

        Public ReadOnly Property LeftBlockGroupIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftBlockGroupId
            End Get
        End Property

        Public ReadOnly Property LeftAssignedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftAssigned
            End Get
        End Property

        Public ReadOnly Property RightBlockNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightBlockName
            End Get
        End Property

        Public ReadOnly Property RightBlockNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightBlockNumber
            End Get
        End Property

        Public ReadOnly Property RightBlockTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightBlockType
            End Get
        End Property

        Public ReadOnly Property RightStrategyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightStrategy
            End Get
        End Property

        Public ReadOnly Property RightOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightOrder
            End Get
        End Property

        Public ReadOnly Property RightUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightUserDescription
            End Get
        End Property

        Public ReadOnly Property RightBlockGroupIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightBlockGroupId
            End Get
        End Property

        Public ReadOnly Property RightAssignedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightAssigned
            End Get
        End Property

        ''' <summary>
        ''' The Exists columns are plain Boolean cells that are stored, not computed. Each holds
        ''' only what was last written to it and never updates when the Left or Right values change.
        ''' </summary>
        Public ReadOnly Property DifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDifferenceExists
            End Get
        End Property

        Public ReadOnly Property StructureDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStructureDifferenceExists
            End Get
        End Property

        Public ReadOnly Property PortStructureDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortStructureDifferenceExists
            End Get
        End Property

        Public ReadOnly Property ExecutionStrategyDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExecutionStrategyDifferenceExists
            End Get
        End Property

        Public ReadOnly Property UserDescriptionDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUserDescriptionDifferenceExists
            End Get
        End Property

        Public ReadOnly Property PortAssignmentDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortAssignmentDifferenceExists
            End Get
        End Property

        Public ReadOnly Property PortUserDescrDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortUserDescrDifferenceExists
            End Get
        End Property

        Public ReadOnly Property AllowCopyUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAllowCopyUserDescription
            End Get
        End Property

        ''' <summary>
        ''' Returns the live row count, so it changes as rows are added or removed. It includes rows
        ''' that are marked deleted but not yet removed by AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so an index outside 0 to Count-1 throws. A row of any type other
        ''' than BlockDifferencesRow fails the cast.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As BlockDifferencesRow
            Get
                Return CType(Me.Rows(index), BlockDifferencesRow)
            End Get
        End Property
    End Class

    Partial Public Class BlockDifferencesRow

        ''' <summary>
        ''' The getter casts the raw cell to a String, so reading a cell that holds DBNull fails the
        ''' cast instead of returning Nothing. Check the cell for null before reading it.
        ''' </summary>
        Public Property RightBlockType() As String
            Get
                Return CType(Me(Me.tableBlockDifferences.RightBlockTypeColumn), String)
            End Get
            Set
                ' Writing through the row's indexer raises the table's column-change and
                ' row-change events. A row that is not in an edit changes its state at once, for
                ' example from Unchanged to Modified.
                Me(Me.tableBlockDifferences.RightBlockTypeColumn) = value
            End Set
        End Property

        Public Property RightStrategy() As String
            Get
                Return CType(Me(Me.tableBlockDifferences.RightStrategyColumn), String)
            End Get
            Set
                Me(Me.tableBlockDifferences.RightStrategyColumn) = value
            End Set
        End Property

        Public Property RightOrder() As String
            Get
                Return CType(Me(Me.tableBlockDifferences.RightOrderColumn), String)
            End Get
            Set
                Me(Me.tableBlockDifferences.RightOrderColumn) = value
            End Set
        End Property

        Public Property RightUserDescription() As String
            Get
                Return CType(Me(Me.tableBlockDifferences.RightUserDescriptionColumn), String)
            End Get
            Set
                Me(Me.tableBlockDifferences.RightUserDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The cell is cast to Integer, so a DBNull group id cannot be read here, just as with the
        ''' String columns.
        ''' </summary>
        Public Property RightBlockGroupId() As Integer
            Get
                Return CType(Me(Me.tableBlockDifferences.RightBlockGroupIdColumn), Integer)
            End Get
            Set
                Me(Me.tableBlockDifferences.RightBlockGroupIdColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The Boolean cast follows the same rule: a DBNull cell fails the cast and does not read
        ''' as False.
        ''' </summary>
        Public Property RightAssigned() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.RightAssignedColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.RightAssignedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' DifferenceExists is stored on its own. Setting one of the specific flags below does not
        ''' change it, and setting it does not change them.
        ''' </summary>
        Public Property DifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.DifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.DifferenceExistsColumn) = value
            End Set
        End Property

        Public Property StructureDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.StructureDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.StructureDifferenceExistsColumn) = value
            End Set
        End Property

        Public Property PortStructureDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.PortStructureDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.PortStructureDifferenceExistsColumn) = value
            End Set
        End Property

        Public Property ExecutionStrategyDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.ExecutionStrategyDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.ExecutionStrategyDifferenceExistsColumn) = value
            End Set
        End Property

        Public Property UserDescriptionDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.UserDescriptionDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.UserDescriptionDifferenceExistsColumn) = value
            End Set
        End Property

        Public Property PortAssignmentDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.PortAssignmentDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.PortAssignmentDifferenceExistsColumn) = value
            End Set
        End Property

        Public Property PortUserDescrDifferenceExists() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.PortUserDescrDifferenceExistsColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.PortUserDescrDifferenceExistsColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The value is stored on the row as given, and no code in this class looks at it before
        ''' copying a user description.
        ''' </summary>
        Public Property AllowCopyUserDescription() As Boolean
            Get
                Return CType(Me(Me.tableBlockDifferences.AllowCopyUserDescriptionColumn), Boolean)
            End Get
            Set
                Me(Me.tableBlockDifferences.AllowCopyUserDescriptionColumn) = value
            End Set
        End Property
    End Class

    Partial Public Class PortDifferencesRow

        ''' <summary>
        ''' The null test to make before reading the right-side user description of a port row. The
        ''' getters in this class cast without checking and fail on DBNull.
        ''' </summary>
        Public Function IsRightUserDescriptionNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightUserDescriptionColumn)
        End Function
    End Class

    ''' <summary>
    ''' Holds one key/value line for each side, and belongs to a block through the "BlockInfo"
    ''' relation. The report's block-info grid marks LeftValue and RightValue red when their text
    ''' differs.
    ''' </summary>
    Public Class BlockInfoRow
        Inherits Global.System.Data.DataRow

        Private tableBlockInfo As BlockInfoDataTable

        ''' <summary>
        ''' Friend, so code outside the assembly cannot construct rows. Rows come into being through
        ''' the table's row builder, which makes sure each one belongs to a table.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cast and cached once here. A row built for any other table type
            ' would fail this cast, so it could never be created.
            Me.tableBlockInfo = CType(Me.Table, BlockInfoDataTable)
        End Sub

        Public Property BlockName() As String
            Get
                Return CType(Me(Me.tableBlockInfo.BlockNameColumn), String)
            End Get
            Set
                Me(Me.tableBlockInfo.BlockNameColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' BlockName and BlockNumber together must equal a BlockDifferences row's key for the
        ''' relation to find the parent. Because no constraint is enforced, a mismatch just leaves
        ''' the row without a parent.
        ''' </summary>
        Public Property BlockNumber() As Integer
            Get
                Return CType(Me(Me.tableBlockInfo.BlockNumberColumn), Integer)
            End Get
            Set
                Me(Me.tableBlockInfo.BlockNumberColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The Left and Right keys are separate columns, so one line can pair different keys from
        ''' the two sides. The block-info grid compares only the values, never the keys.
        ''' </summary>
        Public Property LeftKey() As String
            Get
                Return CType(Me(Me.tableBlockInfo.LeftKeyColumn), String)
            End Get
            Set
                Me(Me.tableBlockInfo.LeftKeyColumn) = value
            End Set
        End Property

        Public Property LeftValue() As String
            Get
                Return CType(Me(Me.tableBlockInfo.LeftValueColumn), String)
            End Get
            Set
                Me(Me.tableBlockInfo.LeftValueColumn) = value
            End Set
        End Property

        Public Property RightKey() As String
            Get
                Return CType(Me(Me.tableBlockInfo.RightKeyColumn), String)
            End Get
            Set
                Me(Me.tableBlockInfo.RightKeyColumn) = value
            End Set
        End Property

        Public Property RightValue() As String
            Get
                Return CType(Me(Me.tableBlockInfo.RightValueColumn), String)
            End Get
            Set
                Me(Me.tableBlockInfo.RightValueColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A card of product details for one device. This table takes part in neither relation, so its
    ''' rows are not tied to any block.
    ''' </summary>
    Public Class ProductInfoRow
        Inherits Global.System.Data.DataRow

        Private tableProductInfo As ProductInfoDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The owning ProductInfo table is cached here, just as BlockInfoRow does with its
            ' table.
            Me.tableProductInfo = CType(Me.Table, ProductInfoDataTable)
        End Sub

        ''' <summary>
        ''' The report's card view takes each card's title from this column, not from its default
        ''' caption. A DBNull here fails in that caption handler as well.
        ''' </summary>
        Public Property Caption() As String
            Get
                Return CType(Me(Me.tableProductInfo.CaptionColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.CaptionColumn) = value
            End Set
        End Property

        Public Property ControllerType() As String
            Get
                Return CType(Me(Me.tableProductInfo.ControllerTypeColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.ControllerTypeColumn) = value
            End Set
        End Property

        Public Property DeviceType() As String
            Get
                Return CType(Me(Me.tableProductInfo.DeviceTypeColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.DeviceTypeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Versions and dates are kept as strings, and the card view compares them as exact strings
        ''' across all rows. For example, "1.2" and "1.20" count as different and are both shown
        ''' red.
        ''' </summary>
        Public Property AppVersion() As String
            Get
                Return CType(Me(Me.tableProductInfo.AppVersionColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.AppVersionColumn) = value
            End Set
        End Property

        Public Property AppDate() As String
            Get
                Return CType(Me(Me.tableProductInfo.AppDateColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.AppDateColumn) = value
            End Set
        End Property

        Public Property BootVersion() As String
            Get
                Return CType(Me(Me.tableProductInfo.BootVersionColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.BootVersionColumn) = value
            End Set
        End Property

        Public Property BootDate() As String
            Get
                Return CType(Me(Me.tableProductInfo.BootDateColumn), String)
            End Get
            Set
                Me(Me.tableProductInfo.BootDateColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The handler signature shared by the BlockDifferences row-change events, which pass the
    ''' changed row along with its action.
    ''' </summary>
    Public Delegate Sub BlockDifferencesRowChangeEventHandler(ByVal sender As Object, ByVal e As BlockDifferencesRowChangeEvent)

    ''' <summary>
    ''' Carries the row and the DataRowAction of one change. Both are fixed when the object is built
    ''' and can only be read afterwards.
    ''' </summary>
    Public Class BlockDifferencesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As BlockDifferencesRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Keeps the row and the action exactly as given, without checking either, so a Nothing row
        ''' is passed on as it is.
        ''' </summary>
        Public Sub New(ByVal row As BlockDifferencesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As BlockDifferencesRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells the kinds of change apart, for example Add, Change or Delete, so a handler can
        ''' react only to the ones it cares about.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as the block handler, typed for PortDifferences rows.
    ''' </summary>
    Public Delegate Sub PortDifferencesRowChangeEventHandler(ByVal sender As Object, ByVal e As PortDifferencesRowChangeEvent)

    ''' <summary>
    ''' Works like BlockDifferencesRowChangeEvent, typed for port rows.
    ''' </summary>
    Public Class PortDifferencesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As PortDifferencesRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As PortDifferencesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As PortDifferencesRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern again, for rows of the BlockInfo table.
    ''' </summary>
    Public Delegate Sub BlockInfoRowChangeEventHandler(ByVal sender As Object, ByVal e As BlockInfoRowChangeEvent)

    ''' <summary>
    ''' Fixes the BlockInfo row and its action when it is built, and exposes them only for reading.
    ''' </summary>
    Public Class BlockInfoRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As BlockInfoRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As BlockInfoRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As BlockInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern again, for the ProductInfo table, which stands apart from the two relations.
    ''' </summary>
    Public Delegate Sub ProductInfoRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductInfoRowChangeEvent)

    ''' <summary>
    ''' Like the others, this holds the changed product-info row and its action, so a handler gets a
    ''' typed row and does not need to cast.
    ''' </summary>
    Public Class ProductInfoRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ProductInfoRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ProductInfoRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                ' Each typed event class holds only a reference to the row, so reading Row later
                ' shows the row's current values, not the values at the time of the change.
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
