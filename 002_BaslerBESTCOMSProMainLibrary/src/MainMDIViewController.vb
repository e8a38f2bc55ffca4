' Extends the main MDI view controller so its navigation tree gains generated nodes and is
' filtered for the current device and connection. InitTreeView first expands each unprocessed
' block-settings group marker into one node per matching block from the application's block list.
' It then adds one node per row of the MonitorViews database table, cloning a hidden template
' node, and only after both steps hands the collection to the base class. TreeItemEnabled later
' decides each node's visibility from the security level, application-field instructions and
' whether the blocks under a block-settings node are assigned in any configuration, ending with an
' overridable version-rule hook. Every step reads the application object stored by Initialize, so
' that must run before the tree is built.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Localization
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.App

Public Class MainMDIViewController
    Inherits BaseMainMDIViewController

    ''' <summary>
    ''' Tag stamped on every generated block-settings node; TreeItemEnabled hides any node with this
    ''' name and applies the block-assignment check to any node with this tag.
    ''' </summary>
    Private Const BLOCK_SETTINGS As String = "[BlockList]"
    ''' <summary>
    ''' Node name of the monitor-view template: its presence switches on the database query, its
    ''' address supplies the prefix for new monitor nodes, and TreeItemEnabled hides it.
    ''' </summary>
    Private Const MONITOR_VIEW As String = "[MonitorView]"

    Private _app As IApplication
    ''' <summary>
    ''' Localized prefix of generated monitor node names; BuildMonitorList finds existing monitor
    ''' nodes by StartsWith on it, so it must match the text used when those nodes were named.
    ''' </summary>
    Private MONITOR_TAG As String = ml_string(888, "Monitor:")

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Sub Initialize(app As IApplication, inBetaMode As Boolean, showBetaString As Boolean)
        ' Stored before the base call so the field is already set if the base initialisation leads
        ' into the overridden tree methods that read it.
        _app = app
        MyBase.Initialize(app, inBetaMode, showBetaString)
    End Sub

    '2012.01.03: changed to Invoke call
    Private Delegate Sub ActivateViewDelegate(controller As BaseController)
    ''' <summary>
    ''' When called off the view's UI thread, it re-enters itself through Control.Invoke, which
    ''' blocks until the second call activates the view on the owning thread.
    ''' </summary>
    Private Sub ActivateView(controller As BaseController)
        If controller.View IsNot Nothing AndAlso CType(controller.View, System.Windows.Forms.Control).InvokeRequired Then
            CType(controller.View, System.Windows.Forms.Control).Invoke(New ActivateViewDelegate(AddressOf ActivateView), {controller})
        Else
            controller.View.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Counts the enabled nodes in the subtree rooted at item, including item itself, whose
    ''' TreeNodeName matches a block in the block list; nodes without a matching block still pass
    ''' their descendants' counts up. Example: a non-block branch with two enabled block leaves and
    ''' one disabled block leaf yields 2.
    ''' </summary>
    Private Function CountChildNodes(item As TreeViewCollection.TreeViewItem) As Integer
        Dim cnt As Integer = 0
        Dim kids = GetChildNodes(item)
        If kids IsNot Nothing AndAlso kids.Count > 0 Then
            For Each tmpItem As TreeViewCollection.TreeViewItem In kids
                cnt += CountChildNodes(tmpItem)
            Next
        End If
        'If you just count kids blocks can be added to a viewable branch they weren't added before
        'this can happen with the large block menu
        Dim b As IBlock = _app.BlockList.FindBlock(item.TreeNodeName)
        If b IsNot Nothing AndAlso item.IsEnabled Then
            cnt = cnt + 1
        End If
        Return cnt
    End Function

    ''' <summary>
    ''' Expands each block-settings group marker, a node whose Parameters contain both
    ''' -BlockSettings and -Group, into child nodes for the blocks whose GroupNumber matches.
    ''' Markers are collected first and expanded afterwards so the collection is not changed while
    ''' its Values are being enumerated, and the Processed tag keeps a later rebuild from adding the
    ''' same children again.
    ''' </summary>
    Private Sub BuildBlockList(treeView As TreeViewCollection, TreeViewType As TreeViewCollection.TreeViewLoadType)
        Dim listGroups As New List(Of TreeViewCollection.TreeViewItem)
        For Each item As TreeViewCollection.TreeViewItem In treeView.Values
            If Not String.IsNullOrEmpty(item.Parameters) AndAlso
             item.Parameters.Contains("-BlockSettings") AndAlso
             item.Parameters.Contains("-Group") Then
                If ((item.Tag Is Nothing OrElse Not item.Tag.Contains("Processed"))) Then
                    listGroups.Add(item)
                End If
            End If
        Next
        For Each groupMarker As TreeViewCollection.TreeViewItem In listGroups
            Dim parentNodeName As String = String.Empty
            Dim groupNode As TreeViewCollection.TreeViewItem = Nothing
            ' Parameters are semicolon-separated; only entries containing -Group: are acted on,
            ' and the text after the first colon must parse as an integer, or Convert.ToInt32
            ' throws out of this method.
            Dim params As String() = groupMarker.Parameters.Split(";"c)
            For Each param As String In params
                'check for group name
                If param.Contains("-Group:") Then
                    Dim groupNum As Integer = Convert.ToInt32(param.Substring(param.IndexOf(":") + 1, param.Length - param.IndexOf(":") - 1))
                    ' New nodes hang directly under the marker's own address, and each is cloned
                    ' from the marker so it inherits the marker's other settings before the fields
                    ' below are overwritten.
                    parentNodeName = groupMarker.TreeAddress
                    groupNode = groupMarker.Clone
                    Dim groupNames As New List(Of String)
                    ' Build a list of blocknames of blocks that match this group number
                    For Each b As Block In _app.BlockList
                        If b IsNot Nothing AndAlso CInt(b.GroupNumber) = groupNum Then
                            groupNames.Add(b.BlockName)
                        End If
                    Next
                    ' Sorting puts names that share the part before '#' next to each other, which
                    ' the subcategory logic below depends on, since it opens a new subcategory
                    ' only when that part differs from the previous name's. Example: A, B#1, B#2,
                    ' C under marker 0010 become 0010.0001, then subcategory B at 0010.0002
                    ' holding 0010.0002.0001 and 0010.0002.0002, then C at 0010.0003.
                    groupNames.Sort() ' Sort the group names

                    ' Build the blocksetting nodes by first adding all of the individual blocks
                    ' then create subnodes for muilti-block settings groups (similar to sequence groups)
                    Dim nodeNum As Integer = 0
                    Dim subNodeNum As Integer = 0
                    Dim subNodeName As String = String.Empty
                    For Each blockName As String In groupNames
                        ' A block whose lookup by name returns Nothing is skipped without using up
                        ' a node number.
                        Dim b As IBlock = _app.BlockList.GetBlock(blockName)
                        If b IsNot Nothing Then
                            Dim newTreeAddress As String
                            If blockName.Contains("#") Then
                                'If block name contains a number sign, we want to create subcategories for the two settings groups of EDR block setting groups
                                'BugzID: 400
                                Dim addressSplit As String() = blockName.Split("#"c)
                                'We only need the part of the blockname before the number sign.
                                Dim subNodeAddress As String = addressSplit(0)
                                'If the part of the blockname is different from the last one, open a new category for it and increment nodeNum for the category node
                                If subNodeAddress <> subNodeName Then
                                    subNodeNum = 0
                                    nodeNum = nodeNum + 1
                                    subNodeName = subNodeAddress
                                    'All blocksettings in this subcategory will be found two layers down
                                    Dim subNode As TreeViewCollection.TreeViewItem = groupNode.Clone()
                                    ' The subcategory node carries the block-settings tag but
                                    ' matches no block and is not a valid screen; TreeItemEnabled
                                    ' shows it only when one of its child blocks is assigned.
                                    subNode.Tag = BLOCK_SETTINGS
                                    subNode.TreeAddress = String.Format("{0}.{1}", parentNodeName, nodeNum.ToString.PadLeft(4, "0"c))
                                    subNode.TreeNodeName = subNodeName
                                    subNode.IsValidScreen = False
                                    subNode.IsScreenReady = False
                                    subNode.Parameters = String.Empty
                                    subNode.TreeNodeFullPath = subNode.TreeAddress
                                    Try
                                        ' Actually add it to the treeviewcollection object that was passed into this function
                                        treeView.Add(subNode)
                                    Catch ex As Exception
                                        ' A failed add is logged and building continues, so leaves
                                        ' are still numbered under this subcategory address.
                                        EventUtils.AddExceptionToEventLog(ex, True)
                                    End Try
                                End If
                                'Increment the blocksetting number within the current group
                                subNodeNum = subNodeNum + 1
                                'Add that to the path
                                newTreeAddress = String.Format("{0}.{1}.{2}", parentNodeName, nodeNum.ToString.PadLeft(4, "0"c), subNodeNum.ToString.PadLeft(4, "0"c))
                            Else
                                'This wasn't a block of the group type, so don't create a group in the tree and increment the node number
                                nodeNum = nodeNum + 1
                                newTreeAddress = String.Format("{0}.{1}", parentNodeName, nodeNum.ToString.PadLeft(4, "0"c))
                            End If
                            Try 'Create and add a blocksetting node for this blocksetting
                                ' Leaf node: the block name becomes both node name and view-name
                                ' suffix, which is how TreeItemEnabled finds the block again
                                ' through FindBlock.
                                Dim node As TreeViewCollection.TreeViewItem = groupNode.Clone()
                                With node
                                    .Tag = BLOCK_SETTINGS
                                    .TreeAddress = newTreeAddress
                                    .TreeNodeName = b.BlockName
                                    .ViewNameSuffix = b.BlockName
                                    .TreeNodeFullPath = treeView.GenerateFullPath(.TreeNodeName, .TreeAddress)
                                    .IsValidScreen = True
                                    .IsScreenReady = True
                                    .Parameters = String.Empty
                                End With

                                treeView.Add(node)
                            Catch ex As Exception
                                ' The failure is logged and the loop moves to the next block; the
                                ' number already taken is not reused, leaving a gap.
                                EventUtils.AddExceptionToEventLog(ex, True)
                            End Try
                        End If
                    Next
                End If
            Next
            ' Appending to a Nothing Tag yields just Processed, so the filter above skips this
            ' marker on any later call.
            groupMarker.Tag = groupMarker.Tag & "Processed"
        Next
    End Sub

    ''' <summary>
    ''' Synchronises the monitor-view nodes with the MonitorViews table. Existing nodes are those
    ''' whose name starts with MONITOR_TAG, and the node named MONITOR_VIEW acts as the template;
    ''' only its presence enables database access. Rows not yet in the tree are appended after the
    ''' highest existing monitor address, and existing nodes whose ViewID no longer has a row are
    ''' removed.
    ''' </summary>
    Private Sub BuildMonitorList(treeView As TreeViewCollection, TreeViewType As TreeViewCollection.TreeViewLoadType)
        Dim prefix As String = String.Empty
        Dim lastItem As String = String.Empty
        Dim useDB As Boolean = False
        Dim templateMonitorViewItem As TreeViewCollection.TreeViewItem = Nothing
        Dim monitorViewItems As New List(Of TreeViewCollection.TreeViewItem)
        For Each curItem As TreeViewCollection.TreeViewItem In treeView.Values
            If curItem.TreeNodeName.StartsWith(MONITOR_TAG) Then
                monitorViewItems.Add(curItem)
                ' Addresses compare as strings, which follows numeric order only while segments
                ' have equal width, as the three-digit padding below keeps them.
                If String.IsNullOrEmpty(lastItem) OrElse curItem.TreeAddress > lastItem Then
                    lastItem = curItem.TreeAddress
                End If
            ElseIf curItem.TreeNodeName = MONITOR_VIEW Then
                useDB = True
                ' The prefix keeps everything up to and including the template's last dot, e.g.
                ' template 0050.010 gives prefix 0050.; an address with no dot, or with a dot only
                ' at the start, leaves the prefix empty.
                Dim index As Integer = curItem.TreeAddress.LastIndexOf("."c)
                If index > 0 Then
                    prefix = curItem.TreeAddress.Substring(0, index + 1)
                End If
                templateMonitorViewItem = curItem.Clone()
            End If
        Next

        'filter out monitor views already created
        Dim sql As New System.Text.StringBuilder
        ' Builds the filter text for ReadAllDataFromTableWhereCommand that skips views already in
        ' the tree. Each ViewID is quoted with embedded single quotes doubled, and a Nothing
        ' suffix is sent as ''. With no existing monitor nodes, every row is selected; both forms
        ' order by Name so new nodes are numbered alphabetically.
        If monitorViewItems IsNot Nothing AndAlso monitorViewItems.Count > 0 Then
            sql.Append("ViewID not in (")
            Dim isFirst As Boolean = True
            For Each mv As TreeViewCollection.TreeViewItem In monitorViewItems
                If Not isFirst Then
                    sql.Append(", ")
                End If
                sql.Append(String.Format("'{0}'", If(mv.ViewNameSuffix, String.Empty).Replace("'", "''")))
                isFirst = False
            Next
            sql.Append(") order by Name")
        Else
            sql.Append("1=1 order by Name")
        End If

        If useDB Then
            Using db As New AppDatabase
                Using dr As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorViews", sql.ToString))
                    ' Numbering resumes after the last segment of the highest existing monitor
                    ' address, e.g. last 0050.004 makes the first new node 005; with no existing
                    ' nodes the counter starts at 1, so the first new node gets 002. The count
                    ' comes from existing monitor nodes but the prefix from the template, so both
                    ' are expected to sit under the same parent.
                    Dim index As Integer = 1
                    If Not String.IsNullOrEmpty(lastItem) Then
                        Dim i As Integer = lastItem.LastIndexOf("."c)
                        If i > 0 Then
                            index = Convert.ToInt32(lastItem.Substring(i + 1))
                        End If
                    End If
                    Do While dr.Read()
                        index = index + 1
                        ' Each row clones the template, so every generated monitor node inherits
                        ' its settings; only address, name, ViewID suffix and full path differ.
                        Dim mi As TreeViewCollection.TreeViewItem = templateMonitorViewItem.Clone
                        With mi
                            .TreeAddress = String.Format("{0}{1}", prefix, index.ToString().PadLeft(3, "0"c))
                            .TreeNodeName = String.Format("{0} {1}", MONITOR_TAG, dr("Name").ToString)
                            .ViewNameSuffix = dr("ViewID").ToString
                            .TreeNodeFullPath = treeView.GenerateFullPath(.TreeNodeName, .TreeAddress)
                        End With
                        Try
                            treeView.Add(mi)
                        Catch ex As Exception
                            EventUtils.AddExceptionToEventLog(ex, True)
                        End Try
                    Loop
                End Using

                'see if any existing node must be removed
                If monitorViewItems IsNot Nothing AndAlso monitorViewItems.Count > 0 Then
                    Dim viewIDs As New List(Of String)
                    Using dr As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("MonitorViews"))
                        Do While dr.Read
                            viewIDs.Add(dr("ViewID").ToString)
                        Loop
                    End Using

                    For Each monitorItem As TreeViewCollection.TreeViewItem In monitorViewItems
                        Dim hasRow As Boolean = False
                        For Each viewID As String In viewIDs
                            If monitorItem.ViewNameSuffix = viewID Then
                                hasRow = True
                                Exit For
                            End If
                        Next
                        If hasRow = False Then
                            treeView.Remove(monitorItem.TreeAddress)
                        End If
                    Next
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Both builders must finish before the base call so the base initialisation works on the
    ''' complete collection, including the generated nodes.
    ''' </summary>
    Protected Overrides Sub InitTreeView(treeView As TreeViewCollection, TreeViewType As TreeViewCollection.TreeViewLoadType)

        BuildBlockList(treeView, TreeViewType)

        BuildMonitorList(treeView, TreeViewType)

        MyBase.InitTreeView(treeView, TreeViewType, "*")
    End Sub

    ''' <summary>
    ''' Hook for nodes that carry a VersionCheckRule; the default passes every rule, so such nodes
    ''' stay visible unless a derived class decides otherwise.
    ''' </summary>
    Protected Overridable Function ProcessVersionCheckRule(ruleName As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Decides whether a node is shown through a chain of filters: the base result, security level,
    ''' application-field instructions, hiding of template nodes, block-assignment checks and the
    ''' version rule. Each step runs only while the result is still True, so once False nothing sets
    ''' it back; the block checks recompute it from assignments.
    ''' </summary>
    Protected Overrides Function TreeItemEnabled(treeItem As TreeViewCollection.TreeViewItem, applicationStyle As String) As Boolean
        Dim returnValue As Boolean = MyBase.TreeItemEnabled(treeItem, applicationStyle)
        If returnValue Then
            ' A node above the user's security level is hidden, except for a Developer-level user
            ' while developer mode is on.
            If App.SecurityLevel < treeItem.SecurityLevel Then
                If Not (App.SecurityLevel = SecurityLevels.Developer AndAlso App.ProgramData.InDeveloperMode) Then
                    returnValue = False
                End If
            End If

            'perform addtional application filtering based upon 
            'application field entries
            If returnValue Then
                ' ApplicationField is a comma-separated list of instructions matched after
                ' upper-casing and trimming, and unknown entries are ignored. Minus entries hide
                ' the node when their condition matches the current connection, device type or
                ' controller type, while plus entries collect the controller names the node is
                ' restricted to.
                Dim instructions() As String = Split(treeItem.ApplicationField, ",")
                Dim controllerNames As New List(Of String)
                If instructions.Count > 0 Then
                    For Each i As String In instructions
                        Select Case i.ToUpper.Trim
                            Case "-FILEONLY"
                                'don't add this node if am idle connection
                                If _app.Connection.ConnectionParms.ConnectionMethod = ConnectionMethod.Idle Then
                                    returnValue = False
                                End If
                            Case "+FILEONLY"
                                'don't add this node if am connected
                                If _app.Connection.ConnectionParms.ConnectionMethod <> ConnectionMethod.Idle Then
                                    returnValue = False
                                End If
                            Case "-ECS2100"
                                If App.DeviceType = DeviceTypes.BE1 Then
                                    returnValue = False
                                End If
                            Case "+ECS2100"
                                controllerNames.Add("ECS2100")
                            Case "-DECS2100"
                                If App.DeviceType = DeviceTypes.DECS Then
                                    returnValue = False
                                End If
                            Case "+DECS2100"
                                controllerNames.Add("DECS2100")
                            Case "-ECM"
                                ' The controller type is upper-cased and trimmed for minus
                                ' entries, so these match regardless of case or surrounding
                                ' spaces.
                                If _app.ProductInfo.ControllerType.ToUpper().Trim = "ECM" Then
                                    returnValue = False
                                End If
                            Case "+ECM"
                                controllerNames.Add("ECM")
                            Case "-ECM2"
                                If _app.ProductInfo.ControllerType.ToUpper().Trim = "ECM2" Then
                                    returnValue = False
                                End If
                            Case "+ECM2"
                                controllerNames.Add("ECM2")

                            Case "-BCM"
                                If _app.ProductInfo.ControllerType.ToUpper().Trim = "BCM" Then
                                    returnValue = False
                                End If
                            Case "+BCM"
                                controllerNames.Add("BCM")

                            Case "-FCIM"
                                If _app.ProductInfo.ControllerType.ToUpper().Trim = "FCIM" Then
                                    returnValue = False
                                End If
                            Case "+FCIM"
                                controllerNames.Add("FCIM")

                        End Select
                    Next

                    ' With plus entries present, the node is shown only if one of them equals the
                    ' controller type or the device type's name exactly, without the upper-casing
                    ' used for minus entries. Example: +ECM,+BCM shows the node for controller
                    ' type BCM and hides it for ECM2.
                    If returnValue AndAlso controllerNames IsNot Nothing AndAlso controllerNames.Count > 0 Then
                        ' '+' filter entries exist
                        ' default to returning false from now on
                        ' We want to show this item only if we find a match
                        returnValue = False
                        For Each c As String In controllerNames
                            If c = _app.ProductInfo.ControllerType OrElse
                             c = App.DeviceType.ToString Then
                                returnValue = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If

        If returnValue Then
            'hide group nodes so they are not displayed in treeview
            If treeItem.TreeNodeName = BLOCK_SETTINGS Then
                returnValue = False
            ElseIf treeItem.TreeNodeName = MONITOR_VIEW Then
                ' The monitor template is cloned by BuildMonitorList, so hiding it leaves only the
                ' generated copies visible.
                returnValue = False
            End If
        End If

        'prevent blocksetting blocks from going behind the normal nodes
        If returnValue AndAlso treeItem.Tag = BLOCK_SETTINGS Then
            ' A generated block-settings node is shown only when its block is assigned in the
            ' active, new or standard configuration; a node whose name matches no block keeps its
            ' current result here.
            Dim block As IBlock
            block = _app.BlockList.FindBlock(treeItem.TreeNodeName)
            If block IsNot Nothing Then
                returnValue = block.get_IsAssigned(ConfigType.ActiveConfiguration) Or
                              block.get_IsAssigned(ConfigType.NewConfiguration) Or
                              block.get_IsAssigned(ConfigType.StandardConfiguration)
            End If
            ' A node with children, such as a subcategory from BuildBlockList, is shown when any
            ' child block is assigned, overriding the result from its own name; the loop stops at
            ' the first assigned child.
            Dim kids As List(Of TreeViewCollection.TreeViewItem) = GetChildNodes(treeItem)
            If kids IsNot Nothing AndAlso kids.Count > 0 Then
                returnValue = False
                For Each bsTreeItem As TreeViewCollection.TreeViewItem In kids
                    block = App.BlockList.FindBlock(bsTreeItem.TreeNodeName)
                    If block IsNot Nothing Then
                        returnValue = block.get_IsAssigned(ConfigType.ActiveConfiguration) Or
                                      block.get_IsAssigned(ConfigType.NewConfiguration) Or
                                      block.get_IsAssigned(ConfigType.StandardConfiguration)
                    End If
                    If returnValue Then
                        Exit For
                    End If
                Next
            End If
        End If

        ' Generated nodes have empty Parameters, so this applies to the group markers only. A
        ' marker is shown if some child block is assigned, or, for a child that is not itself a
        ' block, some grandchild block; a marker with no children is hidden. Example: a marker
        ' whose only child is subcategory B, with B#1 unassigned and B#2 assigned, stays visible.
        If returnValue And treeItem.Parameters.Contains("-BlockSettings") Then

            'enable all parent nodes that contain configured blocksetting
            Dim kids As List(Of TreeViewCollection.TreeViewItem) = GetChildNodes(treeItem)
            If kids IsNot Nothing AndAlso kids.Count > 0 Then
                returnValue = False
                For Each bsTreeItem As TreeViewCollection.TreeViewItem In kids
                    Dim block As IBlock = App.BlockList.FindBlock(bsTreeItem.TreeNodeName)
                    If block IsNot Nothing Then
                        returnValue = block.get_IsAssigned(ConfigType.ActiveConfiguration) Or
                                  block.get_IsAssigned(ConfigType.NewConfiguration) Or
                                  block.get_IsAssigned(ConfigType.StandardConfiguration)
                    Else
                        'look for grandchildren 
                        Dim gcKids As List(Of TreeViewCollection.TreeViewItem) = GetChildNodes(bsTreeItem)
                        returnValue = False
                        For Each gcTreeItem As TreeViewCollection.TreeViewItem In gcKids
                            block = App.BlockList.FindBlock(gcTreeItem.TreeNodeName)
                            If block IsNot Nothing Then
                                returnValue = block.get_IsAssigned(ConfigType.ActiveConfiguration) Or
                                  block.get_IsAssigned(ConfigType.NewConfiguration) Or
                                  block.get_IsAssigned(ConfigType.StandardConfiguration)
                            End If
                            If returnValue Then
                                Exit For
                            End If
                        Next
                    End If
                    If returnValue Then
                        Exit For
                    End If
                Next
            Else
                returnValue = False
            End If
        End If

        'help sort out and process items that contain critical information   
        '20110429  see if version check rule is passed in
        '          if so then make call to override virtual function
        '          else set visible to true and get out
        If returnValue AndAlso Not String.IsNullOrEmpty(treeItem.VersionCheckRule) Then
            returnValue = ProcessVersionCheckRule(treeItem.VersionCheckRule)
        End If

        Return returnValue
    End Function

    Public Overrides Sub UpdateTreeViews()
        MyBase.UpdateTreeViews()
    End Sub

End Class
