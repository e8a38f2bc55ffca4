Option Strict Off
Option Explicit On

Partial Public Class ConfigDifferences
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PortDifferencesDataTable
        Inherits Global.System.Data.TypedTableBase(Of PortDifferencesRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BlockNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlockNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PortNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PortTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PortTypeStringColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPortTypeString
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SortOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSortOrder
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftPortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftPortName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftPortNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftPortNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftPortTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftPortType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftPortTypeStringColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftPortTypeString
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftAssignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftAssignment
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftUserDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LeftAssignedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeftAssigned
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightPortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightPortName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightPortNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightPortNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightPortTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightPortType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightPortTypeStringColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightPortTypeString
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightAssignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightAssignment
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightUserDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RightAssignedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRightAssigned
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDifferenceExists
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StructureDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStructureDifferenceExists
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AssignmentDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAssignmentDifferenceExists
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UserDescriptionDifferenceExistsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUserDescriptionDifferenceExists
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AllowCopyUserDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAllowCopyUserDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AllowCopyAssignmentRightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAllowCopyAssignmentRight
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AllowCopyAssignmentLeftColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAllowCopyAssignmentLeft
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PortDifferencesRow
            Get
                Return CType(Me.Rows(index),PortDifferencesRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event PortDifferencesRowChanging As PortDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event PortDifferencesRowChanged As PortDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event PortDifferencesRowDeleting As PortDifferencesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event PortDifferencesRowDeleted As PortDifferencesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddPortDifferencesRow(ByVal row As PortDifferencesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddPortDifferencesRow( _
                    ByVal BlockName As String,  _
                    ByVal BlockNumber As Integer,  _
                    ByVal PortName As String,  _
                    ByVal PortNumber As Integer,  _
                    ByVal PortType As Integer,  _
                    ByVal PortTypeString As String,  _
                    ByVal SortOrder As Integer,  _
                    ByVal LeftPortName As String,  _
                    ByVal LeftPortNumber As Integer,  _
                    ByVal LeftPortType As Integer,  _
                    ByVal LeftPortTypeString As String,  _
                    ByVal LeftAssignment As String,  _
                    ByVal LeftUserDescription As String,  _
                    ByVal LeftAssigned As Boolean,  _
                    ByVal RightPortName As String,  _
                    ByVal RightPortNumber As Integer,  _
                    ByVal RightPortType As Integer,  _
                    ByVal RightPortTypeString As String,  _
                    ByVal RightAssignment As String,  _
                    ByVal RightUserDescription As String,  _
                    ByVal RightAssigned As Boolean,  _
                    ByVal DifferenceExists As Boolean,  _
                    ByVal StructureDifferenceExists As Boolean,  _
                    ByVal AssignmentDifferenceExists As Boolean,  _
                    ByVal UserDescriptionDifferenceExists As Boolean,  _
                    ByVal AllowCopyUserDescription As Boolean,  _
                    ByVal AllowCopyAssignmentRight As Boolean,  _
                    ByVal AllowCopyAssignmentLeft As Boolean) As PortDifferencesRow
            Dim rowPortDifferencesRow As PortDifferencesRow = CType(Me.NewRow,PortDifferencesRow)
            Dim columnValuesArray() As Object = New Object() {BlockName, BlockNumber, PortName, PortNumber, PortType, PortTypeString, SortOrder, LeftPortName, LeftPortNumber, LeftPortType, LeftPortTypeString, LeftAssignment, LeftUserDescription, LeftAssigned, RightPortName, RightPortNumber, RightPortType, RightPortTypeString, RightAssignment, RightUserDescription, RightAssigned, DifferenceExists, StructureDifferenceExists, AssignmentDifferenceExists, UserDescriptionDifferenceExists, AllowCopyUserDescription, AllowCopyAssignmentRight, AllowCopyAssignmentLeft}
            rowPortDifferencesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPortDifferencesRow)
            Return rowPortDifferencesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByBlockNameBlockNumberPortNamePortNumberPortType(ByVal BlockName As String, ByVal BlockNumber As Integer, ByVal PortName As String, ByVal PortNumber As Integer, ByVal PortType As Integer) As PortDifferencesRow
            Return CType(Me.Rows.Find(New Object() {BlockName, BlockNumber, PortName, PortNumber, PortType}),PortDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PortDifferencesDataTable = CType(MyBase.Clone,PortDifferencesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PortDifferencesDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnBlockName = MyBase.Columns("BlockName")
            Me.columnBlockNumber = MyBase.Columns("BlockNumber")
            Me.columnPortName = MyBase.Columns("PortName")
            Me.columnPortNumber = MyBase.Columns("PortNumber")
            Me.columnPortType = MyBase.Columns("PortType")
            Me.columnPortTypeString = MyBase.Columns("PortTypeString")
            Me.columnSortOrder = MyBase.Columns("SortOrder")
            Me.columnLeftPortName = MyBase.Columns("LeftPortName")
            Me.columnLeftPortNumber = MyBase.Columns("LeftPortNumber")
            Me.columnLeftPortType = MyBase.Columns("LeftPortType")
            Me.columnLeftPortTypeString = MyBase.Columns("LeftPortTypeString")
            Me.columnLeftAssignment = MyBase.Columns("LeftAssignment")
            Me.columnLeftUserDescription = MyBase.Columns("LeftUserDescription")
            Me.columnLeftAssigned = MyBase.Columns("LeftAssigned")
            Me.columnRightPortName = MyBase.Columns("RightPortName")
            Me.columnRightPortNumber = MyBase.Columns("RightPortNumber")
            Me.columnRightPortType = MyBase.Columns("RightPortType")
            Me.columnRightPortTypeString = MyBase.Columns("RightPortTypeString")
            Me.columnRightAssignment = MyBase.Columns("RightAssignment")
            Me.columnRightUserDescription = MyBase.Columns("RightUserDescription")
            Me.columnRightAssigned = MyBase.Columns("RightAssigned")
            Me.columnDifferenceExists = MyBase.Columns("DifferenceExists")
            Me.columnStructureDifferenceExists = MyBase.Columns("StructureDifferenceExists")
            Me.columnAssignmentDifferenceExists = MyBase.Columns("AssignmentDifferenceExists")
            Me.columnUserDescriptionDifferenceExists = MyBase.Columns("UserDescriptionDifferenceExists")
            Me.columnAllowCopyUserDescription = MyBase.Columns("AllowCopyUserDescription")
            Me.columnAllowCopyAssignmentRight = MyBase.Columns("AllowCopyAssignmentRight")
            Me.columnAllowCopyAssignmentLeft = MyBase.Columns("AllowCopyAssignmentLeft")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnBlockName = New Global.System.Data.DataColumn("BlockName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlockName)
            Me.columnBlockNumber = New Global.System.Data.DataColumn("BlockNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlockNumber)
            Me.columnPortName = New Global.System.Data.DataColumn("PortName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortName)
            Me.columnPortNumber = New Global.System.Data.DataColumn("PortNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortNumber)
            Me.columnPortType = New Global.System.Data.DataColumn("PortType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortType)
            Me.columnPortTypeString = New Global.System.Data.DataColumn("PortTypeString", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPortTypeString)
            Me.columnSortOrder = New Global.System.Data.DataColumn("SortOrder", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSortOrder)
            Me.columnLeftPortName = New Global.System.Data.DataColumn("LeftPortName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftPortName)
            Me.columnLeftPortNumber = New Global.System.Data.DataColumn("LeftPortNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftPortNumber)
            Me.columnLeftPortType = New Global.System.Data.DataColumn("LeftPortType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftPortType)
            Me.columnLeftPortTypeString = New Global.System.Data.DataColumn("LeftPortTypeString", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftPortTypeString)
            Me.columnLeftAssignment = New Global.System.Data.DataColumn("LeftAssignment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftAssignment)
            Me.columnLeftUserDescription = New Global.System.Data.DataColumn("LeftUserDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftUserDescription)
            Me.columnLeftAssigned = New Global.System.Data.DataColumn("LeftAssigned", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeftAssigned)
            Me.columnRightPortName = New Global.System.Data.DataColumn("RightPortName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightPortName)
            Me.columnRightPortNumber = New Global.System.Data.DataColumn("RightPortNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightPortNumber)
            Me.columnRightPortType = New Global.System.Data.DataColumn("RightPortType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightPortType)
            Me.columnRightPortTypeString = New Global.System.Data.DataColumn("RightPortTypeString", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightPortTypeString)
            Me.columnRightAssignment = New Global.System.Data.DataColumn("RightAssignment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightAssignment)
            Me.columnRightUserDescription = New Global.System.Data.DataColumn("RightUserDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightUserDescription)
            Me.columnRightAssigned = New Global.System.Data.DataColumn("RightAssigned", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRightAssigned)
            Me.columnDifferenceExists = New Global.System.Data.DataColumn("DifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDifferenceExists)
            Me.columnStructureDifferenceExists = New Global.System.Data.DataColumn("StructureDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStructureDifferenceExists)
            Me.columnAssignmentDifferenceExists = New Global.System.Data.DataColumn("AssignmentDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAssignmentDifferenceExists)
            Me.columnUserDescriptionDifferenceExists = New Global.System.Data.DataColumn("UserDescriptionDifferenceExists", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUserDescriptionDifferenceExists)
            Me.columnAllowCopyUserDescription = New Global.System.Data.DataColumn("AllowCopyUserDescription", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAllowCopyUserDescription)
            Me.columnAllowCopyAssignmentRight = New Global.System.Data.DataColumn("AllowCopyAssignmentRight", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAllowCopyAssignmentRight)
            Me.columnAllowCopyAssignmentLeft = New Global.System.Data.DataColumn("AllowCopyAssignmentLeft", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAllowCopyAssignmentLeft)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PortDifferencesKey1", New Global.System.Data.DataColumn() {Me.columnBlockName, Me.columnBlockNumber, Me.columnPortName, Me.columnPortNumber, Me.columnPortType}, true))
            Me.columnBlockName.AllowDBNull = false
            Me.columnBlockNumber.AllowDBNull = false
            Me.columnPortName.AllowDBNull = false
            Me.columnPortNumber.AllowDBNull = false
            Me.columnPortType.AllowDBNull = false
            Me.columnLeftAssigned.DefaultValue = false
            Me.columnRightAssigned.DefaultValue = false
            Me.columnDifferenceExists.DefaultValue = false
            Me.columnStructureDifferenceExists.DefaultValue = false
            Me.columnAssignmentDifferenceExists.DefaultValue = false
            Me.columnUserDescriptionDifferenceExists.DefaultValue = false
            Me.columnAllowCopyUserDescription.DefaultValue = false
            Me.columnAllowCopyAssignmentRight.DefaultValue = false
            Me.columnAllowCopyAssignmentLeft.DefaultValue = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewPortDifferencesRow() As PortDifferencesRow
            Return CType(Me.NewRow,PortDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PortDifferencesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PortDifferencesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PortDifferencesRowChangedEvent) Is Nothing) Then
                RaiseEvent PortDifferencesRowChanged(Me, New PortDifferencesRowChangeEvent(CType(e.Row,PortDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PortDifferencesRowChangingEvent) Is Nothing) Then
                RaiseEvent PortDifferencesRowChanging(Me, New PortDifferencesRowChangeEvent(CType(e.Row,PortDifferencesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PortDifferencesRowDeletedEvent) Is Nothing) Then
                RaiseEvent PortDifferencesRowDeleted(Me, New PortDifferencesRowChangeEvent(CType(e.Row,PortDifferencesRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
