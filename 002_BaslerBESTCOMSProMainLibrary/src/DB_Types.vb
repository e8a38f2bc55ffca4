' Data holders for definitions loaded from the database: object definitions tied to a block port,
' UI bindings with typed properties, assignment list entries, and screen layouts made of controls
' and containers. DB_BlockIO names one port on one block by block number, port number and port
' type, and passes those values plus a config type to a DBBlockUtils helper for its lookups.
' DB_AssignmentListItem wraps a base DB_BlockIO and can store a per-config override, which its
' default property returns in place of the base. ConvertAssignment clones an item and fills the
' clone's BlockIO from the assignment looked up for one config type. Screen containers expose
' name, parent name and order through IParentChild, and GetDefault supplies a root area.
Imports System.Runtime.CompilerServices
Imports System.Linq
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports System.Linq.Expressions
Imports Basler.BESTCOMSPro.ccTool

''' <summary>
''' Pairs a key and subkey with a block port reference; BlockIO is created once in the constructor
''' and cannot be replaced, only its values changed.
''' </summary>
Public NotInheritable Class DB_ObjDef
    Private _BlockIO As DB_BlockIO
    Private _Key As String
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    Private _SubKey As String
    Public Property SubKey() As String
        Get
            Return _SubKey
        End Get
        Set(ByVal value As String)
            _SubKey = value
        End Set
    End Property
    Public ReadOnly Property BlockIO() As DB_BlockIO
        Get
            Return _BlockIO
        End Get
    End Property

    ''' <summary>
    ''' Keeping the parameterless constructor private forces callers to pass an application, so
    ''' BlockIO is never built without one.
    ''' </summary>
    Private Sub New()
        ' hide default constructor
    End Sub
    Public Sub New(ByVal app As IApplication)
        _BlockIO = New DB_BlockIO(app)
    End Sub

End Class
''' <summary>
''' Holds a key and subkey with a block number, version and revision, alongside a second ObjDef key
''' and subkey; it carries no logic of its own.
''' </summary>
Public NotInheritable Class DB_ObjDefCompatibility
    Public Property Key As String
    Public Property SubKey As String
    Public Property BlockNumber As Integer
    Public Property BlockVersion As Integer
    Public Property BlockRevision As Integer
    Public Property ObjDefKey As String
    Public Property ObjDefSubKey As String
