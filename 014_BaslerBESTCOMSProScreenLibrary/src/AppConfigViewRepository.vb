' Keeps two DataSets describing an application's blocks and their input and output ports: a
' working set that the load and refresh methods fill from the controller's and the application's
' block lists, and a view copy that the screen reads through MainTable and MainIOTable. The
' constructor builds the schema and clones it for the view. The schema is a block table keyed by
' block name and a port table keyed by block name, port number and port type, joined by a
' relation. LoadBlocks fills the working set once and merges it into the view. RefreshDataSet
' later re-reads whole blocks, or only RAM values, into the working set under a lock, records
' which blocks differ between the RAM, Flash and file assignments, and sets NewDataAvailable when
' rows changed. UpdateViewData then merges the working set into the view and clears that flag.
Option Strict On

Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary.AppConfigController
Imports Basler.TracerX

Friend Class AppConfigViewRepository
    Implements IDisposable

    ''' <summary>
    ''' Gets the value of unassigned.
    ''' </summary>
    Private ReadOnly UNCONFIGURED_TEXT As String = MLString.ml_string(1259, "Unconfigured")

#Region "Fields"

    Private ReadOnly _app As IApplication
    Private ReadOnly _controller As AppConfigController

    ''' <summary>
    ''' Working set. InitializeDataSet gives it its schema in the constructor before anything reads
    ''' it, and the load and refresh methods write their rows here first.
    ''' </summary>
    Private _ds As New DataSet
    ''' <summary>
    ''' View copy read by the screen. It receives working-set rows only through Merge in LoadBlocks
    ''' and UpdateViewData; the public RefreshBlockPorts also writes into its port table directly.
    ''' </summary>
    Private _viewds As DataSet

    Private _initialized As Boolean = False
    ''' <summary>
    ''' Read from the user settings at the start of each full refresh. Until the first full refresh
    ''' it stays False, so PopulateInputColumns uses the input's own user description rather than
    ''' the referenced output's.
    ''' </summary>
    Private _propagateUserDescriptionFromOutput As Boolean

    ''' <summary>
    ''' Whether there has been an update of live data that
    ''' has not been applied to the view DataSet. This is reset
    ''' when the data is applied.
    ''' </summary>
    Private _newDataAvailable As Boolean

    ''' <summary>
    ''' Contains the names of the blocks whose ports differ between
    ''' the compared configurations.
    ''' </summary>
    Private _blockDifferences As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Object used for lock during operations
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _syncObject As New Object
    Private ReadOnly log As Logger = Logger.GetLogger("AppConfigController.ViewInfo")

    Private _IsFirstLoad As Boolean = True
#End Region ' Fields

#Region " Construction "

    ''' <summary>
    ''' Constructor for the base screen.
    ''' Use derived controllers for application-type specific screens.
    ''' </summary>
    ''' <param name="app">where the settings are being viewed from</param>
    ''' <remarks></remarks>
    Public Sub New(app As IApplication, controller As AppConfigController)
        Me._app = app
        Me._controller = controller
        ' The schema must exist before the clone, because Clone copies tables, columns, primary
        ' keys and the relation but no rows.
        Me.InitializeDataSet()
        Me._viewds = Me._ds.Clone()
        ' Accepting changes on both empty sets makes the schema the unchanged baseline before any
        ' rows are loaded or merged.
        Me._viewds.AcceptChanges()
        Me._ds.AcceptChanges()
    End Sub

#End Region ' Construction

#Region " Table Properties "

    ''' <summary>
    ''' Looks the block table up by its enum name and adds an empty table on first access.
    ''' InitializeDataSet relies on this to create the table before adding its columns.
    ''' </summary>
    Private ReadOnly Property BlocksTable() As DataTable
        Get
            If Me._ds.Tables(TableNames.MainBlockTable.ToString()) Is Nothing Then
                Me._ds.Tables.Add(TableNames.MainBlockTable.ToString)
            End If
            Return Me._ds.Tables(TableNames.MainBlockTable.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Same lazy creation as BlocksTable, for the working port table.
    ''' </summary>
    Private ReadOnly Property PortsTable() As DataTable
        Get
            If Me._ds.Tables(TableNames.MainPortsTable.ToString()) Is Nothing Then
                Me._ds.Tables.Add(TableNames.MainPortsTable.ToString)
            End If
            Return Me._ds.Tables(TableNames.MainPortsTable.ToString)
        End Get
    End Property

    ''' <summary>
    ''' The lock covers only reading the reference. Callers get the same dictionary instance that
    ''' RefreshDataSet clears and refills while it holds this lock.
    ''' </summary>
    Public ReadOnly Property BlockDifferences() As Dictionary(Of String, Integer)
        Get
            SyncLock Me._syncObject
                Return _blockDifferences
            End SyncLock
        End Get
    End Property
#End Region ' Table Properties

