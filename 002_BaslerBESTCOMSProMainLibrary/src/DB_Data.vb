Option Strict On
Option Explicit On

Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

''' <summary>
''' Loads the relay definition data once, when the public constructor runs. A temporary DB_Tables
''' reads every needed table, the rows become objects in a DB instance exposed by the DB property,
''' and the raw tables are then released. The load order matters: bindings join against DB.ObjDefs,
''' and each property list is filled before the items that gather their properties by ID.
''' </summary>
Public NotInheritable Class DB_Data
    Implements IDisposable

    'This private class is just utilized for new item storage. It allows us to have the key/subkey data in the object when comparing list items.  Also, it allows us to have all the ObjDef data
    'in one object when bringing forward later.  If any member names are changed in the DB_ObjDef class, make sure to also make these changes here.
    Private Class ObjDefs
        ''' <summary>
        ''' Key and SubKey together identify an ObjDef entry; LoadObjDefs sorts the joined list by
        ''' these two fields.
        ''' </summary>
        Public Key As String
        Public SubKey As String
        ''' <summary>
        ''' A negative BlockNumber marks an extended port with no firmware block; LoadObjDefs
        ''' appends those entries from the ObjDefs table on their own.
        ''' </summary>
        Public BlockNumber As Integer
        Public BlockName As String
        Public BlockVersion As Integer
        Public BlockRevision As Integer
        Public PortNumber As Integer
        Public PortName As String
        ''' <summary>
        ''' Kept as the raw IOType integer and cast to the PortType enum when copied into a
        ''' DB_BlockIO.
        ''' </summary>
        Public PortType As Integer
    End Class

    ''' <summary>
    ''' One UIAssignmentList row already matched to a firmware block. It is held between the query
    ''' and the building of each DB_AssignmentListItem.
    ''' </summary>
    Private Class AsgnItem
        Public AssignmentID As Integer
        Public Category As String
        Public Name As String
        ''' <summary>
        ''' Kept as text; it is parsed with ConvertToInt only after IsIntlDefined accepts it.
        ''' </summary>
        Public NameIntlID As String
        Public BlockName As String
        Public BlockNumber As Integer
        Public BlockVersion As Integer
        ''' <summary>
        ''' Filled from the DescRef column of UIAssignmentList, not from a PortName column.
        ''' </summary>
        Public PortName As String
        Public PortNumber As Integer
        Public PortType As Integer
    End Class

    ''' <summary>
    ''' A block number and version pair used when comparing ObjDef blocks with the firmware block
    ''' list.
    ''' </summary>
    Private Class BlockVersion
        ''' <summary>
        ''' In ApplyVersionUpdates this holds an ObjDef Key, not a firmware block name; firmware
        ''' entries leave it Nothing.
        ''' </summary>
        Public BlockName As String
        Public BlockNumber As Integer
        Public Version As Integer
    End Class

    ''' <summary>
    ''' Treats two BlockVersion items as equal when BlockNumber and Version match, ignoring
    ''' BlockName. Distinct therefore keeps the first name seen for each pair, and Except can match
    ''' firmware entries that carry no name.
    ''' </summary>
    Private Class BlockVersionComparer
        Implements IEqualityComparer(Of BlockVersion)

        Public Function Equals(ByVal x As BlockVersion, ByVal y As BlockVersion) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of BlockVersion).Equals
            ' The same reference, including both Nothing, counts as equal before any field is
            ' read.
            If x Is y Then
                Return True
            End If

            ' Exactly one Nothing can never equal a real item.
            If x Is Nothing OrElse y Is Nothing Then
                Return False
            End If

            Return x.BlockNumber = y.BlockNumber AndAlso x.Version = y.Version
        End Function

        Public Function GetHashCode(ByVal obj As BlockVersion) As Integer Implements System.Collections.Generic.IEqualityComparer(Of BlockVersion).GetHashCode
            If obj Is Nothing Then
                Return 0
            End If

            ' Built from the same two fields Equals compares, so equal items always share a hash.
            ' For example, block 1101 version 1 gives 1101 Xor 1 = 1100, and block 1100 version 0
            ' also gives 1100. Such collisions only lead to an extra Equals call.
            Return obj.BlockNumber Xor obj.Version
        End Function
    End Class

    ''' <summary>
    ''' Holds the raw DataTables, one per database table, loaded in a single pass by Initialize and
    ''' released by Dispose. DB_Data keeps an instance only while its own Initialize runs.
    ''' </summary>
    Private Class DB_Tables
        Implements IDisposable
        ''' <summary>
        ''' Supplies the database file path read by Load_Table, so it must be set before the first
        ''' table loads.
        ''' </summary>
        Private _app As IApplication

        Private _DTObjDefs As DataTable
        Private _DTObjDefsCompatibility As DataTable
        Private _DTUIScreenDefs As DataTable
        Private _DTUIScreenDefControls As DataTable
        Private _DTUIScreenDefContainers As DataTable
        Private _DTUIScreenDefContainerProperties As DataTable
        Private _DTUIScreenDefControlProperties As DataTable
        Private _DTUIBindings As DataTable
        Private _DTUIBindingProperties As DataTable
        Private _DTUIAssignmentList As DataTable
        Private _DTUIAssignmentListProperties As DataTable
        Private _DTFormulas As DataTable
        Private _DTListMappings As DataTable

        ''' <summary>
        ''' Makes Initialize load at most once per instance. Load_Table catches its own errors, so a
        ''' table that fails stays Nothing while the flag still becomes True.
        ''' </summary>
        Private _initialized As Boolean = False
        Private disposedValue As Boolean = False

        Public ReadOnly Property DTObjDefs As DataTable
            Get
                Return _DTObjDefs
            End Get
        End Property

        Public ReadOnly Property DTObjDefsCompatibility As DataTable
            Get
                Return _DTObjDefsCompatibility
            End Get
        End Property

        Public ReadOnly Property DTUIScreenDefs As DataTable
            Get
                Return _DTUIScreenDefs
            End Get
        End Property

        Public ReadOnly Property DTUIScreenDefControls As DataTable
            Get
                Return _DTUIScreenDefControls
            End Get
        End Property

        Public ReadOnly Property DTUIScreenDefContainers As DataTable
            Get
                Return _DTUIScreenDefContainers
            End Get
        End Property

        Public ReadOnly Property DTUIScreenDefContainerProperties As DataTable
            Get
                Return _DTUIScreenDefContainerProperties
            End Get
        End Property

        Public ReadOnly Property DTUIScreenDefControlProperties As DataTable
            Get
                Return _DTUIScreenDefControlProperties
            End Get
        End Property

        Public ReadOnly Property DTUIBindings As DataTable
            Get
                Return _DTUIBindings
            End Get
        End Property

        Public ReadOnly Property DTUIBindingProperties As DataTable
            Get
                Return _DTUIBindingProperties
            End Get
        End Property

        Public ReadOnly Property DTUIAssignmentList As DataTable
            Get
                Return _DTUIAssignmentList
            End Get
        End Property

        Public ReadOnly Property DTUIAssignmentListProperties As DataTable
            Get
                Return _DTUIAssignmentListProperties
            End Get
        End Property

        Public ReadOnly Property DTFormulas As DataTable
            Get
                Return _DTFormulas
            End Get
        End Property

        ''' <summary>
        ''' Friend rather than Public, unlike the other table properties.
        ''' </summary>
        Friend ReadOnly Property DTListMappings As DataTable
            Get
                Return _DTListMappings
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Loads the tables in a fixed order. Each Load_Table call opens its own database
        ''' connection.
        ''' </summary>
        Public Sub Initialize(ByVal app As IApplication)
            Try
                If _initialized = False Then
                    ' Set first because every Load_Table call below reads the database path from
                    ' it.
                    _app = app
                    _DTObjDefs = Load_Table("ObjDefs")
                    _DTObjDefsCompatibility = Load_Table("ObjDefsCompatibility")
                    _DTListMappings = Load_Table("ListMappings")
                    _DTUIScreenDefs = Load_Table("UIScreenDef")
                    _DTUIScreenDefControls = Load_Table("UIScreenDefControls")
                    _DTUIScreenDefContainers = Load_Table("UIScreenDefContainers")
                    _DTUIScreenDefContainerProperties = Load_Table("UIScreenDefContainerProperties")
                    _DTUIScreenDefControlProperties = Load_Table("UIScreenDefControlProperties")
                    _DTUIBindings = Load_Table("UiBindings")
                    _DTUIBindingProperties = Load_Table("UIBindingProperties")
                    _DTUIAssignmentList = Load_Table("UIAssignmentList")
                    _DTUIAssignmentListProperties = Load_Table("UIAssignmentListProperties")
                    _DTFormulas = Load_Table("UIBindingFormulas")
                    _initialized = True
                End If

            Catch ex As Exception
                ' The error is logged, not rethrown, so the caller continues with whatever tables
                ' were loaded.
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End Sub

        ''' <summary>
        ''' Opens a new MainDatabase on the application's database file, reads every row of the
        ''' named table and returns the rows as a DataTable. Using closes the database even when
        ''' Return leaves from inside Try.
        ''' </summary>
        Private Function Load_Table(ByVal tableName As String) As DataTable
            Using db = New MainDatabase(_app.DatabaseFileNamenPath)
                With db
                    Try
                        Return .GetTable(.ReadAllDataFromTableCommand(tableName))
                    Catch ex As Exception
                        ' On failure the table name and message are logged, and control falls
                        ' through to Return Nothing, so callers receive Nothing instead of an
                        ' exception.
                        EventUtils.AddError(String.Format("DB_Tables.Load_Table: table: {0} msg: {1}", tableName, ex.Message))
                    End Try
                End With
            End Using
            Return Nothing
        End Function

        ''' <summary>
        ''' Disposes each table that was loaded. disposedValue stops a second call from disposing
        ''' them again.
        ''' </summary>
        Protected Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If _DTFormulas IsNot Nothing Then _DTFormulas.Dispose()
                    If _DTObjDefs IsNot Nothing Then _DTObjDefs.Dispose()
                    If _DTObjDefsCompatibility IsNot Nothing Then _DTObjDefsCompatibility.Dispose()
                    If _DTUIAssignmentList IsNot Nothing Then _DTUIAssignmentList.Dispose()
                    If _DTUIAssignmentListProperties IsNot Nothing Then _DTUIAssignmentListProperties.Dispose()
                    If _DTUIBindingProperties IsNot Nothing Then _DTUIBindingProperties.Dispose()
                    If _DTUIBindings IsNot Nothing Then _DTUIBindings.Dispose()
                    If _DTUIScreenDefContainerProperties IsNot Nothing Then _DTUIScreenDefContainerProperties.Dispose()
                    If _DTUIScreenDefContainers IsNot Nothing Then _DTUIScreenDefContainers.Dispose()
                    If _DTUIScreenDefControlProperties IsNot Nothing Then _DTUIScreenDefControlProperties.Dispose()
                    If _DTUIScreenDefControls IsNot Nothing Then _DTUIScreenDefControls.Dispose()
                    If _DTUIScreenDefs IsNot Nothing Then _DTUIScreenDefs.Dispose()
                    If _DTListMappings IsNot Nothing Then _DTListMappings.Dispose()
                End If
            End If
            ' Set even when disposing is False, so later calls do nothing.
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class


#Region "Class Scope Declarations"

    ''' <summary>
    ''' Exists only while Initialize runs; its Finally block disposes it and resets it to Nothing.
    ''' </summary>
    Private _dbTables As DB_Data.DB_Tables
    ''' <summary>
    ''' Given an initial instance here, but Initialize disposes it and replaces it with a fresh DB
    ''' before loading.
    ''' </summary>
    Private _data As DB = New DB
    Private _app As IApplication

    Private disposedValue As Boolean = False