End Class
''' <summary>
''' Identifies a block port by block number, port number and port type, plus display names and block
''' version. The lookup methods below read these stored values, so they should be filled, usually
''' through SetProperties, before any query is made.
''' </summary>
<DebuggerDisplay("Block {BlockName}:{BlockNumber}, Port {PortName}:{PortNumber}")>
Public NotInheritable Class DB_BlockIO
    Implements ICloneable
    ''' <summary>
    ''' Kept for the App property and used to build _logBlockUtils in the constructor.
    ''' </summary>
    Private _app As IApplication
    Private _blockNumber As Integer
    Private _blockName As String
    Private _portNumber As Integer
    Private _portName As String
    Private _portType As PortType
    Private _blockVersion As Integer

    Private Sub New()
        'hide default constructor
    End Sub
    ''' <summary>
    ''' The helper is built from the same application, and Clone copies its reference, so every
    ''' clone of this object shares one helper.
    ''' </summary>
    Public Sub New(ByVal app As IApplication)
        _app = app
        _logBlockUtils = New DBBlockUtils(app)
    End Sub

    Public ReadOnly Property App() As IApplication
        Get
            Return _app
        End Get
    End Property
    Public Property BlockNumber() As Integer
        Get
            Return _blockNumber
        End Get
        Set(value As Integer)
            _blockNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Display Name of the Block
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BlockName() As String
        Get
            Return _blockName
        End Get
        Set(value As String)
            _blockName = value
        End Set
    End Property
    Public Property PortNumber As Integer
        Get
            Return _portNumber
        End Get
        Set(value As Integer)
            _portNumber = value
        End Set
    End Property
    Public Property PortName As String
        Get
            Return _portName
        End Get
        Set(value As String)
            _portName = value
        End Set
    End Property
    Public Property PortType() As PortType
        Get
            Return _portType
        End Get
        Set(ByVal value As PortType)
            _portType = value
        End Set
    End Property
    Public Property Version() As Integer
        Get
            Return _blockVersion
        End Get
        Set(ByVal value As Integer)
            _blockVersion = value
        End Set
    End Property
    ''' <summary>
    ''' Copies block name, block number, version, port number and port type from an assignment. None
    ''' of the three overloads sets PortName, so it keeps whatever value it had before.
    ''' </summary>
    Public Sub SetProperties(ByVal asgn As Assignment)
        BlockName = asgn.BlockName
        BlockNumber = asgn.BlockNumber
        Version = asgn.BlockVersion
        PortNumber = asgn.PortNumber
        PortType = asgn.PortType
    End Sub
    ''' <summary>
    ''' Block name, number and version come from the parent block, the port number from the port,
    ''' and the type from the block IO itself.
    ''' </summary>
    Public Sub SetProperties(ByVal blkio As IBlockIO)
        BlockName = blkio.ParentBlock.BlockName
        BlockNumber = blkio.ParentBlock.BlockNumber
        PortNumber = blkio.Port.PortNumber
        PortType = blkio.Type
        Version = blkio.ParentBlock.Version
    End Sub
    ''' <summary>
    ''' Block name and port values come from the port; block number and version come from the port's
    ''' Block.
    ''' </summary>
    Public Sub SetProperties(ByVal ip As IPort)
        BlockName = ip.BlockName
        BlockNumber = ip.Block.BlockNumber
        PortNumber = ip.PortNumber
        PortType = ip.PortType
        Version = ip.Block.Version
    End Sub
    ''' <summary>
    ''' Every lookup method below delegates to this helper, passing the stored block and port
    ''' identifiers.
    ''' </summary>
    Private _logBlockUtils As DBBlockUtils
    Public Function GetSystemName(ByVal configType As ConfigType) As String
        Return _logBlockUtils.GetSystemName(configType, BlockNumber, PortNumber, PortType)
    End Function
    Public Function GetBlockio(ByVal configType As ConfigType) As IBlockIO
        Return _logBlockUtils.GetBlockio(configType, BlockNumber, PortNumber, PortType)
    End Function
    Public Function GetBlock(ByVal ConfigType As ConfigType) As IBlock
        Return _logBlockUtils.GetBlock(ConfigType, BlockNumber)
    End Function
    Public Function BlockExists(ByVal ConfigType As ConfigType) As Boolean
        Return _logBlockUtils.BlockExists(ConfigType, BlockNumber)
    End Function
    Public Function GetAssignment(ByVal configType As ConfigType) As Assignment
        Return _logBlockUtils.GetAssignment(configType, BlockNumber, PortNumber, PortType)
    End Function
    Public Function GetAssignmentName(ByVal configType As ConfigType) As String
        Return _logBlockUtils.GetAssignmentName(configType, BlockNumber, PortNumber, PortType)
    End Function
    ''' <summary>
    ''' Unlike the other lookups this passes Version instead of port number and type, so the answer
    ''' depends only on block number and version.
    ''' </summary>
    Public Function IsAssigned(ByVal configType As ConfigType) As Boolean
        Return _logBlockUtils.IsAssigned(configType, BlockNumber, Version)
    End Function
    Public Function IsAssignmentConstantType(ByVal configType As ConfigType) As Boolean
        Return _logBlockUtils.IsAssignmentConstantType(configType, BlockNumber, PortNumber, PortType)
    End Function

    ''' <summary>
    ''' Shallow copy: numbers and strings are copied, while _app and _logBlockUtils stay shared, so
    ''' changing an identifier on the copy leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function
    Public Function GetOutputAssignments(ByVal configType As ConfigType) As IEnumerable(Of DB_BlockIO)
        Return _logBlockUtils.GetOutputAssignments(configType, BlockNumber, PortNumber, PortType)
    End Function
    ''' <summary>
    ''' Builds an assignment from block number, port number and port type; any exception from the
    ''' constructor is swallowed and Nothing is returned, so callers must check for Nothing.
    ''' </summary>
    Public Function CreateAssignment() As Assignment
        Try
            Dim asgn As New Assignment(Me.BlockNumber, Me.PortNumber, Me.PortType)
            Return asgn
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

End Class
''' <summary>
''' Holds two parallel lists, Names and Data, whose entries belong together by index.
''' </summary>
Public NotInheritable Class DB_NameDataList
    Public Sub New()
        Names = New List(Of String)()
        Data = New List(Of String)()
    End Sub
    ''' <summary>
    ''' Display Name of the List
    ''' </summary>
    ''' <remarks></remarks>
    Friend Property ListName As String
    Friend Property Names As List(Of String)
    Friend Property Data As List(Of String)
    ''' <summary>
    ''' Pairs Names(i) with Data(i) for each index of Names; extra Data entries are ignored. If Data
    ''' is shorter, the indexing throws, the exception is logged and the pairs built so far are
    ''' returned: three names and two data values give two pairs. If Names is Nothing, an empty list
    ''' comes back.
    ''' </summary>
    Public Function GetNameDataPair() As List(Of DB_NameDataPair)
        Dim props As New List(Of DB_NameDataPair)
        Try
            For i As Integer = 0 To Names.Count - 1
                Dim item As New DB_NameDataPair()
                item.Name = Names(i)
                item.Data = Data(i)
                props.Add(item)
            Next
            Return props
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return props
    End Function