#Region " Properties "

    Public Property IsFirstLoad As Boolean
        Get
            Return _IsFirstLoad
        End Get
        Set(value As Boolean)
            Me._IsFirstLoad = value
        End Set
    End Property


    ''' <summary>
    ''' Whether the data set has been populated at least once, and changes
    ''' applied since then.
    ''' </summary>
    Public ReadOnly Property IsInitialized() As Boolean
        Get
            Return Me._initialized
        End Get
    End Property

    ''' <summary>
    ''' Whether there has been an update of live data that
    ''' has not been applied to the view DataSet. 
    ''' </summary>
    Friend ReadOnly Property NewDataAvailable() As Boolean
        Get
            Return Me._newDataAvailable
        End Get
    End Property

    ''' <summary>
    ''' Returns the main table.
    ''' </summary>
    Public ReadOnly Property MainTable() As DataTable
        Get
            ' Same lazy lookup as BlocksTable, but on the view set. After construction the cloned
            ' schema already holds this table, so the add branch only runs if the table was
            ' removed.
            If Me._viewds.Tables(TableNames.MainBlockTable.ToString()) Is Nothing Then
                Me._viewds.Tables.Add(TableNames.MainBlockTable.ToString)
            End If
            Return Me._viewds.Tables(TableNames.MainBlockTable.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Returns detail table.
    ''' </summary>
    Public ReadOnly Property MainIOTable() As DataTable
        Get
            If Me._viewds.Tables(TableNames.MainPortsTable.ToString()) Is Nothing Then
                Me._viewds.Tables.Add(TableNames.MainPortsTable.ToString)
            End If
            Return Me._viewds.Tables(TableNames.MainPortsTable.ToString)
        End Get
    End Property

#End Region ' Properties

