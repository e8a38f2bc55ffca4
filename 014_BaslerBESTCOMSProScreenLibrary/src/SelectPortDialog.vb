''' <summary>
''' Lets the user pick one port among those linked to a given block I/O point in one configuration,
''' shown as a tree list. ShowDialog stores its arguments in fields, then LoadPorts and ProcessLink
''' flatten the links into PortInfo rows, with the option of adding each output's onward fan-out
''' links as child rows. Focusing or double-clicking a row records it in _selectedPort. After the
''' dialog returns, the caller reads SelectedPort to turn that row back into a live port object, so
''' ShowDialog must run first.
''' </summary>
Public Class SelectPortDialog
    Inherits Form

    ''' <summary>
    ''' A flat row for the tree list: ParentID points at the ID of another row, or is 0 for a
    ''' top-level row. BlockNumber, PortNumber and PortType are what SelectedPort uses to find the
    ''' live port again.
    ''' </summary>
    Private Class PortInfo
        Public Property ID As Integer
        Public Property ParentID As Integer
        Public Property BlockName As String
        Public Property PortName As String
        Public Property BlockNumber As Integer
        Public Property PortNumber As Integer
        Public Property PortType As Utilities.PortType
    End Class

#Region "Fields"

    Private _app As MainLibrary.IApplication
    Private _configType As Utilities.ConfigType
    Private _ioPort As ccTool.App.IBlockIO
    Private _selectLinksFromOutputPort As Boolean = False
    Private _showAllBlocks As Boolean = False
    Private _showAllConfigurations As Boolean = False
    Private _showFanOut As Boolean = False
    Private _portInfoList As New System.ComponentModel.BindingList(Of PortInfo)
    Private _selectedPort As PortInfo = Nothing

    ''' <summary>
    ''' _lastUsedID is the ID the next row will get, and _parentID is the ParentID stamped on new
    ''' rows. LoadPorts resets both, and ProcessLink advances them.
    ''' </summary>
    Private _lastUsedID As Integer = 0
    Private _parentID As Integer = 0

#End Region

#Region "Methods"

    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As MainLibrary.IApplication, ByVal port As ccTool.App.IBlockIO, ByVal config As Utilities.ConfigType, Optional ByVal showAllBlocks As Boolean = False, Optional ByVal showFanOut As Boolean = False) As DialogResult
        _app = app
        _ioPort = port
        _configType = config
        _showAllBlocks = showAllBlocks
        _showFanOut = showFanOut
        Me.Text = _ioPort.Name
        LoadPorts()

        ' OK stays disabled until FocusedNodeChanged sees a real row.
        uiOK.Enabled = False

        ' With exactly one candidate, it is chosen automatically and OK is returned without
        ' displaying the form. With zero or several candidates, the form is shown, so an empty
        ' list still opens an empty dialog.
        If _portInfoList.Count = 1 Then
            _selectedPort = _portInfoList(0)
            Return Windows.Forms.DialogResult.OK
        Else
            uiPortList.DataSource = _portInfoList
            uiPortList.ExpandAll()
            Return MyBase.ShowDialog(owner)
        End If
    End Function

    Private Sub LoadPorts()
        _portInfoList.Clear()
        ' IDs start at 1, so ParentID 0 never matches a row and marks a root.
        _lastUsedID = 1
        _parentID = 0

        For Each link In _ioPort.get_Links(_configType)
            ProcessLink(link, _configType)
        Next

    End Sub

    Private Sub ProcessLink(link As ccTool.App.ILink, config As Utilities.ConfigType)
        Dim add As Boolean = False

        ' Hidden end blocks are skipped unless showAllBlocks was passed.
        If _showAllBlocks Then
            add = True
        ElseIf link.EndPoint.Block.get_Visible(config) Then
            add = True
        End If

        If add Then
            _portInfoList.Add(New PortInfo With {.ID = _lastUsedID,
                                                 .ParentID = _parentID,
                                                 .BlockName = link.EndPoint.BlockName,
                                                 .BlockNumber = link.EndPoint.BlockNumber,
                                                 .PortName = link.EndPoint.IOPoint.Name,
                                                 .PortNumber = link.EndPoint.PortNumber,
                                                 .PortType = link.EndPoint.PortType})
            If _showFanOut AndAlso link.StartPoint.PortType = Utilities.PortType.Output Then
                _parentID = _lastUsedID
                For Each fanout In link.EndPoint.IOPoint.get_Links(_configType)
                    If _showAllBlocks OrElse fanout.EndPoint.Block.get_Visible(config) Then
                        _lastUsedID += 1
                        _portInfoList.Add(New PortInfo With {.ID = _lastUsedID,
                                                 .ParentID = _parentID,
                                                 .BlockName = fanout.EndPoint.BlockName,
                                                 .BlockNumber = fanout.EndPoint.BlockNumber,
                                                 .PortName = fanout.EndPoint.IOPoint.Name,
                                                 .PortNumber = fanout.EndPoint.PortNumber,
                                                 .PortType = fanout.EndPoint.PortType})
                    End If
                Next
                ' Restores root level so later links are not nested under this one.
                _parentID = 0
            End If
            ' Runs only for added rows, so skipped links use up no ID.
            _lastUsedID += 1
        End If

    End Sub

    Public ReadOnly Property SelectedPort As ccTool.App.IPort
        Get
            Dim retVal As ccTool.App.IPort = Nothing

            If Not _selectedPort Is Nothing Then
                ' Looks up the block and port afresh from the stored numbers. If either lookup
                ' fails, the property returns Nothing.
                Dim block As ccTool.App.IBlock = _app.BlockList.GetBlock(_selectedPort.BlockNumber)

                If Not block Is Nothing Then
                    Dim port As ccTool.App.IBlockIO = block.GetPort(_selectedPort.PortNumber, _selectedPort.PortType)

                    If Not port Is Nothing Then
                        retVal = New ccTool.App.Port(block, port)
                    End If
                End If
            End If

            Return retVal
        End Get
    End Property

#Region "Events"

    Private Sub uiCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiPortList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiPortList.DoubleClick
        Dim tree = TryCast(sender, DevExpress.XtraTreeList.TreeList)
        If Not tree Is Nothing Then
            ' The hit test makes sure the double-click landed on a node rather than on empty tree
            ' space before the focused row is taken.
            If Not tree.CalcHitInfo(tree.PointToClient(MousePosition)).Node Is Nothing Then
                Dim node = tree.FocusedNode
                If Not node Is Nothing Then
                    _selectedPort = DirectCast(tree.GetDataRecordByNode(node), PortInfo)
                    uiOK.PerformClick()
                End If
            End If
        End If
    End Sub

    Private Sub uiPortList_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles uiPortList.FocusedNodeChanged
        Dim selectedRow As PortInfo = DirectCast(uiPortList.GetDataRecordByNode(e.Node), PortInfo)

        ' A node with no bound record leaves the previous selection and the OK state unchanged.
        If Not selectedRow Is Nothing Then
            _selectedPort = selectedRow
            uiOK.Enabled = True
        End If

    End Sub


#End Region

#End Region


End Class