End Class
Public NotInheritable Class DB_NameDataPair
    ''' <summary>
    '''  name
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Name As String
    ''' <summary>
    ''' data
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Data As String
End Class
''' <summary>
''' Links a binding ID and key/subkey to a UI view and element, and carries a list of typed
''' properties for that binding.
''' </summary>
Public NotInheritable Class DB_UIBinding
    Private _BindingID As Integer
    Public Property BindingID() As Integer
        Get
            Return _BindingID
        End Get
        Set(ByVal value As Integer)
            _BindingID = value
        End Set
    End Property
    Private _Key As String
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    Private _SubKey As String
    Public Property SubKey() As String
        Get
            Return _SubKey
        End Get
        Set(ByVal value As String)
            _SubKey = value
        End Set
    End Property
    Private _UIView As String
    Public Property UIView() As String
        Get
            Return _UIView
        End Get
        Set(ByVal value As String)
            _UIView = value
        End Set
    End Property
    Private _UIElement As String
    Public Property UIElement() As String
        Get
            Return _UIElement
        End Get
        Set(ByVal value As String)
            _UIElement = value
        End Set
    End Property
    ''' <summary>
    ''' For example BindingID 7, Key "A" and SubKey "B" give "7 - A::B".
    ''' </summary>
    Public ReadOnly Property DisplayString() As String
        Get
            Return String.Format("{0} - {1}::{2}", BindingID, Key, SubKey)
        End Get
    End Property
    Private _properties As New List(Of DB_UIBindingProperty)
    Public ReadOnly Property Properties() As List(Of DB_UIBindingProperty)
        Get
            Return _properties
        End Get
    End Property
    ''' <summary>
    ''' Returns the first property whose type matches, or Nothing when none does; later duplicates
    ''' are ignored. Exceptions during the search, such as a Nothing entry in the list, are
    ''' swallowed and also give Nothing.
    ''' </summary>
    Public Function GetProperty(ByVal proptype As Integer) As DB_UIBindingProperty
        Try
            Return (From b In Properties Where b.PropertyType = proptype Select b).FirstOrDefault()
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' On a match writes the property's Value to val and returns True; otherwise val is left
    ''' untouched and False is returned. A matching property whose Value is Nothing still returns
    ''' True.
    ''' </summary>
    Public Function GetPropertyValue(ByVal proptype As Integer, ByRef val As String) As Boolean
        Try
            Dim p As Object = GetProperty(proptype)
            If p IsNot Nothing Then
                val = CType(p, DB_UIBindingProperty).Value
                Return True
            End If
        Catch
        End Try
        Return False
    End Function


End Class
''' <summary>
''' One typed value belonging to a binding; GetProperty finds it by PropertyType.
''' </summary>
Public NotInheritable Class DB_UIBindingProperty
    Public Property PropertyID() As Integer
    Public Property BindingID() As Integer
    Friend Property IntlID As Integer
    Public Property PropertyType As Integer
    Public Property Value As String
End Class
Public NotInheritable Class DB_UIFormula
    Public Property FormulaID() As Integer
    Public Property FormulaName() As String
    Public Property Definition() As String