#Region "Public Methods"

    ''' <summary>
    ''' Merges the data set with the view.
    ''' </summary>
    Public Sub UpdateViewData()
        ' Merge matches rows by primary key, updates the matching view rows and adds new ones.
        ' View rows with no match in the working set are left in place.
        Me._viewds.Merge(Me._ds)
        Me._viewds.AcceptChanges()
        Me._ds.AcceptChanges()
        ' Clearing the flag here is what lets NewDataAvailable report only refreshes that happened
        ' after this merge.
        Me._newDataAvailable = False
    End Sub

    ''' <summary>
    ''' Clears the data in the data set.
    ''' </summary>
    Public Sub ClearData()
        ' Only the working set is emptied. The view keeps its rows, and a later merge does not
        ' remove them.
        Me._ds.Clear()
        Me._ds.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Load the data initially. 
    ''' </summary>
    Public Sub LoadBlocks()
        Using log.VerboseCall()
            ' Blocks must load before ports. The relation made in InitializeDataSet adds a
            ' foreign-key constraint, so each port row needs its parent block row to exist
            ' already.
            Me.InitialLoadBlockTable()
            Me.InitialLoadPortsTable()

            Me._viewds.Merge(Me._ds)
            Me._viewds.AcceptChanges()
            Me._ds.AcceptChanges()
            Me._initialized = True
            ' The flag is set even though the view was just merged, so a caller that checks
            ' NewDataAvailable still runs one UpdateViewData after the first load.
            Me._newDataAvailable = True
        End Using
    End Sub

    ''' <summary>
    ''' Refreshes all data that may have changed. Currently, this
    ''' includes the assignments, user descriptions, and blocks selected/used.
    ''' </summary>
    ''' <param name="ramRefresh">if true, only updates
    ''' items with a RAM value. Values are updated from live data.</param>
    Public Sub RefreshDataSet(ramRefresh As Boolean, expandedBlocks As String, ByRef isCancelled As IsCancelledDelegate)
        ' Synchronize viewing ds data with connected app's data '
        SyncLock Me._syncObject
            ' Everything below runs under the same lock that BlockDifferences takes, so the
            ' differences dictionary is never cleared while its reference is being read.
            Using log.VerboseCall()

                ' Refresh the graph's data set with the connected app's data '
                If Not ramRefresh Then
                    ' Captured once per full refresh. PopulateInputColumns reads it for every
                    ' input assigned to an output.
                    Me._propagateUserDescriptionFromOutput = Basler.ConfigSettings.UserSettings.Get.AppConfigView.ShowOutputUserDescr

                    ' RefreshBlock runs before RefreshBlockPorts for each block. This ensures the
                    ' parent block row exists before any new port rows are added under the
                    ' relation's constraint.
                    For Each block As ccTool.App.Block In Me._controller.ACTUtils.BlockList
                        Me.RefreshBlock(block)
                        Me.RefreshBlockPorts(block, Me.PortsTable())
                        ' Cancellation is checked once per block. Returning leaves the lock and
                        ' the logging scope, skips the difference scan, and leaves the flags
                        ' unchanged even if some blocks were already refreshed.
                        If isCancelled.Invoke() Then Return
                    Next
                    ' A full refresh marks new data without comparing old and new values.
                    Me._newDataAvailable = True
                Else
                    Dim RamChangedportsWithoutDescriptionsRows As New List(Of DataRow)
                    ' Without expanded blocks, candidate ports come from the view table: rows
                    ' whose eighth column, by position, holds the text "True". Boolean values
                    ' stored in these string columns read back as "True" or "False".
                    If String.IsNullOrEmpty(expandedBlocks) Then
                        RamChangedportsWithoutDescriptionsRows.AddRange(From row In Me.MainIOTable Where row.Field(Of String)(7) = "True" Select row)
                    Else
                        ' expandedBlocks is read as a comma-separated list of single-quoted names,
                        ' for example "'A','B'". A port matches when its first-column value,
                        ' wrapped in quotes, equals one entry exactly, so a space after a comma
                        ' stops that entry from matching.
                        RamChangedportsWithoutDescriptionsRows.AddRange(From port In Me.PortsTable Where expandedBlocks.Split(","c).Contains(String.Format("'{0}'", port.Field(Of String)(0))) Select port)
                    End If

                    If RamChangedportsWithoutDescriptionsRows.Count > 0 Then
                        For Each port As DataRow In RamChangedportsWithoutDescriptionsRows
                            Dim blockName As String = port(IOColumns.Main_Block_Name.ToString).ToString()
                            ' The port number and port type are parsed back from the row's stored
                            ' text to ask the controller for the live port.
                            Dim portNum As Integer = CInt(port(IOColumns.PortNumber.ToString))
                            Dim ioType As PortType = CType(PortType.Parse(GetType(PortType), port(IOColumns.PortType.ToString).ToString), PortType)
                            Dim appPort As ccTool.App.IBlockIO = Me._controller.ACTUtils.GetPort(blockName, portNum, ioType)
                            If appPort IsNot Nothing Then
                                ' The key values are given in the same order as the primary key:
                                ' block name, port number, type name.
                                Dim portRow As DataRow = Me.PortsTable.Rows.Find(New Object() {blockName, portNum, AppConfigController.GetBlockIOTypeName(ioType)})
                                If portRow IsNot Nothing Then
                                    ' The row is rewritten only when the RAM value or its refresh
                                    ' state differs from the stored text. Only those rows set the
                                    ' pending flag.
                                    If Not (appPort.RamValue.StringValue.Equals(portRow(IOColumns.RAM_Value.ToString)) AndAlso appPort.RamValueRefreshState.ToString.Equals(portRow(IOColumns.RAM_Value_Selected.ToString))) Then
                                        portRow(IOColumns.RAM_Value.ToString) = appPort.RamValue.StringValue
                                        portRow(IOColumns.RAM_Value_Selected.ToString) = appPort.RamValueRefreshState.ToString
                                        Me._newDataAvailable = True
                                    End If
                                End If
                            End If
                            ' Cancellation is checked after each candidate port, with the same
                            ' effect as in the full refresh.
                            If isCancelled.Invoke() Then Return
                        Next
                    Else
                        ' With no candidate rows there is nothing to apply, so any earlier pending
                        ' flag is kept.
                    End If
                End If

                ' detect block differences between files, RAM and flash
                Me._blockDifferences.Clear()
                ' Read once so the file check is the same for all three passes.
                Dim fileExist = Me._controller.ConfigurationFileExist
                ' Pass 1 checks RAM and pass 2 checks Flash, each only while connected. Pass 3
                ' checks the working file, only if one exists. Each pass also needs its detail
                ' column to be visible. A pass that has no column, or whose column is the
                ' reference column, is skipped.
                For n = 1 To 3 ' Ram, Flash, Files
                    Dim columnToValidate As String = String.Empty
                    Select Case n
                        Case 1 ' RAM
                            If DirectCast(Me._controller, BaseController).App.IsConnected AndAlso Me._controller.IsDetailColumnVisible(IOColumns.RAM_Input) Then
                                columnToValidate = IOColumns.LongRamAsgnName.ToString
                            End If
                        Case 2 ' FLASH
                            If DirectCast(Me._controller, BaseController).App.IsConnected AndAlso Me._controller.IsDetailColumnVisible(IOColumns.Flash_Input) Then
                                columnToValidate = IOColumns.LongFlashAsgnName.ToString
                            End If
                        Case 3 ' Current Working File
                            If fileExist AndAlso Me._controller.IsDetailColumnVisible(IOColumns.File_Input) Then
                                columnToValidate = IOColumns.LongFileAsgnName.ToString
                            End If
                    End Select

                    If Not String.IsNullOrEmpty(columnToValidate) AndAlso Not columnToValidate.Equals(Me._controller.ReferenceColumn) Then
                        ' VB string inequality treats Nothing and an empty string as equal. A port
                        ' with no value in both columns therefore counts as matching, while "A"
                        ' against "B" counts as a difference.
                        Dim portTypeDifferent = From port In Me.PortsTable
                                                Where port.Field(Of String)(columnToValidate) <> port.Field(Of String)(Me._controller.ReferenceColumn.ToString)
                                                Select port.Field(Of String)(0)

                        For Each difference In portTypeDifferent
                            ' Keyed by the port's first-column value, so several differing ports,
                            ' or several passes, collapse to one entry with the value 1.
                            Me._blockDifferences(difference) = 1
                        Next
                    End If
                Next
                log.VerboseFormat("Found {0} block differences", Me._blockDifferences.Count)
                ' Set only when the refresh ran to the end without cancellation.
                Me._initialized = True
            End Using
        End SyncLock
    End Sub

    ''' <summary>
    ''' Refreshes the ports of the specific block given by blockName.
    ''' This will refresh all assignments and user descriptions of the block's ports.
    ''' </summary>
    ''' <param name="blockName">which block (so port tables rows with Block_Name == blockName)
    ''' will be refreshed.</param>
    Public Sub RefreshBlockPorts(blockName As String)
        ' The block is cast to Block, and its ports are written into the view's port table.
        ' RefreshBlockPorts still looks up the block row in the working BlocksTable, and does
        ' nothing if no row is found there.
        Dim block = CType(_controller.ACTUtils.GetBlock(blockName), ccTool.App.Block)
        RefreshBlockPorts(block, Me.MainIOTable)
    End Sub

#End Region ' Public Methods

#Region " Private Inner Types "

    Private Enum TableNames
        MainBlockTable
        MainPortsTable
    End Enum

    Private Enum PortUserDefColumns
        Block_Name
        Input_Output_Name
        User_Definition
        UniqueID
    End Enum

    Private Enum BlockUserDefColumns
        Block_Name
        User_Definition
    End Enum

    ''' <summary>
    ''' Polled by RefreshDataSet after each block or port. Returning True stops the refresh at that
    ''' point.
    ''' </summary>
    Friend Delegate Function IsCancelledDelegate() As Boolean
#End Region ' Private Inner Types

#Region " Private Methods "

    ''' <summary>
    ''' Data Table used in order to clean up the query for the Initial load used with IEnumerable's Select methods
    ''' </summary>
    ''' <remarks></remarks>
    Private Class BlockTableRow
        Public Property BlockNumber As Integer
        Public Property BlockName As String
        Public Property BlockType As String
        Public Property RamUserDescription As String
        Public Property FlashUserDescription As String
        Public Property FileUserDescription As String
        Public Property RamExecutionStrategy As String
        Public Property FlashExecutionStrategy As String
        Public Property FileExecutionStrategy As String
        Public Property UserDefinitions As String
        Public Property IsAssigned As Boolean
    End Class

    ''' <summary>
    ''' Internal data structure used to enhance the usage of the array of objects used with ports
    ''' </summary>
    ''' <remarks></remarks>
    Private Class PortsTableRow
        Public Property BlockNumber As Integer
        Public Property BlockName As String
        Public Property PortNumber As Integer
        Public Property PortName As String
        Public Property ShortName As String
        Public Property PortType As PortType
        Public Property FormattedType As String
        Public Property Visible As Boolean
        Public Property Port As ccTool.App.IBlockIO
        Public Property RamAssignment As String
        Public Property FlashAssignment As String
        Public Property FileAssignment As String
        Public Property ShortRamAssignment As String
        Public Property ShortFlashAssignment As String
        Public Property ShortFileAssignment As String
    End Class

    ''' <summary>
    ''' Populates the initial block rows of the data set. This method is
    ''' used by LoadBlocks.
    ''' </summary>
    Private Sub InitialLoadBlockTable()
        ' The query is deferred and runs during the loop below. IsAssigned uses Or rather than
        ' OrElse, so all three configurations are queried for every block.
        Dim blockRows = From block In Me._controller.ACTUtils.BlockList _
                        Select New BlockTableRow With {.BlockNumber = block.BlockNumber,
                                                        .BlockName = block.BlockName,
                                                        .BlockType = block.BlockType,
                                                        .UserDefinitions = block.UserDefinitions.Value,
                                                        .RamUserDescription = block.get_UserDescription(ConfigType.RAM),
                                                        .FlashUserDescription = block.get_UserDescription(ConfigType.Flash),
                                                        .FileUserDescription = block.get_UserDescription(ConfigType.File),
                                                        .RamExecutionStrategy = GetBlockStrategy(block, ConfigType.RAM),
                                                        .FlashExecutionStrategy = GetBlockStrategy(block, ConfigType.Flash),
                                                        .FileExecutionStrategy = GetBlockStrategy(block, ConfigType.File),
                                                        .IsAssigned = block.get_IsAssigned(ConfigType.File) Or block.get_IsAssigned(ConfigType.Flash) Or block.get_IsAssigned(ConfigType.RAM)
                                                        }
        For Each blockData In blockRows
            Dim row As DataRow = Me.BlocksTable.NewRow
            With row
                ' BlockGroup is not filled during the initial load; RefreshBlock sets it on the
                ' first full refresh.
                row.Item(MainColumns.Block_Name.ToString()) = blockData.BlockName
                .Item(MainColumns.Type.ToString) = blockData.BlockType
                .Item(MainColumns.RAM_User_Description.ToString) = blockData.RamUserDescription
                .Item(MainColumns.Flash_User_Description.ToString) = blockData.FlashUserDescription
                .Item(MainColumns.File_User_Description.ToString) = blockData.FileUserDescription
                .Item(MainColumns.RAM_Input.ToString) = blockData.RamExecutionStrategy
                .Item(MainColumns.Flash_Input.ToString) = blockData.FlashExecutionStrategy
                .Item(MainColumns.File_Input.ToString) = blockData.FileExecutionStrategy
                .Item(MainColumns.User_Definitions.ToString) = blockData.UserDefinitions
                .Item(MainColumns.IsAssigned.ToString()) = blockData.IsAssigned
            End With
            ' The block name is the primary key, so a second block with the same name makes
            ' Rows.Add throw. This method has no handler for that.
            Me.BlocksTable.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Populates the initial port rows for all blocks of the application.
    ''' </summary>
    Private Sub InitialLoadPortsTable()
        ' One handler covers the whole loop. An exception on any port, including a duplicate key
        ' on Rows.Add, is logged and stops loading of all remaining ports and blocks.
        Try
            ' Ports come from the application's block list, while block rows come from the
            ' controller's list. A port whose block name has no block row fails the relation's
            ' constraint.
            For Each block As ccTool.App.Block In _app.BlockList

                Dim blockInputs = From port As ccTool.App.IBlockIO In block.get_InputList(True) _
                                     Select New PortsTableRow With {.BlockName = block.BlockName,
                                        .BlockNumber = block.BlockNumber,
                                        .PortNumber = port.IONumber,
                                        .PortName = port.Name,
                                        .ShortName = port.ShortName,
                                        .PortType = port.Type,
                                        .FormattedType = port.FormattedDataType,
                                        .Visible = port.IsVisible,
                                        .Port = port}

                For Each blockInput In blockInputs
                    Dim portRow As DataRow = Me.PortsTable.NewRow
                    With portRow
                        .Item(IOColumns.Main_Block_Name.ToString) = blockInput.BlockName
                        .Item(IOColumns.Input_Output_Name.ToString) = blockInput.PortName
                        ' Only inputs get the invisible marker text; hidden outputs keep their
                        ' plain type text.
                        If blockInput.Visible Then
                            .Item(IOColumns.Type.ToString) = blockInput.FormattedType
                        Else
                            .Item(IOColumns.Type.ToString) = String.Format(MLString.ml_string(993, "{0} Invisible"), blockInput.FormattedType)
                        End If
                        .Item(IOColumns.PortNumber.ToString) = blockInput.PortNumber
                        .Item(IOColumns.PortType.ToString) = AppConfigController.GetBlockIOTypeName(blockInput.PortType)
                        ' The column is typed as string, so this stores the text "False".
                        .Item(IOColumns.RAM_Value_Selected.ToString) = False
                    End With
                    Me.PortsTable.Rows.Add(portRow)
                Next

                ' Outputs are read with False and filtered for null, while inputs above are read
                ' with True and not filtered.
                Dim blockOutputs = From port As ccTool.App.IBlockIO In block.get_OutputList(False)
                                   Where port IsNot Nothing
                                   Select New PortsTableRow With {.BlockName = block.BlockName,
                                        .BlockNumber = block.BlockNumber,
                                        .PortNumber = port.IONumber,
                                        .PortName = port.Name,
                                        .ShortName = port.ShortName,
                                        .PortType = port.Type,
                                        .FormattedType = port.FormattedDataType,
                                        .Visible = port.IsVisible}

                For Each output In blockOutputs
                    Dim portRow As DataRow = Me.PortsTable.NewRow
                    With portRow
                        .Item(IOColumns.Main_Block_Name.ToString) = output.BlockName
                        .Item(IOColumns.Input_Output_Name.ToString) = output.PortName
                        .Item(IOColumns.Type.ToString) = output.FormattedType
                        .Item(IOColumns.PortNumber.ToString) = output.PortNumber
                        .Item(IOColumns.PortType.ToString) = AppConfigController.GetBlockIOTypeName(output.PortType)
                        .Item(IOColumns.RAM_Value_Selected.ToString) = False
                    End With
                    Me.PortsTable.Rows.Add(portRow)
                Next
            Next
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills assignment columns from one configuration's assignment. It runs only when the port has
    ''' a File assignment, whatever config is given.
    ''' </summary>
    Private Sub InitialLoadPortAssignments(port As ccTool.App.IBlockIO, config As Utilities.ConfigType, row As DataRow)
        'Get the assignment for the main row column
        If port.IsAssigned(ConfigType.File) Then
            Dim assignment As ccTool.App.Assignment = port.get_Assignment(config)
            If assignment IsNot Nothing Then
                Select Case assignment.Type
                    Case ccTool.App.AssignmentType.Output
                        'Get a referenced assignment object (couldn't get the ShortNameFromOutput message to work correctly)
                        Dim refBlock As ccTool.App.IBlock = Me._controller.ACTUtils.GetBlock(assignment.BlockName)
                        ' An output assignment is shown only when it points to an output port on a
                        ' block that exists and is assigned in the same configuration. Otherwise
                        ' the row is left unchanged.
                        If refBlock IsNot Nothing AndAlso
                            assignment.PortType = Utilities.PortType.Output AndAlso
                            refBlock.get_IsAssigned(config) Then
                            Dim refPort As ccTool.App.IBlockIO = refBlock.GetOutput(assignment.PortNumber)
                            ' Writes the short RAM column and the long File column, whichever
                            ' configuration was passed.
                            row.Item(IOColumns.ShortRamAsgnName.ToString) = refPort.ShortName
                            row.Item(IOColumns.LongFileAsgnName.ToString) = refPort.Name
                        End If
                    Case ccTool.App.AssignmentType.Constant
                        row.Item(IOColumns.ShortRamAsgnName.ToString) = assignment.Value.StringValue
                        row.Item(IOColumns.LongFileAsgnName.ToString) = assignment.Value.StringValue
                    ' XML assignments, and any other type, write nothing.
                    Case ccTool.App.AssignmentType.XML
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Initialize Block and Port Tables and their data structures
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDataSet()
        For Each column As MainColumns In [Enum].GetValues(GetType(MainColumns))
            ' Each enum value becomes a string column of the same name. Its caption comes from the
            ' controller's header text.
            Me.BlocksTable.Columns.Add(New DataColumn(column.ToString()) With {.Caption = GetMainColumnHeaderText(column)})
        Next

        ' The three input strategy columns exist only on the block table. The port table gets
        ' every other detail column.
        For Each column As IOColumns In [Enum].GetValues(GetType(IOColumns))
            'We need to hide Input and Output columns as part of the ports table
            If column = IOColumns.File_Input OrElse
                column = IOColumns.Flash_Input OrElse
                column = IOColumns.RAM_Input Then
                Continue For
            End If

            Me.PortsTable.Columns.Add(New DataColumn(column.ToString()) With {.Caption = GetDetailColumnHeaderText(column)})
        Next

        Me.BlocksTable.PrimaryKey = New DataColumn() {Me.BlocksTable.Columns(MainColumns.Block_Name.ToString())}
        ' Port rows are unique per block, port number and port type, so an input and an output can
        ' share a number.
        Me.PortsTable.PrimaryKey = New DataColumn() {Me.PortsTable.Columns(IOColumns.Main_Block_Name.ToString()),
                                                     Me.PortsTable.Columns(IOColumns.PortNumber.ToString()),
                                                     Me.PortsTable.Columns(IOColumns.PortType.ToString())}

        Dim mainColumn As DataColumn = Me.BlocksTable.Columns(MainColumns.Block_Name.ToString())
        ' The relation uses the default constraints, so each port row's block name must match an
        ' existing block row. This forces blocks to load first.
        Me._ds.Relations.Add("All", mainColumn, Me.PortsTable.Columns(IOColumns.Main_Block_Name.ToString()))
    End Sub

    Private Sub RefreshBlock(block As ccTool.App.Block)

        Dim assigned As Boolean = block.get_IsAssigned(ConfigType.File) Or
            block.get_IsAssigned(ConfigType.Flash) Or
            block.get_IsAssigned(ConfigType.RAM)


        ' The block name is the primary key, so Find returns the existing row or Nothing.
        Dim row As DataRow = Me.BlocksTable.Rows.Find(block.BlockName)

        ' A block missing from the table gets a new row with its name and type. The values below
        ' then fill it as for an existing row.
        If row Is Nothing Then
            row = Me.BlocksTable.NewRow
            row.Item(MainColumns.Block_Name.ToString()) = block.BlockName
            row.Item(MainColumns.Type.ToString()) = block.BlockType
            Me.BlocksTable.Rows.Add(row)
        End If

        If row IsNot Nothing Then
            ' A failure part way through is logged and leaves the row with the columns already
            ' written.
            Try
                ' Update the data row with the refreshed values
                With row
                    row(MainColumns.RAM_User_Description.ToString()) = block.get_UserDescription(ConfigType.RAM)
                    .Item(MainColumns.Flash_User_Description.ToString()) = block.get_UserDescription(ConfigType.Flash)
                    .Item(MainColumns.File_User_Description.ToString()) = block.get_UserDescription(ConfigType.File)
                    .Item(MainColumns.RAM_Input.ToString()) = GetBlockStrategy(block, ConfigType.RAM)
                    .Item(MainColumns.Flash_Input.ToString()) = GetBlockStrategy(block, ConfigType.Flash)
                    .Item(MainColumns.File_Input.ToString()) = GetBlockStrategy(block, ConfigType.File)
                    .Item(MainColumns.User_Definitions.ToString()) = block.UserDefinitions.Value
                    .Item(MainColumns.IsAssigned.ToString()) = assigned
                    ' Only a refresh sets the group column; the initial load leaves it empty.
                    .Item(MainColumns.BlockGroup.ToString()) = block.GroupNumber
                End With
            Catch ex As Exception
                log.Error(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mainline blocks get an empty string. A block not assigned in config gets the unconfigured
    ''' text. Otherwise the execution strategy appears as at least four hex digits.
    ''' </summary>
    Private Function GetBlockStrategy(block As ccTool.App.IBlock, config As Utilities.ConfigType) As String
        Dim result As String = UNCONFIGURED_TEXT
        If block.IsMainline Then
            result = String.Empty
        Else
            If block.get_IsAssigned(config) Then
                ' For example, a strategy of 26 formats as "1A", is left-padded with '0' to
                ' "001A", and gives "Exe=0x001A". Values with more than four digits are not cut.
                result = String.Format("Exe=0x{0}", block.get_ExecutionStrategy(config).ToString("X").PadLeft(4, CChar(0.ToString)))
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Populates the Port Table from the block list
    ''' </summary>
    Private Sub RefreshBlockPorts(block As ccTool.App.Block, table As DataTable)
        ' The block row always comes from the working BlocksTable, even when table is the view's
        ' port table. Without that row no ports are touched.
        Dim blockrow As DataRow = Me.BlocksTable.Rows.Find(block.BlockName)
        If blockrow IsNot Nothing Then
            ' Collects each port's non-empty user definitions in brackets, in input-then-output
            ' order. For example, inputs with "A" and nothing, plus an output with "B", give
            ' "(A)(B)".
            Dim userdefs As New Text.StringBuilder()

            For Each input As ccTool.App.BlockInput In block.get_InputList(True)
                If input IsNot Nothing Then
                    ' Missing port rows are created here, so ports added to the block after the
                    ' initial load still appear.
                    Dim row As DataRow = table.Rows.Find(New Object() {block.BlockName, input.IONumber, AppConfigController.GetBlockIOTypeName(input.Type)})
                    If row Is Nothing Then
                        log.VerboseFormat("Could not find row for {0} - {1}, {2}", block.BlockName, input.IONumber, input.Type)
                        row = table.NewRow
                        row.Item(IOColumns.Main_Block_Name.ToString) = block.BlockName
                        If input.IsVisible Then
                            row.Item(IOColumns.Type.ToString) = input.FormattedDataType
                        Else
                            row.Item(IOColumns.Type.ToString) = String.Format(MLString.ml_string(993, "{0} Invisible"), input.FormattedDataType)
                        End If
                        row.Item(IOColumns.Input_Output_Name.ToString) = input.Name
                        row.Item(IOColumns.PortType.ToString) = AppConfigController.GetBlockIOTypeName(input.Type)
                        ' Port numbers are stored as text, matching the string column type.
                        row.Item(IOColumns.PortNumber.ToString) = input.IONumber.ToString()
                        table.Rows.Add(row)
                    End If

                    If row IsNot Nothing Then
                        Try
                            Dim descr As String = String.Empty
                            Using udentries As ccTool.App.UserDefinitionsList = input.UserDefinitions
                                descr = udentries.ToString()
                                If Not String.IsNullOrEmpty(descr) Then
                                    userdefs.AppendFormat("({0})", descr)
                                End If
                            End Using
                            row.Item(IOColumns.User_Definitions.ToString) = descr

                            ' Fills the RAM value, refresh state and the assignment, description
                            ' and initials columns for RAM, Flash and File.
                            AddInputData(input, row)

                        Catch ex As Exception
                            ' The block and port names are attached to the exception so the logged
                            ' error identifies the port. The loop then moves on to the next port.
                            ex.Data.Add("Block", block.BlockName)
                            ex.Data.Add("Port", input.Name)
                            log.Error(ex)
                        End Try
                    End If
                End If
            Next

            ' Outputs come from OutputList here, while the initial load reads
            ' get_OutputList(False).
            For Each output As ccTool.App.BlockOutput In block.OutputList
                If output IsNot Nothing Then
                    Dim outrow As DataRow = table.Rows.Find(New Object() {block.BlockName, output.IONumber, AppConfigController.GetBlockIOTypeName(output.Type)})
                    If outrow Is Nothing Then
                        log.VerboseFormat("Could not find row for {0} - {1}, {2}", block.BlockName, output.IONumber, output.Type)
                        outrow = table.NewRow
                        outrow.Item(IOColumns.Main_Block_Name.ToString) = block.BlockName
                        outrow.Item(IOColumns.Type.ToString) = output.FormattedDataType
                        outrow.Item(IOColumns.Input_Output_Name.ToString) = output.Name
                        outrow.Item(IOColumns.PortType.ToString) = AppConfigController.GetBlockIOTypeName(output.Type)
                        outrow.Item(IOColumns.PortNumber.ToString) = output.IONumber.ToString()
                        table.Rows.Add(outrow)
                    End If

                    If outrow IsNot Nothing Then
                        Try
                            Dim descr As String = String.Empty
                            Using udentries As ccTool.App.UserDefinitionsList = output.UserDefinitions
                                descr = udentries.ToString()
                                If Not String.IsNullOrEmpty(descr) Then
                                    userdefs.AppendFormat("({0})", descr)
                                End If
                            End Using
                            outrow.Item(IOColumns.User_Definitions.ToString) = descr

                            outrow.Item(IOColumns.RAM_Value.ToString) = output.RamValue.StringValue 'Don't use output.GetSingleDescription(ConfigType.RAM).GetValueRefAsString, because of the null handling for the displayString
                            outrow.Item(IOColumns.RAM_Value_Selected.ToString) = output.RamValueRefreshState.ToString

                            outrow.Item(IOColumns.RAM_User_Description.ToString) = output.get_UserDescription(ConfigType.RAM)
                            outrow.Item(IOColumns.Flash_User_Description.ToString) = output.get_UserDescription(ConfigType.Flash)
                            outrow.Item(IOColumns.File_User_Description.ToString) = output.get_UserDescription(ConfigType.File)

                        Catch ex As Exception
                            ex.Data.Add("Block", block.BlockName)
                            ex.Data.Add("Port", output.Name)
                            log.Error(ex)

                        End Try
                    End If
                End If
            Next
            ' The joined definitions go into the block row's fourth column, by position. An empty
            ' builder gives an empty string.
            blockrow.Item(3) = userdefs.ToString()

        End If
    End Sub

    ''' <summary>
    ''' Each input row receives the values of the live port and its three configurations.
    ''' </summary>
    Private Sub AddInputData(port As ccTool.App.BlockInput, portRow As DataRow)
        With portRow
            portRow.Item(IOColumns.RAM_Value_Selected.ToString) = port.RamValueRefreshState.ToString
            .Item(IOColumns.RAM_Value.ToString) = port.RamValue.StringValue

            Dim assignment As String = String.Empty
            Dim description As String = String.Empty
            Dim initial As String = String.Empty
            Dim longName As String = String.Empty

            ' The same four locals are reused for each configuration. PopulateInputColumns resets
            ' or overwrites all four on every call, so nothing carries over from RAM to Flash or
            ' File.
            Me.PopulateInputColumns(port, ConfigType.RAM, assignment, description, initial, longName)
            .Item(IOColumns.ShortRamAsgnName.ToString) = assignment
            .Item(IOColumns.RAM_User_Description.ToString) = description
            .Item(IOColumns.Mod_RAM.ToString) = initial
            .Item(IOColumns.LongRamAsgnName.ToString) = longName

            Me.PopulateInputColumns(port, ConfigType.Flash, assignment, description, initial, longName)
            .Item(IOColumns.ShortFlashAsgnName.ToString) = assignment
            .Item(IOColumns.Flash_User_Description.ToString) = description
            .Item(IOColumns.Mod_Flash.ToString) = initial
            .Item(IOColumns.LongFlashAsgnName.ToString) = longName

            Me.PopulateInputColumns(port, ConfigType.File, assignment, description, initial, longName)
            .Item(IOColumns.ShortFileAsgnName.ToString) = assignment
            .Item(IOColumns.File_User_Description.ToString) = description
            .Item(IOColumns.Mod_File.ToString) = initial
            .Item(IOColumns.LongFileAsgnName.ToString) = longName
        End With
    End Sub

    ''' <summary>
    ''' Populates the given parameters with the appropriate information 
    ''' </summary>
    ''' <param name="input">Block Input being used</param>
    ''' <param name="config">Configuration Type being used</param>
    ''' <param name="inputColumn">Input Column </param>
    ''' <param name="userDescriptionColumn">User Description Column</param>
    ''' <param name="modColumn">Mod Column</param>
    ''' <param name="inputColumnLongName">Input Large/Long</param>
    ''' <remarks></remarks>
    Private Sub PopulateInputColumns(input As ccTool.App.BlockInput, config As Utilities.ConfigType, ByRef inputColumn As String, ByRef userDescriptionColumn As String, ByRef modColumn As String, ByRef inputColumnLongName As String)
        inputColumn = String.Empty
        ' Defaults when there is no usable assignment: the unconfigured text for the short and
        ' long names, and an empty description.
        inputColumn = UNCONFIGURED_TEXT
        inputColumnLongName = UNCONFIGURED_TEXT
        userDescriptionColumn = String.Empty
        If input.IsAssigned(config) Then
            ' The assignment is disposed once its values have been copied into strings.
            Using assignment As ccTool.App.Assignment = input.get_Assignment(config)
                If assignment IsNot Nothing Then
                    Select Case assignment.Type
                        Case ccTool.App.AssignmentType.Constant
                            inputColumn = assignment.Value.StringValue
                            userDescriptionColumn = input.get_UserDescription(config)
                            inputColumnLongName = inputColumn
                        Case ccTool.App.AssignmentType.Output
                            'Get a referenced assignment object (couldn't get the ShortNameFromOutput message to work correctly)
                            Dim refBlock As ccTool.App.IBlock = Me._controller.ACTUtils.GetBlock(assignment.BlockName)
                            ' The referenced output is shown only if its block exists and is
                            ' assigned in the same configuration. Otherwise the defaults remain.
                            If refBlock IsNot Nothing AndAlso assignment.PortType = Utilities.PortType.Output AndAlso refBlock.get_IsAssigned(config) Then
                                Dim refPort As ccTool.App.IBlockIO = refBlock.GetOutput(assignment.PortNumber)
                                inputColumn = refPort.ShortName
                                inputColumnLongName = refPort.Name
                                ' The setting captured at the last full refresh decides whether
                                ' the referenced output's description or the input's own
                                ' description is shown.
                                If Me._propagateUserDescriptionFromOutput Then
                                    userDescriptionColumn = refPort.get_UserDescription(config)
                                Else
                                    userDescriptionColumn = input.get_UserDescription(config)
                                End If
                            End If
                        ' XML and unsupported assignment types keep the defaults.
                        Case ccTool.App.AssignmentType.XML

                        Case Else 'Unsupported for now
                    End Select
                End If
            End Using
        End If
        ' Initials are set for every configuration, assigned or not.
        modColumn = input.get_Initials(config)
    End Sub

