Option Strict Off
Option Explicit On

Partial Public Class ConfigDifferences
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BlockDifferencesDataTable
        Inherits Global.System.Data.TypedTableBase(Of BlockDifferencesRow)
        
        Private columnBlockName As Global.System.Data.DataColumn
        
        Private columnBlockNumber As Global.System.Data.DataColumn
        
        Private columnLeftBlockName As Global.System.Data.DataColumn
        
        Private columnLeftBlockNumber As Global.System.Data.DataColumn
        
        Private columnLeftBlockType As Global.System.Data.DataColumn
        
        Private columnLeftStrategy As Global.System.Data.DataColumn
        
        Private columnLeftOrder As Global.System.Data.DataColumn
        
        Private columnLeftUserDescription As Global.System.Data.DataColumn
        
        Private columnLeftBlockGroupId As Global.System.Data.DataColumn
        
        Private columnLeftAssigned As Global.System.Data.DataColumn
        
        Private columnRightBlockName As Global.System.Data.DataColumn
        
        Private columnRightBlockNumber As Global.System.Data.DataColumn
        
        Private columnRightBlockType As Global.System.Data.DataColumn
        
        Private columnRightStrategy As Global.System.Data.DataColumn
        
        Private columnRightOrder As Global.System.Data.DataColumn
        
        Private columnRightUserDescription As Global.System.Data.DataColumn
        
        Private columnRightBlockGroupId As Global.System.Data.DataColumn
        
        Private columnRightAssigned As Global.System.Data.DataColumn
        
        Private columnDifferenceExists As Global.System.Data.DataColumn
        
        Private columnStructureDifferenceExists As Global.System.Data.DataColumn
        
        Private columnPortStructureDifferenceExists As Global.System.Data.DataColumn
        
        Private columnExecutionStrategyDifferenceExists As Global.System.Data.DataColumn
        
        Private columnUserDescriptionDifferenceExists As Global.System.Data.DataColumn
        
        Private columnPortAssignmentDifferenceExists As Global.System.Data.DataColumn
        
        Private columnPortUserDescrDifferenceExists As Global.System.Data.DataColumn
        
        Private columnAllowCopyUserDescription As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event BlockDifferencesRowChanging As BlockDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event BlockDifferencesRowChanged As BlockDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event BlockDifferencesRowDeleting As BlockDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event BlockDifferencesRowDeleted As BlockDifferencesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddBlockDifferencesRow(ByVal row As BlockDifferencesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddBlockDifferencesRow( _
                    ByVal BlockName As String,  _
                    ByVal BlockNumber As Integer,  _
                    ByVal LeftBlockName As String,  _
                    ByVal LeftBlockNumber As String,  _
                    ByVal LeftBlockType As String,  _
                    ByVal LeftStrategy As String,  _
                    ByVal LeftOrder As String,  _
                    ByVal LeftUserDescription As String,  _
                    ByVal LeftBlockGroupId As Integer,  _
                    ByVal LeftAssigned As Boolean,  _
                    ByVal RightBlockName As String,  _
                    ByVal RightBlockNumber As String,  _
                    ByVal RightBlockType As String,  _
                    ByVal RightStrategy As String,  _
                    ByVal RightOrder As String,  _
                    ByVal RightUserDescription As String,  _
                    ByVal RightBlockGroupId As Integer,  _
                    ByVal RightAssigned As Boolean,  _
                    ByVal DifferenceExists As Boolean,  _
                    ByVal StructureDifferenceExists As Boolean,  _
                    ByVal PortStructureDifferenceExists As Boolean,  _
                    ByVal ExecutionStrategyDifferenceExists As Boolean,  _
                    ByVal UserDescriptionDifferenceExists As Boolean,  _
                    ByVal PortAssignmentDifferenceExists As Boolean,  _
                    ByVal PortUserDescrDifferenceExists As Boolean,  _
                    ByVal AllowCopyUserDescription As Boolean) As BlockDifferencesRow
            Dim rowBlockDifferencesRow As BlockDifferencesRow = CType(Me.NewRow,BlockDifferencesRow)
            Dim columnValuesArray() As Object = New Object() {BlockName, BlockNumber, LeftBlockName, LeftBlockNumber, LeftBlockType, LeftStrategy, LeftOrder, LeftUserDescription, LeftBlockGroupId, LeftAssigned, RightBlockName, RightBlockNumber, RightBlockType, RightStrategy, RightOrder, RightUserDescription, RightBlockGroupId, RightAssigned, DifferenceExists, StructureDifferenceExists, PortStructureDifferenceExists, ExecutionStrategyDifferenceExists, UserDescriptionDifferenceExists, PortAssignmentDifferenceExists, PortUserDescrDifferenceExists, AllowCopyUserDescription}
            rowBlockDifferencesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBlockDifferencesRow)
            Return rowBlockDifferencesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByBlockNameBlockNumber(ByVal BlockName As String, ByVal BlockNumber As Integer) As BlockDifferencesRow
            Return CType(Me.Rows.Find(New Object() {BlockName, BlockNumber}),BlockDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BlockDifferencesDataTable = CType(MyBase.Clone,BlockDifferencesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BlockDifferencesDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnBlockName = MyBase.Columns("BlockName")
            Me.columnBlockNumber = MyBase.Columns("BlockNumber")
            Me.columnLeftBlockName = MyBase.Columns("LeftBlockName")
            Me.columnLeftBlockNumber = MyBase.Columns("LeftBlockNumber")
            Me.columnLeftBlockType = MyBase.Columns("LeftBlockType")
            Me.columnLeftStrategy = MyBase.Columns("LeftStrategy")
            Me.columnLeftOrder = MyBase.Columns("LeftOrder")
            Me.columnLeftUserDescription = MyBase.Columns("LeftUserDescription")
            Me.columnLeftBlockGroupId = MyBase.Columns("LeftBlockGroupId")
            Me.columnLeftAssigned = MyBase.Columns("LeftAssigned")
            Me.columnRightBlockName = MyBase.Columns("RightBlockName")
            Me.columnRightBlockNumber = MyBase.Columns("RightBlockNumber")
            Me.columnRightBlockType = MyBase.Columns("RightBlockType")
            Me.columnRightStrategy = MyBase.Columns("RightStrategy")
            Me.columnRightOrder = MyBase.Columns("RightOrder")
            Me.columnRightUserDescription = MyBase.Columns("RightUserDescription")
            Me.columnRightBlockGroupId = MyBase.Columns("RightBlockGroupId")
            Me.columnRightAssigned = MyBase.Columns("RightAssigned")
            Me.columnDifferenceExists = MyBase.Columns("DifferenceExists")
            Me.columnStructureDifferenceExists = MyBase.Columns("StructureDifferenceExists")
            Me.columnPortStructureDifferenceExists = MyBase.Columns("PortStructureDifferenceExists")
            Me.columnExecutionStrategyDifferenceExists = MyBase.Columns("ExecutionStrategyDifferenceExists")
            Me.columnUserDescriptionDifferenceExists = MyBase.Columns("UserDescriptionDifferenceExists")
            Me.columnPortAssignmentDifferenceExists = MyBase.Columns("PortAssignmentDifferenceExists")
            Me.columnPortUserDescrDifferenceExists = MyBase.Columns("PortUserDescrDifferenceExists")
            Me.columnAllowCopyUserDescription = MyBase.Columns("AllowCopyUserDescription")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnBlockName = New Global.System.Data.DataColumn("BlockName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlockName)
            Me.columnBlockNumber = New Global.System.Data.DataColumn("BlockNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlockNumber)
            Me.columnLeftBlockName = New Global.System.Data.DataColumn("LeftBlockName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftBlockName)
            Me.columnLeftBlockNumber = New Global.System.Data.DataColumn("LeftBlockNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftBlockNumber)
            Me.columnLeftBlockType = New Global.System.Data.DataColumn("LeftBlockType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftBlockType)
            Me.columnLeftStrategy = New Global.System.Data.DataColumn("LeftStrategy", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftStrategy)
            Me.columnLeftOrder = New Global.System.Data.DataColumn("LeftOrder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftOrder)
            Me.columnLeftUserDescription = New Global.System.Data.DataColumn("LeftUserDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftUserDescription)
            Me.columnLeftBlockGroupId = New Global.System.Data.DataColumn("LeftBlockGroupId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftBlockGroupId)
            Me.columnLeftAssigned = New Global.System.Data.DataColumn("LeftAssigned", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftAssigned)
            Me.columnRightBlockName = New Global.System.Data.DataColumn("RightBlockName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightBlockName)
            Me.columnRightBlockNumber = New Global.System.Data.DataColumn("RightBlockNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightBlockNumber)
            Me.columnRightBlockType = New Global.System.Data.DataColumn("RightBlockType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightBlockType)
            Me.columnRightStrategy = New Global.System.Data.DataColumn("RightStrategy", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightStrategy)
            Me.columnRightOrder = New Global.System.Data.DataColumn("RightOrder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightOrder)
            Me.columnRightUserDescription = New Global.System.Data.DataColumn("RightUserDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightUserDescription)
            Me.columnRightBlockGroupId = New Global.System.Data.DataColumn("RightBlockGroupId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightBlockGroupId)
            Me.columnRightAssigned = New Global.System.Data.DataColumn("RightAssigned", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightAssigned)
            Me.columnDifferenceExists = New Global.System.Data.DataColumn("DifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDifferenceExists)
            Me.columnStructureDifferenceExists = New Global.System.Data.DataColumn("StructureDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStructureDifferenceExists)
            Me.columnPortStructureDifferenceExists = New Global.System.Data.DataColumn("PortStructureDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortStructureDifferenceExists)
            Me.columnExecutionStrategyDifferenceExists = New Global.System.Data.DataColumn("ExecutionStrategyDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExecutionStrategyDifferenceExists)
            Me.columnUserDescriptionDifferenceExists = New Global.System.Data.DataColumn("UserDescriptionDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUserDescriptionDifferenceExists)
            Me.columnPortAssignmentDifferenceExists = New Global.System.Data.DataColumn("PortAssignmentDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortAssignmentDifferenceExists)
            Me.columnPortUserDescrDifferenceExists = New Global.System.Data.DataColumn("PortUserDescrDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortUserDescrDifferenceExists)
            Me.columnAllowCopyUserDescription = New Global.System.Data.DataColumn("AllowCopyUserDescription", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAllowCopyUserDescription)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnBlockName, Me.columnBlockNumber}, true))
            Me.columnBlockName.AllowDBNull = false
            Me.columnBlockNumber.AllowDBNull = false
            Me.columnLeftBlockGroupId.DefaultValue = CType(0,Integer)
            Me.columnLeftAssigned.DefaultValue = CType(false,Boolean)
            Me.columnRightBlockGroupId.DefaultValue = CType(0,Integer)
            Me.columnRightAssigned.DefaultValue = CType(false,Boolean)
            Me.columnDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnStructureDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnPortStructureDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnExecutionStrategyDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnUserDescriptionDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnPortAssignmentDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnPortUserDescrDifferenceExists.DefaultValue = CType(false,Boolean)
            Me.columnAllowCopyUserDescription.DefaultValue = CType(false,Boolean)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewBlockDifferencesRow() As BlockDifferencesRow
            Return CType(Me.NewRow,BlockDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BlockDifferencesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BlockDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BlockDifferencesRowChangedEvent) Is Nothing) Then
                RaiseEvent BlockDifferencesRowChanged(Me, New BlockDifferencesRowChangeEvent(CType(e.Row,BlockDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BlockDifferencesRowChangingEvent) Is Nothing) Then
                RaiseEvent BlockDifferencesRowChanging(Me, New BlockDifferencesRowChangeEvent(CType(e.Row,BlockDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BlockDifferencesRowDeletedEvent) Is Nothing) Then
                RaiseEvent BlockDifferencesRowDeleted(Me, New BlockDifferencesRowChangeEvent(CType(e.Row,BlockDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BlockDifferencesRowDeletingEvent) Is Nothing) Then
                RaiseEvent BlockDifferencesRowDeleting(Me, New BlockDifferencesRowChangeEvent(CType(e.Row,BlockDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveBlockDifferencesRow(ByVal row As BlockDifferencesRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ConfigDifferences = New ConfigDifferences()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "BlockDifferencesDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
        
        Private Sub BlockDifferencesDataTable_BlockDifferencesRowChanging(ByVal sender As Object, ByVal e As BlockDifferencesRowChangeEvent)
        
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PortDifferencesDataTable
        Inherits Global.System.Data.TypedTableBase(Of PortDifferencesRow)
        
        Private columnBlockName As Global.System.Data.DataColumn
        
        Private columnBlockNumber As Global.System.Data.DataColumn
        
        Private columnPortName As Global.System.Data.DataColumn
        
        Private columnPortNumber As Global.System.Data.DataColumn
        
        Private columnPortType As Global.System.Data.DataColumn
        
        Private columnPortTypeString As Global.System.Data.DataColumn
        
        Private columnSortOrder As Global.System.Data.DataColumn
        
        Private columnLeftPortName As Global.System.Data.DataColumn
        
        Private columnLeftPortNumber As Global.System.Data.DataColumn
        
        Private columnLeftPortType As Global.System.Data.DataColumn
        
        Private columnLeftPortTypeString As Global.System.Data.DataColumn
        
        Private columnLeftAssignment As Global.System.Data.DataColumn
        
        Private columnLeftUserDescription As Global.System.Data.DataColumn
        
        Private columnLeftAssigned As Global.System.Data.DataColumn
        
        Private columnRightPortName As Global.System.Data.DataColumn
        
        Private columnRightPortNumber As Global.System.Data.DataColumn
        
        Private columnRightPortType As Global.System.Data.DataColumn
        
        Private columnRightPortTypeString As Global.System.Data.DataColumn
        
        Private columnRightAssignment As Global.System.Data.DataColumn
        
        Private columnRightUserDescription As Global.System.Data.DataColumn
        
        Private columnRightAssigned As Global.System.Data.DataColumn
        
        Private columnDifferenceExists As Global.System.Data.DataColumn
        
        Private columnStructureDifferenceExists As Global.System.Data.DataColumn
        
        Private columnAssignmentDifferenceExists As Global.System.Data.DataColumn
        
        Private columnUserDescriptionDifferenceExists As Global.System.Data.DataColumn
        
        Private columnAllowCopyUserDescription As Global.System.Data.DataColumn
        
        Private columnAllowCopyAssignmentRight As Global.System.Data.DataColumn
        
        Private columnAllowCopyAssignmentLeft As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PortDifferences"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BlockNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlockName
            End Get
        End Property
        
    End Class
    
End Class