End Class
''' <summary>
''' All members are numbers or strings, so the shallow copy from Clone is independent of the
''' original.
''' </summary>
Public NotInheritable Class DB_UIAssignmentProperty
    Implements ICloneable
    Public Property PropertyID() As Integer
    Public Property AssignmentID() As Integer
    Public Property PropertyType() As Integer
    Public Property Value() As String
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class
''' <summary>
''' A named, categorized assignment entry holding a base BlockIO, alternate block ports, typed
''' properties and per-config overrides of the current assignment.
''' </summary>
<DebuggerDisplay("Category = {Category}, AssignmentId = {AssignmentId}, Name = {Name}")>
Public NotInheritable Class DB_AssignmentListItem
    Implements ICloneable, IDisposable
    Private _Properties As New List(Of DB_UIAssignmentProperty)
    Private _BlockIO As DB_BlockIO
    Private _app As IApplication
    Private _alternateAssgnments As New List(Of DB_BlockIO)
    ''' <summary>
    ''' Filled by SetCurrentAssignment and read by the default property; config types without an
    ''' entry fall back to BlockIO.
    ''' </summary>
    Private _dictAssgnments As New Dictionary(Of ConfigType, DB_BlockIO)

    Public Property AssignmentID() As Integer
    Public Property Category() As String
    Public Property HasAlternateAssignments() As Boolean
    Public Property Name() As String
    Public Property Visible() As Boolean
    Public ReadOnly Property AlternateAssignments() As List(Of DB_BlockIO)
        Get
            Return _alternateAssgnments
        End Get
    End Property
    Public ReadOnly Property BlockIO() As DB_BlockIO
        Get
            Return _BlockIO
        End Get
    End Property
    ''' <summary>
    ''' Returns the override stored for the config type, or the base BlockIO when none is stored.
    ''' After SetCurrentAssignment(c, blk), item(c) returns blk while any other config type still
    ''' returns BlockIO.
    ''' </summary>
    Default Public ReadOnly Property CurrentAssignment(ByVal cfgType As ConfigType) As DB_BlockIO
        Get
            Dim b As DB_BlockIO = Nothing
            If _dictAssgnments.TryGetValue(cfgType, b) Then
                Return b
            End If
            Return BlockIO
        End Get
    End Property
    Public ReadOnly Property ID() As String
        Get
            Return AssignmentID.ToString()
        End Get

    End Property

    Public ReadOnly Property Properties() As List(Of DB_UIAssignmentProperty)
        Get
            Return _Properties
        End Get
    End Property


    Private Sub New()
        'hide default constructor
    End Sub
    ''' <summary>
    ''' The base BlockIO is built with the same application reference that Clone later passes on.
    ''' </summary>
    Public Sub New(ByVal app As IApplication)
        _BlockIO = New DB_BlockIO(app)
        _app = app
    End Sub
    ''' <summary>
    ''' Returns a shallow copy. BlockIO and the application reference stay shared with this item.
    ''' Only the two lists and the per-config dictionary are new, and they still hold the same
    ''' element objects, so changing an element through either copy shows in both.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim newone As New DB_AssignmentListItem(_app)
        Dim cp As DB_AssignmentListItem = DirectCast(MemberwiseClone(), DB_AssignmentListItem)
        cp._alternateAssgnments = New List(Of DB_BlockIO)
        cp._Properties = New List(Of DB_UIAssignmentProperty)
        cp._dictAssgnments = New Dictionary(Of ConfigType, DB_BlockIO)(_dictAssgnments)

        cp.AlternateAssignments.Clear()
        cp.Properties.Clear()
        ' GetRange over the full count copies every element reference in the same order.
        cp.AlternateAssignments.AddRange(AlternateAssignments.GetRange(0, AlternateAssignments.Count))
        cp.Properties.AddRange(Properties.GetRange(0, Properties.Count))
        Return cp
    End Function

    ''' <summary>
    ''' Returns the first property whose integer type equals ptype, which defaults to DefaultType,
    ''' or Nothing when none matches.
    ''' </summary>
    Public Function GetProperty(Optional ByVal ptype As DBAssignmentPropertyTypeEnum = DBAssignmentPropertyTypeEnum.DefaultType) As DB_UIAssignmentProperty
        Return (From b In (From a In Properties Select a) Where b.PropertyType = CType(ptype, Integer)).FirstOrDefault()
    End Function


    ''' <summary>
    ''' Returns the current assignment based on the config type passed
    ''' </summary>
    ''' <param name="configType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertAssignment(ByVal configType As ConfigType) As DB_AssignmentListItem
        ' The clone is taken first and shares BlockIO with this item until it is replaced below,
        ' which is why the replacement must come before SetProperties.
        Dim clsb As DB_AssignmentListItem = CType(Clone(), DB_AssignmentListItem)
        Try

            ' The lookup uses the base BlockIO's identifiers, not any per-config override. A
            ' missing assignment, an Undefined one, or any exception all give Nothing.
            Dim b As Assignment = BlockIO.GetAssignment(configType)
            If b Is Nothing Then
                Return Nothing
            End If
            If b.Type = AssignmentType.Undefined Then
                Return Nothing
            End If
            ' The clone gets its own copy of BlockIO, so these values do not show through this
            ' item.
            clsb._BlockIO = CType(BlockIO.Clone(), DB_BlockIO)
            ' Overwrites block name, numbers, version and port type from the assignment; PortName
            ' keeps the value copied from this item.
            clsb.BlockIO.SetProperties(b)
            Return clsb
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Set the current assignment
    ''' </summary>
    ''' <param name="cfgType"></param>
    ''' <param name="blk"></param>
    ''' <remarks></remarks>
    Public Sub SetCurrentAssignment(ByVal cfgType As ConfigType, ByVal blk As DB_BlockIO)
        ' Adds or replaces the override for this config type. Storing Nothing is kept as an entry,
        ' so the default property then returns Nothing instead of falling back to BlockIO.
        _dictAssgnments(cfgType) = blk
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _alternateAssgnments IsNot Nothing Then
                    _alternateAssgnments.Clear()
                    _alternateAssgnments = Nothing
                End If
                If _Properties IsNot Nothing Then
                    _Properties.Clear()
                    _Properties = Nothing
                End If
                If _dictAssgnments IsNot Nothing Then
                    _dictAssgnments.Clear()
                    _dictAssgnments = Nothing
                End If
            End If


        End If
        Me.disposedValue = True
    End Sub

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