#End Region ' Private Methods

#Region "IDsiposable Support"

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Me._ds IsNot Nothing Then
                    ' Relations are cleared first, so clearing rows and constraints is not held
                    ' back by the parent-child link.
                    Me._ds.Relations.Clear()
                    Me._ds.Tables(TableNames.MainPortsTable.ToString).Rows.Clear()
                    Me._ds.Tables(TableNames.MainPortsTable.ToString).Constraints.Clear()
                    Me._ds.Tables(TableNames.MainPortsTable.ToString).Dispose()
                    Me._ds.Tables(TableNames.MainBlockTable.ToString).Rows.Clear()
                    Me._ds.Tables(TableNames.MainBlockTable.ToString).Constraints.Clear()
                    Me._ds.Tables(TableNames.MainBlockTable.ToString).Dispose()

                    ' Both tables are removed and the set is disposed. The reference is set to
                    ' Nothing so a second call skips this block.
                    Me._ds.Tables.Remove((TableNames.MainPortsTable.ToString))
                    Me._ds.Tables.Remove((TableNames.MainBlockTable.ToString))

                    Me._ds.Dispose()
                    Me._ds = Nothing
                End If

                ' The view set is torn down in the same order as the working set.
                If Me._viewds IsNot Nothing Then
                    Me._viewds.Relations.Clear()
                    Me._viewds.Tables(TableNames.MainPortsTable.ToString).Rows.Clear()
                    Me._viewds.Tables(TableNames.MainPortsTable.ToString).Constraints.Clear()
                    Me._viewds.Tables(TableNames.MainPortsTable.ToString).Dispose()
                    Me._viewds.Tables(TableNames.MainBlockTable.ToString).Rows.Clear()
                    Me._viewds.Tables(TableNames.MainBlockTable.ToString).Constraints.Clear()
                    Me._viewds.Tables(TableNames.MainBlockTable.ToString).Dispose()

                    Me._viewds.Tables.Remove((TableNames.MainPortsTable.ToString))
                    Me._viewds.Tables.Remove((TableNames.MainBlockTable.ToString))

                    Me._viewds.Dispose()
                    Me._viewds = Nothing
                End If

                If Me._blockDifferences IsNot Nothing Then
                    Me._blockDifferences.Clear()
                    Me._blockDifferences = Nothing
                End If
            End If
        End If
        ' Set whether or not disposing was True, so later calls do nothing.
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
