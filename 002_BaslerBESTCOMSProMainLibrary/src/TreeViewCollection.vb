' Holds the navigation tree of screens as items keyed by dotted tree address, such as "5.2.1", and
' sorted by that key. LoadTreeView fills it from the settings or metering setup table and builds
' each item's display name. It also builds a full path by joining the parent's stored full path
' with the item's own name, so a parent must be stored before its children. Lookups then find
' items by address, by parent address for direct children, or by view name and suffix. A shared
' helper walks a WinForms TreeNodeCollection down the same address levels, and disposing clears
' the stored items.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

<Serializable()>
Public Class TreeViewCollection
    Implements IDisposable

#Region "TreeViewItem Class"

    ''' <summary>
    ''' One screen's row from the tree setup table; every property is a string, Boolean, Integer or
    ''' enum, so Clone's shallow member copy gives an independent item.
    ''' </summary>
    <Serializable()>
    Public Class TreeViewItem
        Public Property ApplicationField As String
        Public Property ControllerName As String

        Public Property IsExpanded As Boolean
        Public Property IsEnabled As Boolean
        Public Property IsScreenReady As Boolean
        Public Property IsValidScreen As Boolean

        Public Property Parameters As String
        Public Property PrintOrder As Integer
        Public Property PrintScreen As Boolean
        Public Property SecurityLevel As Integer
        Public Property Tag As String
        Public Property TreeAddress As String
        Public Property TreeLevel As Integer
        Public Property TreeNodeFullPath As String
        Public Property TreeNodeName As String
        Public Property ViewName As String
        Public Property ViewNameSuffix As String
        Public Property TemplateName As String
        Public Property ViewType As TreeViewLoadType
        Public Property VersionCheckRule As String

        Public Function Clone() As TreeViewItem
            Return CType(Me.MemberwiseClone(), TreeViewItem)
        End Function

    End Class