#End Region

    ''' <summary>
    ''' Private, so an instance can only be built with an application and a string source, which the
    ''' load needs.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Everything is loaded before the constructor returns. Load errors are logged rather than
    ''' thrown, so a returned object may hold partial data.
    ''' </summary>
    Public Sub New(ByVal app As IApplication, ByVal databaseStrings As IDatabaseStrings)
        _app = app
        Initialize(app, databaseStrings)
    End Sub

    Public ReadOnly Property DB As DB
        Get
            Return _data
        End Get
    End Property

    Private ReadOnly Property App As IApplication
        Get
            Return _app
        End Get
    End Property

    ''' <summary>
    ''' Finds the binding by ID, then resolves its Key and SubKey through the DB for the given
    ''' configuration type. An unknown ID returns Nothing.
    ''' </summary>
    Public Function GetBlockIO(ByVal bindingID As Integer, ByVal configType As ConfigType) As IBlockIO
        Dim Binding As DB_UIBinding = DB.GetBinding(bindingID)

        If (Binding IsNot Nothing) Then
            Return DB.GetBlockIO(Binding.Key, Binding.SubKey, configType)
        Else
            Return Nothing
        End If
    End Function

    Private Sub Initialize(ByVal app As IApplication, ByVal databaseStrings As IDatabaseStrings)
        ' Reuses an existing DB_Tables and only creates one when none is held.
        If _dbTables Is Nothing Then
            _dbTables = New DB_Tables
        End If

        ' Called outside the Try below; DB_Tables.Initialize catches and logs its own exceptions.
        _dbTables.Initialize(app)

        Try
            ' The old DB is dropped so every load starts from empty lists.
            If _data IsNot Nothing Then
                _data.Dispose()
                _data = Nothing
            End If
            _data = New DB

            'An ObjDef consists of: a Key, a SubKey, a PortType, a PortName, a PortNumber, a BlockNumber, BlockName, Version, and a Revision number
            '
            'ObjDef Key pairs an ObjDef with a Block. Example ObjDef pairs: 
            '   Key = "Cent Thresh", SubKey = "IN", PortType = 2(input), PortName = "TO", PortNumber = 1, BlockNumber = 1101, ObjDef Name = "Cent Thresh", Version = 1, Revision = 1
            '   Key = "Distance Thresh", SubKey = "IN", PortType = 2(input), PortName = "DIST", PortNumber = 1, BlockNumber = 1101, ObjDef Name = "Distance Thresh", Version = 1, Revision = 1
            'ObjDefs (definitions for Blocks, Protections, Settings, Output Contacts and Targets) allow cross-platform compatibility.  They define collections of Blocks .  
            'ObjDef Keys uniquely define collections within a cross-platform compatibility set.
            'ObjDef SubKeys are used to split up collection into related sets
            LoadObjDefs()
            'UI Bindings are strings which represent ObjDefs. Since ObjDefs represent many Blocks across different platforms, the 
            'strings also represent these. From these relationships, ObjDefs, Blocks and all platforms 
            'associated with them can be determined via table data then.  
            'UI Bindings in code are strings that refer to ObjDef Keys.  This is how the UI and APIs are tied together.   Examples ObjDef Keys are:
            'Key = "Cent Thresh", Subkey = "OUT" - refer to a Block (Twin Bias Terminal of a CD5 board, Feeder X87 protection)
            LoadBindings(databaseStrings)
            'Assignments are strings which refer to port names. 
            'The data for these are stored in database tables, though for expediency.  The Assignment Key defines the name of a collection and the SubKey differentiates between different lists.
            'ie Key = "SETTG", Subkey = "AR" 
            LoadAssignments(databaseStrings)
            'A ListMapping maps a list key to its values and their (translated) descriptions.
            'ie Key = FISTA_07, Value = Typical Input 0.00A - 3.00A 
            LoadListMappings(databaseStrings)

            ' Formulas are copied row by row. An ID that will not parse becomes -1, and a null
            ' name or definition becomes an empty string.
            For Each drRow As DataRow In _dbTables.DTFormulas.Rows
                Dim c As New DB_UIFormula
                c.FormulaID = ConvertToInt(drRow("FormulaID"))
                c.FormulaName = ConvertToString(drRow("FormulaName"))
                c.Definition = ConvertToString(drRow("Definition"))
                _data.UIFormulas.Add(c)
            Next

            LoadScreenDefs(databaseStrings)

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        Finally
            ' Runs whether loading succeeded or not. After this the raw DataTables are gone and
            ' only the objects in DB remain.
            _dbTables.Dispose()
            _dbTables = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Nothing gives an empty string. A DBNull cannot be cast to String, so it throws, is caught
    ''' and also gives an empty string. Numbers come back as their text.
    ''' </summary>
    Private Function ConvertToString(ByVal Val As Object) As String
        If Val Is Nothing Then Return String.Empty
        Try
            Return CType(Val, String)
        Catch ex As Exception

        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Converts to text and then parses. Unparsable text, Nothing and DBNull (whose CStr throws)
    ''' all return -1, so a stored -1 cannot be told apart from a failure. For example, "12" gives
    ''' 12 and "abc" gives -1.
    ''' </summary>
    Private Function ConvertToInt(ByVal Val As Object) As Integer
        Try
            Dim Results As Integer
            If Integer.TryParse(CStr(Val), Results) Then
                Return Results
            Else
                Return -1
            End If
        Catch ex As Exception

        End Try
        Return -1
    End Function

    ''' <summary>
    ''' True only for a non-empty value that parses to an integer of zero or more. For example, "0"
    ''' is accepted, while "-3", "x" and DBNull are rejected.
    ''' </summary>
    Private Function IsIntlDefined(ByVal obj As Object) As Boolean
        Try
            If obj Is Nothing Then Return False
            If obj Is DBNull.Value Then Return False
            If CStr(obj) = String.Empty Then Return False
            If ConvertToInt(obj) < 0 Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' A negative id skips the lookup and returns the default. Any exception from GetMLString is
    ''' logged, and the default is returned instead.
    ''' </summary>
    Private Function DBFindIntlString(ByVal id As Integer, ByVal def As String, ByVal databaseStrings As IDatabaseStrings) As String
        Try
            If id >= 0 Then
                Return databaseStrings.GetMLString(id)
            End If
        Catch ex As Exception
            EventUtils.AddError(String.Format("DB_Data.DBFindIntlString unable to find id: {0}", id))
        End Try
        Return def
    End Function

    ''' <summary>
    ''' Builds DB.ObjDefCompatibility and DB.ObjDefs. Bindings and ApplyVersionUpdates rely on
    ''' DB.ObjDefs, so this runs before them.
    ''' </summary>
    Private Sub LoadObjDefs()
        Using Logger.GetLogger("DbTables").VerboseCall()

            'Start by adding all the rows from the ObjDefsCompatibility table into the ObjDefCompatibility database class.
            DB.ObjDefCompatibility.Clear()
            ' Copied row for row from the compatibility table, whether or not firmware has the
            ' block.
            DB.ObjDefCompatibility.AddRange(From objdef In _dbTables.DTObjDefsCompatibility
                                  Select New DB_ObjDefCompatibility With {
                                  .Key = objdef.Field(Of String)("Key"),
                                  .SubKey = objdef.Field(Of String)("SubKey"),
                                  .BlockNumber = objdef.Field(Of Integer)("BlockNumber"),
                                  .BlockVersion = objdef.Field(Of Integer)("BlockVersion"),
                                  .BlockRevision = objdef.Field(Of Integer)("BlockRevision"),
                                  .ObjDefKey = objdef.Field(Of String)("ObjDefKey"),
                                  .ObjDefSubKey = objdef.Field(Of String)("ObjDefSubKey")})

            'Now that we have a data class, Join the ObjDefCompatibility data object with the actual ObjDef table to assemble an IBlock object.
            'This IBlock object will combine the Blocks in the Firmware Library with the information about those Blocks that describe the IO port information.
            Dim objDefRows = From objDefCompat In _dbTables.DTObjDefsCompatibility
                             Join objDef In _dbTables.DTObjDefs
                             On objDefCompat.Field(Of String)("ObjDefKey") Equals objDef.Field(Of String)("Key") And
                                objDefCompat.Field(Of String)("ObjDefSubKey") Equals objDef.Field(Of String)("SubKey")
                             Select objDefCompat, objDef


            ' Both joins are inner joins on the compatibility rows. A compatibility row is kept
            ' only when an ObjDef row matches its ObjDefKey and ObjDefSubKey and the application's
            ' BlockList has the same block number and version. One ObjDef row matched by several
            ' compatibility rows yields one entry per match.
            Dim blockinfo = From b In objDefRows
                            Join block In _app.BlockList
                            On b.objDefCompat.Field(Of Integer)("BlockNumber") Equals block.BlockNumber And
                               b.objDefCompat.Field(Of Integer)("BlockVersion") Equals block.Version
                            Select b, block

            ' Orders by ObjDef Key, then SubKey, so DB.ObjDefs ends up grouped by key. The queries
            ' are deferred until ToList runs them.
            Dim DefsByKey = blockinfo.OrderBy(Function(b) b.b.objDef.Field(Of String)("Key")).ThenBy(Function(b) b.b.objDef.Field(Of String)("SubKey"))

            'Now that we have the IBlock, we can populate the Block I/O information with the values from the table 
            Dim ObjDefList = (From b In DefsByKey
                              Select New ObjDefs With {
                                .Key = b.b.objDef.Field(Of String)("Key"),
                                .SubKey = b.b.objDef.Field(Of String)("SubKey"),
                                .BlockName = b.b.objDef.Field(Of String)("BlockName"),
                                .BlockNumber = b.b.objDefCompat.Field(Of Integer)("BlockNumber"),
                                .BlockVersion = b.b.objDefCompat.Field(Of Integer)("BlockVersion"),
                                .BlockRevision = b.b.objDefCompat.Field(Of Integer)("BlockRevision"),
                                .PortName = b.b.objDef.Field(Of String)("PortNameRef"),
                                .PortNumber = b.b.objDef.Field(Of Integer)("PortNum"),
                                .PortType = b.b.objDef.Field(Of Integer)("IOType")
                                }).ToList

            ' add extended ports which have no block (for the Ethernet Port Time Source bindings)
            ObjDefList.AddRange(From def In _dbTables.DTObjDefs
                                Where def.Field(Of Integer)("BlockNumber") < 0
                                Select New ObjDefs With {
                                   .Key = def.Field(Of String)("Key"),
                                   .SubKey = def.Field(Of String)("SubKey"),
                                   .BlockName = def.Field(Of String)("BlockName"),
                                   .BlockNumber = def.Field(Of Integer)("BlockNumber"),
                                   .BlockVersion = ConvertToInt(def.Field(Of String)("BlockVersion")),
                                   .PortName = def.Field(Of String)("PortNameRef"),
                                   .PortNumber = def.Field(Of Integer)("PortNum"),
                                   .PortType = def.Field(Of Integer)("IOType")
                               })

            ' The extended ports appended above come after the sorted entries and are not sorted
            ' themselves. Their BlockVersion column is read as text and parsed, so a non-numeric
            ' value becomes -1.
            For Each objDefRow In ObjDefList
                ' A new DB_ObjDef is built for each entry. Its BlockIO object is then filled in
                ' place rather than replaced.
                Dim tempObjDef As New DB_ObjDef(_app)
                tempObjDef.Key = objDefRow.Key
                tempObjDef.SubKey = objDefRow.SubKey

                Dim tempDef As DB_BlockIO = tempObjDef.BlockIO

                tempDef.BlockName = objDefRow.BlockName
                tempDef.BlockNumber = objDefRow.BlockNumber
                tempDef.Version = objDefRow.BlockVersion
                tempDef.PortName = objDefRow.PortName
                tempDef.PortNumber = objDefRow.PortNumber
                ' The IOType integer is cast straight to the PortType enum.
                tempDef.PortType = CType(objDefRow.PortType, PortType)

                DB.ObjDefs.Add(tempObjDef)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Fills DB.AllBindings, DB.UIBindings and DB.UIBindingProperties, and attaches properties to
    ''' each binding. DB.ObjDefs must already be loaded for the join.
    ''' </summary>
    Private Sub LoadBindings(ByVal databaseStrings As IDatabaseStrings)
        'Start by adding all the rows from the UIBindings table into the UIBindings database class.
        DB.AllBindings.Clear()
        ' Holds every binding row, whether or not a matching ObjDef exists. UIBindings below holds
        ' only the matched rows.
        DB.AllBindings.AddRange(From bind In _dbTables.DTUIBindings
                                Select New DB_UIBinding With {
                                    .BindingID = bind.Field(Of Integer)("BindingID"),
                                    .Key = bind.Field(Of String)("Key"),
                                    .SubKey = bind.Field(Of String)("SubKey"),
                                    .UIView = bind.Field(Of String)("UIView"),
                                    .UIElement = bind.Field(Of String)("UIElement")})

        'Join the UIBindings table with the ObjDefs 
        Dim Bindings = From binding In _dbTables.DTUIBindings
                       Join objdef In DB.ObjDefs
                       On binding.Field(Of String)("Key") Equals objdef.Key And
                          binding.Field(Of String)("SubKey") Equals objdef.SubKey
                       Select New With {.binding = binding, .objdef = objdef}


        ' The join yields one result per matching ObjDef. So a binding whose Key and SubKey match,
        ' say, two ObjDefs (two ports or two compatible blocks) is added twice with the same
        ' BindingID. The list is ordered by BindingID.
        DB.UIBindings.AddRange(From b In Bindings
                               Order By b.binding.Field(Of Integer)("BindingID")
                               Select New DB_UIBinding With {
                                      .BindingID = b.binding.Field(Of Integer)("BindingID"),
                                      .Key = b.binding.Field(Of String)("Key"),
                                      .SubKey = b.binding.Field(Of String)("SubKey"),
                                      .UIView = b.binding.Field(Of String)("UIView"),
                                      .UIElement = b.binding.Field(Of String)("UIElement")})

        ' Add the properties of the joined bindings from the UIBindingProperties table.
        ' Where a ValueString is given, the value is looked up by its StringID in the database strings.
        DB.UIBindingProperties.AddRange(From prop In _dbTables.DTUIBindingProperties
                                        Join binding In DB.UIBindings
                                        On prop.Field(Of Integer)("BindingID") Equals
                                        ' Joined against DB.UIBindings, so properties of bindings
                                        ' without an ObjDef are skipped, and each property repeats
                                        ' once per duplicate binding entry. When ValueString is
                                        ' non-empty, the translated StringID text is used, with
                                        ' ValueString as the fallback; otherwise the Value column
                                        ' is used. IIf evaluates every argument, so the lookup
                                        ' runs for each row even when its result is not used.
                                        binding.BindingID
                                        Select New DB_UIBindingProperty With {
                                            .PropertyID = prop.Field(Of Integer)("UID"),
                                            .BindingID = prop.Field(Of Integer)("BindingID"),
                                            .PropertyType = prop.Field(Of Integer)("PropertyTYpe"),
                                            .IntlID = prop.Field(Of Integer)("StringID"),
                                            .Value = CStr(IIf(Not String.IsNullOrEmpty(prop.Field(Of String)("ValueString")), DBFindIntlString(prop.Field(Of Integer)("StringID"), prop.Field(Of String)("ValueString"), databaseStrings), prop.Field(Of String)("Value")))
                                        })

        ' Runs after every property is in DB.UIBindingProperties, so each binding collects its
        ' properties by BindingID.
        For Each binding In DB.UIBindings
            binding.Properties.AddRange(DB.GetBindingProperties(binding.BindingID))
        Next
    End Sub

    ''' <summary>
    ''' Builds DB.UIAssignmentListProperties and then DB.UIAssignmentList, attaching properties and
    ''' alternate block ports to each assignment.
    ''' </summary>
    Private Sub LoadAssignments(ByVal databaseStrings As IDatabaseStrings)

        Dim log = Logger.GetLogger("DbTables")
        Using log.VerboseCall()
            log.Verbose("Load Assignments ")

            ' Loaded before the assignments so GetAssignmentProperties in the loop below can find
            ' them. The value uses the same ValueString, StringID and Value rule as the binding
            ' properties.
            DB.UIAssignmentListProperties.AddRange((From item In _dbTables.DTUIAssignmentListProperties
                                              Select New DB_UIAssignmentProperty With {
                                                  .PropertyID = item.Field(Of Integer)("PropertyID"),
                                                  .AssignmentID = item.Field(Of Integer)("AssignmentID"),
                                                  .PropertyType = item.Field(Of Integer)("PropertyType"),
                                                  .Value = CStr(IIf(Not String.IsNullOrEmpty(item.Field(Of String)("ValueString")), DBFindIntlString(item.Field(Of Integer)("StringID"), item.Field(Of String)("ValueString"), databaseStrings), item.Field(Of String)("Value")))
                                              }))


            ' An inner join on BlockNum and BlockVersion, so assignment rows for blocks the
            ' firmware list lacks are left out.
            Dim Assignments = From item In _dbTables.DTUIAssignmentList
                              Join block In _app.BlockList
                              On item.Field(Of Integer)("BlockNum") Equals block.BlockNumber And
                                 item.Field(Of Integer)("BlockVersion") Equals block.Version
                              Select New AsgnItem With {
                                  .AssignmentID = item.Field(Of Integer)("AssignmentID"),
                                  .Category = item.Field(Of String)("Category"),
                                  .Name = item.Field(Of String)("Name"),
                                  .NameIntlID = item.Field(Of String)("NameIntlID"),
                                  .BlockName = item.Field(Of String)("BlockName"),
                                  .BlockNumber = item.Field(Of Integer)("BlockNum"),
                                  .BlockVersion = item.Field(Of Integer)("BlockVersion"),
                                  .PortName = item.Field(Of String)("DescRef"),
                                  .PortNumber = item.Field(Of Integer)("PortNum"),
                                  .PortType = item.Field(Of Integer)("IOType")
                                }

            ' Runs the query once, so the loop does not repeat the join.
            Dim asgnList As List(Of AsgnItem) = Assignments.ToList

            For Each asgnItem In asgnList

                Dim tmpAssignment = New DB_AssignmentListItem(_app) With {
                    .AssignmentID = asgnItem.AssignmentID,
                    .Category = asgnItem.Category,
                    .Name = asgnItem.Name
                }

                ' The table Name is the default. When NameIntlID holds a non-negative integer, the
                ' translated string is used instead. For example, NameIntlID "" keeps Name, while
                ' "42" looks up id 42 and falls back to Name.
                If IsIntlDefined(asgnItem.NameIntlID) Then
                    Dim id As Integer = ConvertToInt(asgnItem.NameIntlID)
                    tmpAssignment.Name = DBFindIntlString(id, asgnItem.Name, databaseStrings)
                End If

                ' The assignment's own BlockIO is filled in place from the joined row.
                Dim tmpBlockIO = tmpAssignment.BlockIO

                tmpBlockIO.BlockName = asgnItem.BlockName
                tmpBlockIO.BlockNumber = asgnItem.BlockNumber
                tmpBlockIO.Version = asgnItem.BlockVersion
                tmpBlockIO.PortName = asgnItem.PortName
                tmpBlockIO.PortNumber = asgnItem.PortNumber
                tmpBlockIO.PortType = CType(asgnItem.PortType, PortType)

                'Pull Assignment item properties from the UIAssignmentListProperties table.
                tmpAssignment.Properties.AddRange(DB.GetAssignmentProperties(asgnItem.AssignmentID))

                ' An AlternateAssgn value is split on "|" into block number, version, port number
                ' and port type. For example, "1101|1|2|2" means block 1101, version 1, port 2,
                ' type 2. It is added only when the firmware block with that number has exactly
                ' that version. No port name is set for alternates.
                For Each prop In tmpAssignment.Properties
                    If prop.PropertyType = DBAssignmentPropertyTypeEnum.AlternateAssgn Then
                        Dim alternates() As String = prop.Value.Split("|"c)
                        Dim alternateBlock As IBlock = _app.BlockList.GetBlock(Convert.ToInt32(alternates(0)))
                        If alternateBlock.Version = Convert.ToInt32(alternates(1)) Then
                            tmpAssignment.AlternateAssignments.Add(New DB_BlockIO(_app) With {.BlockNumber = Convert.ToInt32(alternates(0)), .BlockName = alternateBlock.BlockName, .Version = Convert.ToInt32(alternates(1)), .PortNumber = Convert.ToInt32(alternates(2)), .PortType = CType(Convert.ToInt32(alternates(3)), PortType)})
                            tmpAssignment.HasAlternateAssignments = True
                        End If
                    End If
                Next

                ' Each assignment is added once, after its properties and alternates are attached.
                DB.UIAssignmentList.Add(tmpAssignment)
            Next
            ' Releases the intermediate items once every assignment has been built.
            asgnList.Clear()
        End Using
    End Sub

    ''' <summary>
    ''' Loads the container and control properties first, then the containers and controls, each
    ''' gathering its properties by ID, and last the screens, which gather containers and controls
    ''' by ScreenID. An exception stops the rest and is logged, and whatever was added so far stays
    ''' in DB.
    ''' </summary>
    Private Sub LoadScreenDefs(ByVal databaseStrings As IDatabaseStrings)
        Try
            'Load the properties for all containers in the database
            DB.UIScreenDefContainerProperties.AddRange(From item In _dbTables.DTUIScreenDefContainerProperties
                                                     Select New DB_UIScreenDefContainerProperty With {
                                                         .ContainerID = item.Field(Of Integer)("ContainerID"),
                                                         .PropertyType = item.Field(Of Integer)("PropertyType"),
                                                         .Value = CStr(IIf(Not String.IsNullOrEmpty(item.Field(Of String)("ValueString")), DBFindIntlString(item.Field(Of Integer)("StringID"), item.Field(Of String)("ValueString"), databaseStrings), item.Field(Of String)("Value")))
                                                     })


            'Load the properties for all controls in the database
            DB.UIScreenDefControlProperties.AddRange(From item In _dbTables.DTUIScreenDefControlProperties
                                                     Select New DB_UIScreenDefControlProperty With {
                                                        .ControlID = item.Field(Of Integer)("ControlID"),
                                                        .PropertyType = item.Field(Of Integer)("PropertyType"),
                                                        .Value = CStr(IIf(Not String.IsNullOrEmpty(item.Field(Of String)("ValueString")), DBFindIntlString(item.Field(Of Integer)("StringID"), item.Field(Of String)("ValueString"), databaseStrings), item.Field(Of String)("Value")))
                                                     })

            'Load the containers in the database
            For Each drRow As DataRow In _dbTables.DTUIScreenDefContainers.Rows
                ' Integer columns go through ConvertToInt, so a missing or null value becomes -1;
                ' text columns become an empty string when null.
                Dim c As New DB_UIScreenDefContainer
                c.ID = ConvertToInt(drRow.Item("ID"))
                c.ScreenID = ConvertToInt(drRow.Item("ScreenID"))
                c.ContainerTypeID = ConvertToInt(drRow.Item("ContainerTypeID"))
                c.Order = ConvertToInt(drRow.Item("ContainerOrder"))
                c.ObjectName = ConvertToString(drRow.Item("AreaName"))
                c.ObjectParentName = ConvertToString(drRow.Item("ParentAreaName"))
                ' Added to the list before its properties are attached. The list holds the same
                ' object, so the properties added next still appear there.
                DB.UIScreenDefContainers.Add(c)
                c.Properties.AddRange(DB.GetScreenDefContainerProperties(c.ID))
            Next

            'Load the controls in the database
            For Each drRow As DataRow In _dbTables.DTUIScreenDefControls.Rows
                Dim c As New DB_UIScreenDefControl
                c.ID = ConvertToInt(drRow.Item("ID"))
                c.ScreenID = ConvertToInt(drRow.Item("ScreenID"))
                c.UIView = ConvertToString(drRow.Item("UIView"))
                c.UIElement = ConvertToString(drRow.Item("UIElement"))
                c.ControlTypeName = ConvertToString(drRow.Item("ControlType")) 'ControlType is GridControl or a TabPage name
                c.ControlOrder = ConvertToInt(drRow.Item("ControlOrder"))
                c.ContainerID = ConvertToInt(drRow.Item("ContainerID")) 'ID of the UIScreenDefContainer where the control resides
                ' Added before its properties are attached, as with containers.
                DB.UIScreenDefControls.Add(c)
                c.Properties.AddRange(DB.GetScreenDefControlProperties(c.ID))
            Next

            'Load the screen definitions in the database
            For Each sDef As DataRow In _dbTables.DTUIScreenDefs.Rows
                Dim s As New DB_UIScreenDef
                s.ScreenID = ConvertToInt(sDef.Item("ScreenID"))
                s.ControllerName = ConvertToString(sDef.Item("ControllerName"))
                s.ViewName = ConvertToString(sDef.Item("ViewName"))
                DB.UIScreenDefs.Add(s)
                ' Containers and controls are already loaded, so each screen can gather them by
                ' ScreenID.
                s.Containers.AddRange(DB.GetScreenDefContainers(s.ScreenID))
                s.Controls.AddRange(DB.GetScreenDefControls(s.ScreenID))
            Next
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one DB_NameDataList per distinct Key. Data and Names use the same filter and the
    ''' same SortOrder order, so index i in Data pairs with index i in Names. OrderBy is stable, so
    ''' rows with equal SortOrder keep table order in both lists.
    ''' </summary>
    Private Sub LoadListMappings(ByVal databaseStrings As IDatabaseStrings)
        For Each key As String In (From item In _dbTables.DTListMappings
                                   Select CStr(item.Field(Of String)("Key"))).Distinct
            ' Captured by the two queries below, which AddRange runs at once.
            Dim mapKey As String = key
            Dim l As New DB_NameDataList With {.ListName = mapKey}

            l.Data.AddRange(From mapping In _dbTables.DTListMappings
                            Where mapping.Field(Of String)("Key") = mapKey
                            Order By mapping.Field(Of Integer)("SortOrder")
                            Select mapping.Field(Of String)("Value"))

            l.Names.AddRange(From mapping In _dbTables.DTListMappings
                             Where mapping.Field(Of String)("Key") = mapKey
                             Order By mapping.Field(Of Integer)("SortOrder")
                             Select DBFindIntlString(CInt(mapping.Field(Of Integer)("DescriptionID")), CStr(mapping.Field(Of String)("Description")), databaseStrings))

            DB.NameDataList.Add(l)
        Next

    End Sub

    ''' <summary>
    ''' Adds the line and a CRLF to the caller's string through ByRef.
    ''' </summary>
    Private Sub Append(ByRef info As String, ByVal line As String)
        info = info & line & vbCrLf
    End Sub

    ''' <summary>
    ''' This Function removes the ObjDefs, UI Bindings and UI Binding Properties of the Blocks that are defined in the ObjDefs but not found in the firmware block list
    ''' </summary>
    Private Sub ApplyVersionUpdates()

        'Step 1. Find out what Blocks are Not Defined
        Dim log = Logger.GetLogger("DbTables")
        ' Removal runs in three stages for each missing block: binding properties, then bindings,
        ' then ObjDefs, because each stage is found through the next one still in place.
        Using log.VerboseCall()

            log.Verbose("Blocks not defined in firmware")

            'Create a List of Blocks defined in the ObjDefs
            Dim blockNumVersList = (From item In DB.ObjDefs
                                    Where item.BlockIO.BlockNumber >= 0
                                    Select New BlockVersion With {.BlockName = item.Key, .BlockNumber = item.BlockIO.BlockNumber, .Version = item.BlockIO.Version}).Distinct(New BlockVersionComparer).ToList

            'Create a List of Blocks found in the firmware block list
            Dim DefsByBlock = (From block In _app.BlockList
                               Select New BlockVersion With {.BlockNumber = block.BlockNumber, .Version = block.Version}).ToList

            'Calculate a List of Blocks that are defined in the ObjDefs but not in the firmware block list
            Dim RemainingBlocks = blockNumVersList.Except(DefsByBlock, New BlockVersionComparer).ToList

            ' These are ObjDef number and version pairs that the firmware list lacks. Only
            ' non-negative block numbers are included, so extended ports are never removed. For
            ' example, ObjDefs with 1101 v1 and 1101 v2 against firmware 1101 v2 leave only 1101
            ' v1 here.
            For Each blockNumVersion In RemainingBlocks
                log.VerboseFormat("BlockNumber {0}, Version {1}", blockNumVersion.BlockNumber, blockNumVersion.Version)

                '============================================
                ' ObjDef Version Update required.
                '============================================
                'Each ObjDef has a list of Keys
                '============================================
                Dim blockName As String = blockNumVersion.BlockName
                Dim blockNumber As Integer = blockNumVersion.BlockNumber
                Dim version As Integer = blockNumVersion.Version
                ' Collects the SubKeys of ObjDefs whose Key equals the stored BlockName (an ObjDef
                ' Key) and whose version matches. This step matches on Key and version, not on
                ' block number.
                Dim objDefKeys As List(Of String) = DB.ObjDefs.Where(Function(item) item.Key = blockName And item.BlockIO.Version = version).Select(Function(item) item.SubKey).ToList
                Dim uiBindingIDs As List(Of Integer) = DB.UIBindings.Where(Function(item) item.Key = blockName And objDefKeys.Contains(item.SubKey)).Select(Function(item) item.BindingID).ToList
                Dim uiBindingProperties As List(Of DB_UIBindingProperty) = DB.UIBindingProperties.Where(Function(item) uiBindingIDs.Contains(item.BindingID)).ToList

                ' Properties are removed before the bindings because their BindingIDs were found
                ' through those bindings.
                DB.UIBindingProperties.RemoveAll(Function(item) uiBindingProperties.Contains(item))

                Dim uiBindingRemove As List(Of DB_UIBinding) = DB.UIBindings.Where(Function(item) item.Key = blockName And objDefKeys.Contains(item.SubKey)).Select(Function(item) item).ToList

                ' Removes the bindings matched by Key and the SubKeys gathered above.
                DB.UIBindings.RemoveAll(Function(item) uiBindingRemove.Contains(item))

                ' ObjDefs are removed last, now by block number and version, after they have been
                ' used to find the bindings.
                Dim objDefsRemove As List(Of DB_ObjDef) = DB.ObjDefs.Where(Function(item) item.BlockIO.BlockNumber = blockNumber And item.BlockIO.Version = version).Select(Function(item) item).ToList
                DB.ObjDefs.RemoveAll(Function(item) objDefsRemove.Contains(item))
            Next
        End Using
    End Sub

#Region "IDisposable Support"


    ''' <summary>
    ''' _dbTables is normally Nothing by now, since Initialize's Finally disposes it. The DB is
    ''' disposed, and the application reference is cleared.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _dbTables IsNot Nothing Then
                    _dbTables.Dispose()
                End If
                ' dispose managed state (managed objects).
                If _data IsNot Nothing Then
                    _data.Dispose()
                End If
                _app = Nothing
            End If
        End If
        ' Set even when disposing is False, so later calls do nothing.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
