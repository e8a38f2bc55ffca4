Option Strict Off
Option Explicit On

Partial Public Class ConfigDifferences
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PortDifferencesRow
        Inherits Global.System.Data.DataRow
        
        Private tablePortDifferences As PortDifferencesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePortDifferences = CType(Me.Table,PortDifferencesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BlockName() As String
            Get
                Return CType(Me(Me.tablePortDifferences.BlockNameColumn),String)
            End Get
            Set
                Me(Me.tablePortDifferences.BlockNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BlockNumber() As Integer
            Get
                Return CType(Me(Me.tablePortDifferences.BlockNumberColumn),Integer)
            End Get
            Set
                Me(Me.tablePortDifferences.BlockNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PortName() As String
            Get
                Return CType(Me(Me.tablePortDifferences.PortNameColumn),String)
            End Get
            Set
                Me(Me.tablePortDifferences.PortNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PortNumber() As Integer
            Get
                Return CType(Me(Me.tablePortDifferences.PortNumberColumn),Integer)
            End Get
            Set
                Me(Me.tablePortDifferences.PortNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PortType() As Integer
            Get
                Return CType(Me(Me.tablePortDifferences.PortTypeColumn),Integer)
            End Get
            Set
                Me(Me.tablePortDifferences.PortTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PortTypeString() As String
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.PortTypeStringColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PortTypeString' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.PortTypeStringColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SortOrder() As Integer
            Get
                Try
                    Return CType(Me(Me.tablePortDifferences.SortOrderColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SortOrder' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.SortOrderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftPortName() As String
            Get
                If Me.IsLeftPortNameNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.LeftPortNameColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.LeftPortNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftPortNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.LeftPortNumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LeftPortNumber' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.LeftPortNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftPortType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.LeftPortTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LeftPortType' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.LeftPortTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftPortTypeString() As String
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.LeftPortTypeStringColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LeftPortTypeString' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.LeftPortTypeStringColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftAssignment() As String
            Get
                If Me.IsLeftAssignmentNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.LeftAssignmentColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.LeftAssignmentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftUserDescription() As String
            Get
                If Me.IsLeftUserDescriptionNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.LeftUserDescriptionColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.LeftUserDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LeftAssigned() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.LeftAssignedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LeftAssigned' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.LeftAssignedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightPortName() As String
            Get
                If Me.IsRightPortNameNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.RightPortNameColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.RightPortNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightPortNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.RightPortNumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RightPortNumber' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.RightPortNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightPortType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.RightPortTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RightPortType' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.RightPortTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightPortTypeString() As String
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.RightPortTypeStringColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RightPortTypeString' in table 'PortDifferences' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.RightPortTypeStringColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightAssignment() As String
            Get
                If Me.IsRightAssignmentNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.RightAssignmentColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.RightAssignmentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightUserDescription() As String
            Get
                If Me.IsRightUserDescriptionNull Then
                    Return String.Empty
                Else
                    Return CType(Me(Me.tablePortDifferences.RightUserDescriptionColumn),String)
                End If
            End Get
            Set
                Me(Me.tablePortDifferences.RightUserDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RightAssigned() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.RightAssignedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RightAssigned' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.RightAssignedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DifferenceExists() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.DifferenceExistsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DifferenceExists' in table 'PortDifferences' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.DifferenceExistsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StructureDifferenceExists() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.StructureDifferenceExistsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StructureDifferenceExists' in table 'PortDifferences' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.StructureDifferenceExistsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AssignmentDifferenceExists() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.AssignmentDifferenceExistsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AssignmentDifferenceExists' in table 'PortDifferences' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.AssignmentDifferenceExistsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UserDescriptionDifferenceExists() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.UserDescriptionDifferenceExistsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UserDescriptionDifferenceExists' in table 'PortDifferences'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.UserDescriptionDifferenceExistsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AllowCopyUserDescription() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.AllowCopyUserDescriptionColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AllowCopyUserDescription' in table 'PortDifferences' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.AllowCopyUserDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AllowCopyAssignmentRight() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.AllowCopyAssignmentRightColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AllowCopyAssignmentRight' in table 'PortDifferences' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.AllowCopyAssignmentRightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AllowCopyAssignmentLeft() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePortDifferences.AllowCopyAssignmentLeftColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AllowCopyAssignmentLeft' in table 'PortDifferences' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePortDifferences.AllowCopyAssignmentLeftColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BlockDifferencesRowParent() As BlockDifferencesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("Ports")),BlockDifferencesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("Ports"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPortTypeStringNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.PortTypeStringColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPortTypeStringNull()
            Me(Me.tablePortDifferences.PortTypeStringColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSortOrderNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.SortOrderColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSortOrderNull()
            Me(Me.tablePortDifferences.SortOrderColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftPortNameNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftPortNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftPortNameNull()
            Me(Me.tablePortDifferences.LeftPortNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftPortNumberNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftPortNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftPortNumberNull()
            Me(Me.tablePortDifferences.LeftPortNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftPortTypeNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftPortTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftPortTypeNull()
            Me(Me.tablePortDifferences.LeftPortTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftPortTypeStringNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftPortTypeStringColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftPortTypeStringNull()
            Me(Me.tablePortDifferences.LeftPortTypeStringColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftAssignmentNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftAssignmentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftAssignmentNull()
            Me(Me.tablePortDifferences.LeftAssignmentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftUserDescriptionNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftUserDescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftUserDescriptionNull()
            Me(Me.tablePortDifferences.LeftUserDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLeftAssignedNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.LeftAssignedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLeftAssignedNull()
            Me(Me.tablePortDifferences.LeftAssignedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRightPortNameNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightPortNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRightPortNameNull()
            Me(Me.tablePortDifferences.RightPortNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRightPortNumberNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightPortNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRightPortNumberNull()
            Me(Me.tablePortDifferences.RightPortNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRightPortTypeNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightPortTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRightPortTypeNull()
            Me(Me.tablePortDifferences.RightPortTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRightPortTypeStringNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightPortTypeStringColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRightPortTypeStringNull()
            Me(Me.tablePortDifferences.RightPortTypeStringColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRightAssignmentNull() As Boolean
            Return Me.IsNull(Me.tablePortDifferences.RightAssignmentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRightAssignmentNull()
            Me(Me.tablePortDifferences.RightAssignmentColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