#End Region

    Public Enum TreeViewLoadType
        Settings
        Metering
        ' The device plugins' names for views of the settings side (the navigation nodes, the
        ' diagram, and the default of their CreateController overrides).
        Nodes = Settings
        ''' <summary>
        ''' Because these names share the Settings value, passing any of them to LoadTreeView reads
        ''' SettingsTreeSetup and stamps the items' ViewType as Settings.
        ''' </summary>
        KeyName = Settings
        Diagram = Settings
    End Enum

    ''' <summary>
    ''' Keyed by TreeAddress, so Add throws on a duplicate address and the list indexer throws on a
    ''' missing one.
    ''' </summary>
    Private _nodedata As New SortedList(Of String, TreeViewItem)
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.TreeViewCollection")

    Private _count As Integer

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public ReadOnly Property Count() As Integer
        Get
            Return _nodedata.Count
        End Get
    End Property

    ' See http://www.vbforums.com/showthread.php?420489-Why-use-ByVal-if-you-dont-have-to-change-the-object
    ' for justification of using Byval when object variable has not been changed.
    Public Sub Add(ByVal screen As TreeViewItem)
        _nodedata.Add(screen.TreeAddress, screen)
    End Sub

    Public Sub Remove(ByVal treeAddress As String)
        _nodedata.Remove(treeAddress)
    End Sub

    Public ReadOnly Property Values() As Generic.IList(Of TreeViewItem)
        Get
            Return _nodedata.Values
        End Get
    End Property

    ''' <summary>
    ''' Unlike Find, a missing address raises an exception whose message names the address.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal treeAddress As String) As TreeViewItem
        Get
            If _nodedata.ContainsKey(treeAddress) Then
                Return _nodedata(treeAddress)
            Else
                Throw New Exception(String.Format("Tree Address '{0}' does not exist.", treeAddress))
            End If
        End Get
    End Property

    Public Sub LoadTreeView(ByVal App As IApplication, ByVal mainDatabase As MainDatabase, ByVal treeViewType As TreeViewLoadType)
        ' Clearing first makes a reload replace the tree; if a row fails, the rows read before it
        ' stay in the collection.
        _nodedata.Clear()
        Dim db As MainDatabase = mainDatabase
        Dim sql As String = "SettingsTreeSetup"

        If treeViewType = TreeViewLoadType.Metering Then
            sql = "MeteringTreeSetup"
        End If

        Try
            ' Ordering by TreeAddress puts a parent before its children, since "5" sorts ahead of
            ' "5.2", and GenerateFullPath relies on this when it looks up the parent.
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableOrderedCommand(sql, "TreeAddress"))
                While reader.Read
                    Dim address As String = reader("TreeAddress").ToString
                    Dim treeitem As TreeViewItem

                    Dim intlid As Integer
                    treeitem = New TreeViewItem With {
                        .TreeAddress = address,
                        .TreeLevel = (address.Split("."c)).Length - 1
                    }

                    intlid = CInt(reader("TreeNodeNameID").ToString)
                    ' An id of -1 uses the stored name as is; any other id goes through
                    ' GetIntlString, which falls back to the same stored name.
                    If intlid = -1 Then
                        treeitem.TreeNodeName = reader("TreeNodeName").ToString
                    Else
                        treeitem.TreeNodeName = GetIntlString(App, intlid, reader("TreeNodeName").ToString)
                    End If
                    treeitem.TreeNodeFullPath = GenerateFullPath(treeitem.TreeNodeName, treeitem.TreeAddress)

                    treeitem.ControllerName = reader("ControllerName").ToString

                    If Not IsDBNull(reader("TemplateName")) Then
                        treeitem.TemplateName = reader("TemplateName").ToString
                    Else
                        treeitem.TemplateName = String.Empty
                    End If

                    treeitem.ViewName = reader("ViewName").ToString
                    treeitem.ViewNameSuffix = reader("ViewNameSuffix").ToString
                    ' These columns are read as text and converted, so a null or malformed value
                    ' throws and aborts the whole load through the wrapper below.
                    treeitem.IsValidScreen = CBool(reader("ValidScreen").ToString)
                    treeitem.IsScreenReady = CBool(reader("ScreenReady").ToString)
                    treeitem.ApplicationField = reader("ApplicationField").ToString
                    treeitem.SecurityLevel = CInt(reader("SecurityLevel").ToString)

                    treeitem.Parameters = reader("Parameters").ToString
                    treeitem.PrintScreen = CBool(reader("PrintScreen").ToString)
                    treeitem.PrintOrder = CInt(reader("PrintOrder").ToString)
                    treeitem.VersionCheckRule = reader("VsnChkRule").ToString

                    treeitem.ViewType = treeViewType
                    Me.Add(treeitem)

                End While
            End Using

        Catch ex As Exception
            log.Error(ex)
            Throw New Exception(String.Format("Error Loading {0} Tree View", IIf(treeViewType = TreeViewLoadType.Settings, "Settings", "Metering")), ex)
        End Try

        db = Nothing

    End Sub

    ''' <summary>
    ''' Example: name "Trip" at "5.2.1" under a parent whose stored path is "Protection.Current"
    ''' gives "Protection.Current.Trip". An address with no dot returns the name alone, and a parent
    ''' that is not yet stored throws from the list indexer.
    ''' </summary>
    Public Function GenerateFullPath(ByVal nodeDisplayName As String, ByVal address As String) As String
        Dim fullpath As String
        If address.IndexOf("."c) = -1 Then
            fullpath = nodeDisplayName
        Else
            Dim parentaddress As String = address.Substring(0, address.LastIndexOf("."c))
            fullpath = String.Format("{0}.{1}", _nodedata(parentaddress).TreeNodeFullPath, nodeDisplayName)
        End If
        Return fullpath
    End Function

    Public Function Contains(ByVal screen As TreeViewItem) As Boolean
        Return _nodedata.ContainsKey(screen.TreeAddress)
    End Function

    Public Function Find(ByVal key As String) As TreeViewItem
        Return _nodedata(key)
    End Function

    ''' <summary>
    ''' Gets all the immediate nodes below input node.
    ''' For example:
    '''     Input node "5.2" should return "5.2.1, 5.2.2, 5.2.3"
    '''     (But NOT "5.2.5.2.4" since this is not an immediate child node of "5.2")
    ''' </summary>
    ''' <param name="treeItem">Parent node get children from.</param>
    ''' <returns>List of immediate children of parent</returns>
    ''' <remarks></remarks>
    Public Function GetChildNodes(ByVal treeItem As TreeViewItem) As List(Of TreeViewItem)
        Dim children As New List(Of TreeViewItem)

        Dim addr As String = String.Format("{0}.", treeItem.TreeAddress)
        For Each key As String In _nodedata.Keys
            ' The trailing dot in the prefix keeps "30.1" out of the children of "3", and the
            ' search for a further dot past the prefix drops grandchildren such as "3.1.4".
            If key.StartsWith(addr) AndAlso key.IndexOf("."c, addr.Length) = -1 Then
                children.Add(_nodedata(key))
            End If
        Next

        Return children

    End Function

    Public ReadOnly Property FindItemByViewNameAndViewSuffix(ByVal viewName As String, ByVal viewNameSuffix As String) As TreeViewItem
        Get
            Dim results As List(Of TreeViewItem)

            ' With an empty or null suffix only the view name must match; either way the first
            ' match in address order is returned, or Nothing if there is none.
            If String.IsNullOrEmpty(viewNameSuffix) Then
                results = (From pair In _nodedata Where pair.Value.ViewName = viewName Select pair.Value).ToList()
            Else
                results = (From pair In _nodedata Where pair.Value.ViewName = viewName And pair.Value.ViewNameSuffix = viewNameSuffix Select pair.Value).ToList()
            End If

            If results.Count > 0 Then
                Return results(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Descends a WinForms tree whose node keys are address prefixes, with count as the number of
    ''' levels already descended, and returns the collection that holds the node for treeAddress, or
    ''' Nothing when an ancestor key is missing. Trace for "5.2.1": at count 0 it enters node "5",
    ''' at count 1 it enters node "5.2", and at count 2, which equals the address's two dots, it
    ''' returns the children of "5.2".
    ''' </summary>
    Public Shared Function GetTreeNodeCollection(ByVal baseNode As TreeNodeCollection, ByVal treeAddress As String, Optional ByVal count As Integer = 0) As TreeNodeCollection
        If baseNode Is Nothing OrElse (treeAddress.Split("."c)).Length - 1 = count Then
            Return baseNode
        Else
            Dim startIndex As Integer = -1
            For i As Integer = 0 To count
                startIndex = treeAddress.IndexOf(".", startIndex + 1)
            Next
            ' The loop leaves startIndex on dot number count+1, so this prefix is the ancestor key
            ' one level below the current collection.
            Dim tempAddress As String = treeAddress.Substring(0, treeAddress.IndexOf("."c, startIndex))
            count = count + 1
            If baseNode.ContainsKey(tempAddress) Then
                Return GetTreeNodeCollection(baseNode(tempAddress).Nodes, treeAddress, count)
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the multi-language string for a positive id. It returns the given default for zero
    ''' or negative ids, for an empty lookup result, or when the lookup throws, which is logged
    ''' rather than raised.
    ''' </summary>
    Private Shared Function GetIntlString(ByVal app As IApplication, ByVal intlid As Integer, ByVal def As String) As String

        Dim val As String = def
        Try
            If intlid > 0 Then
                val = app.DatabaseStrings.GetMLString(intlid)
                If String.IsNullOrEmpty(val) Then
                    val = def
                End If
            Else
                Return def
            End If

        Catch ex As Exception
            EventUtils.AddError(String.Format(" TreeviewCollection.GetIntlString unable to find string id {0}", intlid))
        End Try

        Return val

    End Function

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes a second Dispose do nothing; only the stored list is cleared.
        If Not Me.disposedValue Then
            If disposing Then
                If _nodedata IsNot Nothing Then
                    _nodedata.Clear()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
