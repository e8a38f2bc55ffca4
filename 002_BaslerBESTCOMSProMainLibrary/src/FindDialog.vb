' Shows a modal picker where the user chooses a window and then a block, or one of a block's input
' or output ports, and stores that choice for the caller to read through the read-only properties
' after the dialog returns. ShowDialog fills the window list from the connection state and
' controller type. The Shown handler selects the requested window and builds the block tree, and
' changing the window rebuilds it. Block rows get their port rows only when first expanded, and
' the search box jumps to the first block whose name starts with the typed text. The Find button,
' or a double-click, turns the focused row into a block name, port number, port type and find
' type.
Imports Basler.BESTCOMSPro.CCTOOL.App
Imports Basler.BESTCOMSPro.Utilities

Public Class FindDialog

    ''' <summary>
    ''' Column indexes of the block tree; they must match the order of the values passed to
    ''' AppendNode, which is name, preview marker, port type, port number.
    ''' </summary>
    Private Enum TreeColumn
        BlockName = 0
        IsAssigned = 1
        PortType = 2
        PortNumber = 3


    End Enum


#Region "Member Variables"
    ''' <summary>
    ''' Controller type names compared with ProductInfo.ControllerType to decide whether the
    ''' mainline execution window is offered.
    ''' </summary>
    Const FCIM As String = "FCIM"
    Const BCM As String = "BCM"

    Private _app As IApplication
    Private _plugin As IFindInWindowApp
    ''' <summary>
    ''' Marker shown in the second column for a port row that is unassigned in at least one of the
    ''' File, Flash and RAM configurations.
    ''' </summary>
    Private PREVIEW_TEXT As String = MLString.ml_string(906, "preview")
    ''' <summary>
    ''' Block names of the current tree, rebuilt by RefreshBlockList and used as the search box's
    ''' autocomplete source.
    ''' </summary>
    Private _searchList As New AutoCompleteStringCollection
    ''' <summary>
    ''' Window whose blocks the tree shows; set from ShowDialog, the window list and the Find
    ''' button, and read by ControllerNameAndType.
    ''' </summary>
    Private _selectedWindow As IFindInWindowApp.AvailableWindows

    ''' <summary>
    ''' Results of the last Find click; when a block row rather than a port row is chosen, port
    ''' number and port type keep their earlier values, which are zero and the default PortType
    ''' value on first use.
    ''' </summary>
    Private _blockName As String
    Private _portNumber As Integer
    Private _portType As PortType
    Private _findType As IFindInWindowApp.FindType

#End Region


#Region "Public Methods"
  

    ''' <summary>
    ''' Throws before showing anything if the application cannot search in windows; Find starts
    ''' disabled and is enabled by the tree once a row gains focus.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal app As IApplication, ByVal window As IFindInWindowApp.AvailableWindows) As DialogResult

        _app = app

        If Not TypeOf (_app) Is IFindInWindowApp Then
            Throw New Exception(MLString.ml_string(907, "Operation not valid for this device."))
        End If

        _plugin = TryCast(_app, IFindInWindowApp)

        btnFind.Enabled = False
        InitializeDisplay(window)

        ActiveControl = txtSearch


        Return MyBase.ShowDialog()

    End Function

    Public ReadOnly Property BlockName() As String
        Get
            Return _blockName
        End Get

    End Property

    Public ReadOnly Property PortNumber() As Integer
        Get
            Return _portNumber
        End Get


    End Property

    Public ReadOnly Property PortType() As PortType
        Get
            Return _portType
        End Get


    End Property


    ''' <summary>
    ''' Block for block rows and for any row in an execution window, otherwise Input or Output taken
    ''' from the port type.
    ''' </summary>
    Public ReadOnly Property FindObjectType() As IFindInWindowApp.FindType
        Get
            Return _findType
        End Get

    End Property

    ''' <summary>
    ''' Maps the chosen window to a controller name, with the memory after a semicolon for the file,
    ''' flash and RAM variants; for example Execution_RAM gives "ExecutionController;RAM", and an
    ''' unlisted value gives an empty string.
    ''' </summary>
    Public ReadOnly Property ControllerNameAndType As String
        Get
            Dim returnString As String = String.Empty

            Select Case _selectedWindow

                Case IFindInWindowApp.AvailableWindows.Application_Config_View
                    returnString = "AppConfigController"

                Case IFindInWindowApp.AvailableWindows.Diagram_File
                    returnString = "DiagramViewController;File"

                Case IFindInWindowApp.AvailableWindows.Diagram_Flash
                    returnString = "DiagramViewController;Flsh"

                Case IFindInWindowApp.AvailableWindows.Diagram_RAM
                    returnString = "DiagramViewController;RAM"

                Case IFindInWindowApp.AvailableWindows.Execution_File
                    returnString = "ExecutionController;File"

                Case IFindInWindowApp.AvailableWindows.Execution_Flash
                    returnString = "ExecutionController;Flsh"

                Case IFindInWindowApp.AvailableWindows.Execution_RAM
                    returnString = "ExecutionController;RAM"

                Case IFindInWindowApp.AvailableWindows.Mainline_Execution_View
                    returnString = "MainlineExecutionController"

            End Select

            Return returnString

        End Get
    End Property


#End Region

#Region "Private Methods"

    Private Sub InitializeDisplay(ByVal selectedWindow As IFindInWindowApp.AvailableWindows)
        'available controllers
        ' Each window once: the enum also names its values under the ScreenLibrary's names.
        For Each availableWindow As IFindInWindowApp.AvailableWindows In [Enum].GetValues(GetType(IFindInWindowApp.AvailableWindows)).Cast(Of IFindInWindowApp.AvailableWindows)().Distinct()
            ' A window is listed unless a rule below removes it.
            Dim _blockable As Boolean = True

            'these windows require a connection
            If Not _app.IsConnected Then
                Select Case availableWindow
                    Case IFindInWindowApp.AvailableWindows.Diagram_Flash
                        _blockable = False

                    Case IFindInWindowApp.AvailableWindows.Diagram_RAM
                        _blockable = False

                    Case IFindInWindowApp.AvailableWindows.Execution_Flash
                        _blockable = False

                    Case IFindInWindowApp.AvailableWindows.Execution_RAM
                        _blockable = False
                End Select
            End If

            ' This check runs after the connection check and so alone decides the mainline view: a
            ' disconnected BCM controller is offered Application Configuration, Diagram (File),
            ' Execution (File) and Mainline Execution View.
            If availableWindow = IFindInWindowApp.AvailableWindows.Mainline_Execution_View Then
                'available only for FCIM or BCM
                If _app.ProductInfo.ControllerType = FCIM OrElse _app.ProductInfo.ControllerType = BCM Then
                    _blockable = True
                Else
                    _blockable = False

                End If

            End If

            If _blockable Then
                cboWindow.Items.Add(GetDisplayText(availableWindow))
            End If

            ' The requested window is kept even when it was left out of the list, and the Shown
            ' handler builds the tree for it.
            _selectedWindow = selectedWindow
        Next
    End Sub

    ''' <summary>
    ''' Leaves the results unchanged when no row has focus.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        ' The list choice wins over the window passed to ShowDialog.
        If cboWindow.SelectedItem IsNot Nothing Then
            _selectedWindow = GetAvailableWindowsEnum(cboWindow.SelectedItem.ToString)
        End If

        Dim currentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlstBlocks.FocusedNode
        If currentNode IsNot Nothing Then
            ' In execution windows only blocks are searched, so a port row yields its parent
            ' block's name with find type Block and no port data.
            If IsExecutionView(GetDisplayText(_selectedWindow)) Then
                _findType = IFindInWindowApp.FindType.Block
                If currentNode.Level = 0 Then

                    _blockName = currentNode.GetValue(CInt(TreeColumn.BlockName)).ToString
                    Return
                End If

                _blockName = currentNode.ParentNode.GetValue(CInt(TreeColumn.BlockName)).ToString
     
            Else
                ' Level 0 is a block row; deeper rows are ports appended under their block by the
                ' expand handler, so ParentNode is the block.
                If currentNode.Level = 0 Then
                    _blockName = currentNode.GetValue(CInt(TreeColumn.BlockName)).ToString()
                    _findType = IFindInWindowApp.FindType.Block
                    Return

                End If

                'get block name, state selected, port type and port number
                _blockName = currentNode.ParentNode.GetValue(CInt(TreeColumn.BlockName)).ToString()
                _portNumber = CInt(currentNode.GetValue(CInt(TreeColumn.PortNumber)))
                _portType = DirectCast(currentNode.GetValue(CInt(TreeColumn.PortType)), PortType)

                ' Any port type other than Output is searched as an input.
                Select Case _portType
                    Case PortType.Output
                        _findType = IFindInWindowApp.FindType.Output
                    Case Else
                        _findType = IFindInWindowApp.FindType.Input
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' Determines if selection is an execution windows
    ''' </summary>
    Private Function IsExecutionView(ByVal windowItemText As String) As Boolean
        ' Compares display texts, so the mainline view does not count as an execution view here.
        Select Case windowItemText
            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_File), _
                GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_Flash), _
                GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_RAM)

                Return True

            Case Else
                Return False
        End Select

    End Function



    ''' <summary>
    ''' Returns the localized label for a window, or an empty string for a value not listed; the
    ''' list items and every text comparison in this class rely on these labels.
    ''' </summary>
    Private Function GetDisplayText(ByVal windowItem As IFindInWindowApp.AvailableWindows) As String
        Dim returnText As String = String.Empty

        Select Case windowItem

            Case IFindInWindowApp.AvailableWindows.Application_Config_View
                returnText = MLString.ml_string(908, "Application Configuration View")

            Case IFindInWindowApp.AvailableWindows.Diagram_File
                returnText = MLString.ml_string(909, "Diagram (File)")

            Case IFindInWindowApp.AvailableWindows.Diagram_Flash
                returnText = MLString.ml_string(910, "Diagram (Flash)")

            Case IFindInWindowApp.AvailableWindows.Diagram_RAM
                returnText = MLString.ml_string(911, "Diagram (RAM)")

            Case IFindInWindowApp.AvailableWindows.Execution_File
                returnText = MLString.ml_string(912, "Execution (File)")

            Case IFindInWindowApp.AvailableWindows.Execution_Flash
                returnText = MLString.ml_string(913, "Execution (Flash)")

            Case IFindInWindowApp.AvailableWindows.Execution_RAM
                returnText = MLString.ml_string(914, "Execution (RAM)")

            Case IFindInWindowApp.AvailableWindows.Mainline_Execution_View
                returnText = MLString.ml_string(915, "Mainline Execution View")


        End Select

        Return returnText
    End Function

    ''' <summary>
    ''' Inverse of GetDisplayText; text matching no label falls back to Application_Config_View, and
    ''' the round trip holds only while each window has its own label.
    ''' </summary>
    Private Function GetAvailableWindowsEnum(ByVal windowText As String) As IFindInWindowApp.AvailableWindows
        Dim returnValue As IFindInWindowApp.AvailableWindows = IFindInWindowApp.AvailableWindows.Application_Config_View

        Select Case windowText
            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Application_Config_View)
                returnValue = IFindInWindowApp.AvailableWindows.Application_Config_View

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Diagram_File)
                returnValue = IFindInWindowApp.AvailableWindows.Diagram_File

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Diagram_Flash)
                returnValue = IFindInWindowApp.AvailableWindows.Diagram_Flash

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Diagram_RAM)
                returnValue = IFindInWindowApp.AvailableWindows.Diagram_RAM

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_File)
                returnValue = IFindInWindowApp.AvailableWindows.Execution_File

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_Flash)
                returnValue = IFindInWindowApp.AvailableWindows.Execution_Flash

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Execution_RAM)
                returnValue = IFindInWindowApp.AvailableWindows.Execution_RAM

            Case GetDisplayText(IFindInWindowApp.AvailableWindows.Mainline_Execution_View)
                returnValue = IFindInWindowApp.AvailableWindows.Mainline_Execution_View
        End Select

        Return returnValue
    End Function

    ''' <summary>
    ''' Port rows are added lazily on first expansion; the child count check keeps a second
    ''' expansion from adding them again.
    ''' </summary>
    Private Sub tlstBlocks_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles tlstBlocks.AfterExpand
        Dim currentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node

        If currentNode IsNot Nothing AndAlso currentNode.Nodes.Count = 0 Then
            ' The block is found by name and only the first match is used.
            For Each theBlock As Block In _app.BlockList

                If theBlock.BlockName = currentNode.GetValue(CInt(TreeColumn.BlockName)).ToString() Then
                    For Each blockioInput As BlockInput In theBlock.get_InputList(True)
                        If blockioInput IsNot Nothing Then
                            Dim isNodeAssigned As String = String.Empty

                            ' A port is marked preview when it lacks an assignment in any one of
                            ' the three configurations, for example assigned in File and Flash but
                            ' not in RAM.
                            If Not blockioInput.IsAssigned(ConfigType.File) OrElse _
                                Not blockioInput.IsAssigned(ConfigType.Flash) OrElse _
                                Not blockioInput.IsAssigned(ConfigType.RAM) Then
                                isNodeAssigned = PREVIEW_TEXT
                            End If

                            ' Inputs come before outputs under the block; passing the parent id
                            ' places the row as its child.
                            tlstBlocks.AppendNode({blockioInput.Name, isNodeAssigned, blockioInput.Type, blockioInput.IONumber}, currentNode.Id)

                        End If

                    Next

                    For Each blockioOutput As BlockOutput In theBlock.OutputList
                        If blockioOutput IsNot Nothing Then
                            Dim isNodeAssigned As String = String.Empty

                            If Not blockioOutput.IsAssigned(ConfigType.File) OrElse _
                                Not blockioOutput.IsAssigned(ConfigType.Flash) OrElse _
                                Not blockioOutput.IsAssigned(ConfigType.RAM) Then
                                isNodeAssigned = PREVIEW_TEXT
                            End If

                            tlstBlocks.AppendNode({blockioOutput.Name, isNodeAssigned, blockioOutput.Type, blockioOutput.IONumber}, currentNode.Id)
                        End If
                    Next

                    Return
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds only when the chosen window differs from the current one.
    ''' </summary>
    Private Sub cboWindow_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboWindow.SelectionChangeCommitted
        Dim newAvailableWindows As IFindInWindowApp.AvailableWindows = GetAvailableWindowsEnum(cboWindow.SelectedItem.ToString)

        If newAvailableWindows <> _selectedWindow Then
            'only refresh if it is a new value
            'wrote it this way -- incase there is somthing odd with the windows currently
            'selected
            _selectedWindow = newAvailableWindows
            RefreshBlockList()
        End If

    End Sub

    Private Sub RefreshBlockList()
        ' Nodes are added in an unbound load, closed in the inner Finally even if reading the
        ' block list fails.
        tlstBlocks.BeginUnboundLoad()
        tlstBlocks.ClearNodes()

        txtSearch.AutoCompleteCustomSource.Clear()
        _searchList.Clear()

        ' Controls stay disabled and txtHide stands in for the search box until the outer Finally
        ' restores them.
        btnFind.Enabled = False
        btnCancel.Enabled = False
        txtSearch.Enabled = False
        tlstBlocks.Enabled = False

        txtHide.Visible = True
        txtSearch.Visible = False

        Try
            Try
            For Each theBlock As Block In _app.BlockList
                Dim _isSelectionAvailable As Boolean = False


                If theBlock IsNot Nothing Then
                    ' Application Configuration needs assignment in any configuration, and a
                    ' diagram needs assignment and visibility in its own memory. An execution
                    ' window needs assignment there plus an interrupt block. The mainline view
                    ' takes every mainline block whatever its assignment.
                    Select Case _selectedWindow
                        Case IFindInWindowApp.AvailableWindows.Application_Config_View
                            If theBlock.get_IsAssigned(ConfigType.File) OrElse _
                                theBlock.get_IsAssigned(ConfigType.Flash) OrElse _
                                theBlock.get_IsAssigned(ConfigType.RAM) Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Diagram_File
                            If theBlock.get_IsAssigned(ConfigType.File) AndAlso theBlock.IsVisible(ConfigType.File) Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Diagram_Flash
                            If theBlock.get_IsAssigned(ConfigType.Flash) AndAlso theBlock.IsVisible(ConfigType.Flash) Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Diagram_RAM
                            If theBlock.get_IsAssigned(ConfigType.RAM) AndAlso theBlock.IsVisible(ConfigType.RAM) Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Execution_File
                            If theBlock.get_IsAssigned(ConfigType.File) AndAlso _
                                theBlock.IsInterruptBlock() Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Execution_Flash
                            If theBlock.get_IsAssigned(ConfigType.Flash) AndAlso _
                                theBlock.IsInterruptBlock() Then
                                _isSelectionAvailable = True
                            End If
                        Case IFindInWindowApp.AvailableWindows.Execution_RAM
                            If theBlock.get_IsAssigned(ConfigType.RAM) AndAlso _
                                theBlock.IsInterruptBlock() Then
                                _isSelectionAvailable = True
                            End If

                        Case IFindInWindowApp.AvailableWindows.Mainline_Execution_View
                            If theBlock.IsMainline() Then
                                _isSelectionAvailable = True
                            End If

                    End Select

                    Dim isNodeAssigned As String = String.Empty

                    If _isSelectionAvailable Then
                        ' Block rows carry an empty second column and are flagged as having
                        ' children so the expand arrow appears before any port row exists.
                        tlstBlocks.AppendNode({theBlock.BlockName, isNodeAssigned}, -1).HasChildren = True
                        _searchList.Add(theBlock.BlockName)
                    End If

                End If
            Next

            Finally
                tlstBlocks.EndUnboundLoad()
            End Try

            ' Sorted by block name ascending after loading, so search and first focus follow that
            ' order.
            tlstBlocks.BeginSort()
            tlstBlocks.Columns.Item(0).SortOrder = SortOrder.Ascending
            tlstBlocks.EndSort()

            txtSearch.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txtSearch.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtSearch.AutoCompleteCustomSource = _searchList

            ' This runs while the tree is still disabled, so the focus handler keeps Find off; the
            ' Finally then enables Find only if at least one block was listed.
            tlstBlocks.SetFocusedNode(tlstBlocks.Nodes.FirstNode)

        Catch ex As Exception
            ' Errors are logged and the dialog stays open with whatever rows were loaded.
            EventUtils.AddExceptionToEventLog(ex, True)
        Finally
            btnFind.Enabled = tlstBlocks.Nodes.Count > 0
            btnCancel.Enabled = True
            txtSearch.Enabled = True
            tlstBlocks.Enabled = True

            txtHide.Visible = False
            txtSearch.Visible = True
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the tree for the current window.
    ''' </summary>
    Private Sub chkIncludeUnassignedBlocks_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshBlockList()
    End Sub


    Private Sub FindDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Setting the item in code does not raise SelectionChangeCommitted, so the tree is built
        ' explicitly here.
        cboWindow.SelectedItem = GetDisplayText(_selectedWindow)

        RefreshBlockList()

        txtSearch.Focus()


    End Sub

    ''' <summary>
    ''' Only top-level block rows are compared, case-insensitively, and the first in sorted order
    ''' whose name starts with the text gets focus and is scrolled to the top; typing "ab" focuses
    ''' the first block beginning with "AB" or "ab". Empty text leaves focus where it was.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.TextChanged
        If Not String.IsNullOrEmpty(txtSearch.Text) Then

            For Each theNode As DevExpress.XtraTreeList.Nodes.TreeListNode In tlstBlocks.Nodes
                If theNode.GetDisplayText(CInt(TreeColumn.BlockName)).ToLower().StartsWith(txtSearch.Text.ToLower) Then
                    tlstBlocks.SetFocusedNode(theNode)
                    tlstBlocks.TopVisibleNodeIndex = tlstBlocks.GetVisibleIndexByNode(theNode)
                    Return
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' A double-click acts as a Find click when a row has focus.
    ''' </summary>
    Private Sub tlstBlocks_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles tlstBlocks.DoubleClick
        Dim treeList As DevExpress.XtraTreeList.TreeList = TryCast(sender, DevExpress.XtraTreeList.TreeList)
        If treeList IsNot Nothing AndAlso treeList.FocusedNode IsNot Nothing Then
            btnFind.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Find follows the focused row, but stays off while the tree is disabled during a rebuild.
    ''' </summary>
    Private Sub tlstBlocks_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tlstBlocks.FocusedNodeChanged
        If e.Node IsNot Nothing AndAlso tlstBlocks.Enabled Then
            btnFind.Enabled = True
        Else
            btnFind.Enabled = False
        End If
    End Sub

#End Region


End Class