''' <summary>
''' A screen identified by ScreenID, with controller and view names; its control and container lists
''' exist from construction and are filled by callers.
''' </summary>
Public NotInheritable Class DB_UIScreenDef
    ''' <summary>
    ''' Unique ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ScreenID As Integer
    ''' <summary>
    ''' Application controller name
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ControllerName As String
    ''' <summary>
    ''' View name
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ViewName As String
    Public ReadOnly Property Controls() As List(Of DB_UIScreenDefControl)
        Get
            Return _Controls
        End Get
    End Property

    Public ReadOnly Property Containers() As List(Of DB_UIScreenDefContainer)
        Get
            Return _Containers
        End Get
    End Property

    Private _Controls As New List(Of DB_UIScreenDefControl)
    Private _Containers As New List(Of DB_UIScreenDefContainer)


End Class
''' <summary>
''' A control placed on a screen; ContainerID and ControlOrder record which container holds it and
''' in what order, and Properties holds its extra settings.
''' </summary>
Public NotInheritable Class DB_UIScreenDefControl
    Public Property ID As Integer
    Public Property ScreenID As Integer
    Public Property UIView As String
    Public Property UIElement As String
    Public Property ControlTypeName As String
    Public Property ControlOrder As Integer
    Public Property ContainerID As Integer

    Public ReadOnly Property Properties As New List(Of DB_UIScreenDefControlProperty)
End Class
''' <summary>
''' A layout container whose name, parent name and order are exposed through IParentChild, so a
''' hierarchy can be built by matching ObjectParentName to another container's ObjectName.
''' </summary>
Public NotInheritable Class DB_UIScreenDefContainer
    Implements Utilities.IParentChild

    Public Property ID As Integer
    Public Property ScreenID As Integer
    Public Property ContainerTypeID As Integer
    Public ReadOnly Property Properties As New List(Of DB_UIScreenDefContainerProperty)
#Region " IParentChild "

    Public Property ObjectName As String Implements Utilities.IParentChild.ObjectName
        Get
            Return _areaName
        End Get
        Set(value As String)
            _areaName = value
        End Set
    End Property
    Public Property ObjectParentName As String Implements Utilities.IParentChild.ObjectParentName
        Get
            Return _parentArea
        End Get
        Set(value As String)
            _parentArea = value
        End Set
    End Property
    Public Property Order As Integer Implements Utilities.IParentChild.Order
        Get
            Return _containerOrder
        End Get
        Set(value As Integer)
            _containerOrder = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Builds the root area: ID and ScreenID are -1, the type is Area, order is 0, the name is
    ''' "RootArea" and the parent name is empty, so it has no parent in the hierarchy.
    ''' </summary>
    Public Shared Function GetDefault() As DB_UIScreenDefContainer
        Dim c As New DB_UIScreenDefContainer
        c.ID = -1
        c.ScreenID = -1
        c.ContainerTypeID = CInt(ContainerType.Area)
        c.Order = 0
        c.ObjectName = "RootArea"
        c.ObjectParentName = String.Empty
        Return c
    End Function
    Private _containerOrder As Integer
    Private _parentArea As String
    Private _areaName As String
End Class
