' A user control for choosing the source of an assignment: either an output port of a logic block,
' on the first tab, or a constant value, on the second tab. Initialize or SelectAssignment fills
' the block combo with the blocks assigned in one configuration. Choosing a block fills the port
' list with that block's outputs, and choosing a port stores the block number, port number and
' port type in fields. GetAssignment later turns those fields into an Assignment. Port selection
' and hex value edits raise AssignmentChanged, a port double-click raises AssignmentSelected, and
' _initializing keeps the port events quiet while SelectAssignment restores an earlier choice.
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Public Class AssignmentControl

#Region " Events "

    ''' <summary>
    ''' Raised when the port selection changes outside initialization and on every hex value change;
    ''' the argument is Nothing when GetAssignment has no complete block and port.
    ''' </summary>
    Public Event AssignmentChanged(ByVal newAssignment As Assignment)

    ''' <summary>
    ''' Raised only from a double-click on the port list, and never while _initializing is set.
    ''' </summary>
    Public Event AssignmentSelected(ByVal newAssignment As Assignment)

    ''' <summary>
    ''' Raised before the built-in help window opens; a handler can set Cancel on the arguments to
    ''' stop that window from opening.
    ''' </summary>
    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As ShowBlockHelpEventArgs)

#End Region

#Region " Member Variables "

    Private _app As IApplication
    ''' <summary>
    ''' The configuration whose blocks currently fill the combo; SelectAssignment compares against
    ''' it so the list is reloaded only when the configuration changes.
    ''' </summary>
    Private _config As ConfigType = ConfigType.None
    Private _thisPort As IBlockIO

    'Assigned block # and output port connector #.
    Private _assignedBlock As Integer
    ''' <summary>
    ''' A value of -1 means no choice; GetAssignment builds a block assignment only when both this
    ''' and _assignedBlock are greater than zero.
    ''' </summary>
    Private _assignedPortNumber As Integer
    Private _assignedPortType As PortType

    ''' <summary>
    ''' Set for the length of SelectAssignment, so the port selections it makes do not raise
    ''' AssignmentChanged or AssignmentSelected.
    ''' </summary>
    Private _initializing As Boolean = False

#End Region

#Region " Constructor "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Public Methods and Properties "

    Public Sub Initialize(ByVal app As IApplication)
        ' Uses ConfigType.None, so only blocks assigned in that configuration are listed until
        ' SelectAssignment passes another one.
        Initialize(app, ConfigType.None)
    End Sub

    Public Sub Initialize(ByVal app As IApplication, ByVal config As ConfigType)

        ' Populate member variables
        _app = app

        'Load the blocks.
        LoadBlocks(config)
    End Sub

    ''' <summary>
    ''' Shows an existing assignment: it selects the matching tab, restores the block and port or
    ''' the constant, and sets which tabs may be entered.
    ''' </summary>
    Public Sub SelectAssignment(ByVal config As ConfigType, ByVal assgn As Assignment)
        _initializing = True
        If config <> _config Then
            LoadBlocks(config)
        End If

        uiPortsTab.Enabled = True
        uiParameterTab.Enabled = True
        uiBlockList.Enabled = True
        uiPortList.Enabled = True
        uiHexValueControl.Enabled = True
        uiHexValueControl.ShowApplyControl = _showApplyControl
        Dim enablePorts As Boolean = True
        ' For the Online configuration, the other tab stays enterable only when the device state
        ' is Online or Offline; any other state disables it, and uiTabPages_Selecting then refuses
        ' the switch.
        If _config = ConfigType.Online Then
            Select Case _app.DeviceState.State
                Case DeviceState.Online, DeviceState.Offline
                    enablePorts = True
                Case Else
                    enablePorts = False
            End Select
        End If

        If assgn.Type = AssignmentType.Constant Then
            'Initialize the controls for the constant assignment.
            uiTabPages.SelectedIndex = 1
            ' A constant goes to the hex control on tab 1, and the ports tab's Enabled flag takes
            ' the enablePorts result.
            uiHexValueControl.Initialize(assgn, config)
            'Disable the ports tab. 
            uiTabPages.TabPages(0).Enabled = enablePorts
        ElseIf assgn.Type = AssignmentType.BlockIO Then
            uiTabPages.SelectedIndex = 0
            HighlightAssignment(assgn.BlockNumber, assgn.PortNumber)
            'Disable the constant tab.
            uiTabPages.TabPages(1).Enabled = enablePorts
        ElseIf assgn.Type = AssignmentType.None Then
            ' With no assignment, both the block and port choices are cleared, so GetAssignment
            ' returns Nothing until the user picks again.
            _assignedBlock = -1
            uiBlockList.Text = String.Empty
            uiPortList.Items.Clear()
            uiHexValueControl.Initialize(assgn, config)
            'Leave the tab control setting as-is but focus on the Assignment Control.
            uiTabPages.SelectedIndex = 0
            uiBlockList.Focus()
        End If

        _initializing = False

    End Sub

    ''' <summary>
    ''' The result depends on the visible tab. For example, if block 5 and port 2 are chosen on tab
    ''' 0, it returns New Assignment(5, 2, type). If a block is chosen but no port, it returns
    ''' Nothing.
    ''' </summary>
    Public Function GetAssignment() As Assignment
        Dim newAssignment As Assignment
        If uiTabPages.SelectedIndex = 0 Then
            'Block I\O
            If _assignedBlock > 0 AndAlso _assignedPortNumber > 0 Then
                newAssignment = New Assignment(_assignedBlock, _assignedPortNumber, _assignedPortType)
            Else
                newAssignment = Nothing
            End If

        ElseIf uiTabPages.SelectedIndex = 1 Then
            'Constant
            newAssignment = New Assignment(uiHexValueControl.Assignment)
        Else
            newAssignment = Nothing
        End If
        Return newAssignment
    End Function

    ''' <summary>
    ''' Called whenever the tab changes, so it re-applies the stored state of the page that is now
    ''' showing.
    ''' </summary>
    Public Shadows Sub SetFocus()
        Select Case uiTabPages.SelectedIndex
            Case 0
                'Block I/O
                If _assignedBlock > 0 Then
                    ' Reselects the stored block and port, which also scrolls the port into view.
                    HighlightAssignment(_assignedBlock, _assignedPortNumber)
                Else
                    uiBlockList.Focus()
                End If
            Case 1
                'Constant
                uiHexValueControl.Initialize(_thisPort, _config, Nothing)
        End Select
    End Sub

#End Region

#Region " Private Methods "

    Private Sub Disable()
        uiBlockList.Enabled = False
        uiPortList.Enabled = False
        uiHexValueControl.Enabled = False
        uiPortsTab.Enabled = False
        uiParameterTab.Enabled = False
    End Sub

    Private Sub HelpDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        ' Unhooks the handler and drops the reference, so the next help click builds a new window.
        RemoveHandler _helpDialog.FormClosed, AddressOf HelpDialog_FormClosed
        _helpDialog = Nothing
    End Sub

    ''' <summary>
    ''' First throws if no block in the combo's list has this number, so the block must belong to
    ''' the configuration that is currently loaded.
    ''' </summary>
    Private Sub HighlightAssignment(ByVal blockNumber As Integer, ByVal portNumber As Integer)
        _assignedBlock = blockNumber
        _assignedPortNumber = portNumber
        'Select the block name in the Blocks combo.
        uiBlockList.SelectedItem = (From b In DirectCast(uiBlockList.DataSource, List(Of IBlock)) Where b.BlockNumber = blockNumber Select b).First()
        'Load the ports for this block.
        LoadPorts(blockNumber)
        'Select the assigned input port.   
        If uiPortList.Items.Count > 0 Then
            uiPortList.Focus()
            ' Tracks the item's position for EnsureVisible, because the loop walks the items
            ' rather than their indexes.
            Dim i As Integer = 0
            For Each item As ListViewItem In uiPortList.Items
                Dim p As BlockOutput = TryCast(item.Tag, BlockOutput)
                ' If no output matches portNumber, the first port that LoadPorts selected stays
                ' selected.
                If (p IsNot Nothing) AndAlso (p.IONumber = portNumber) Then
                    item.Selected = True
                    uiPortList.TopItem = item
                    uiPortList.EnsureVisible(i)
                    uiPortList.FocusedItem = item
                    Exit For
                End If
                i += 1
            Next
        Else
            uiBlockList.Focus()
        End If

    End Sub

    Private Sub LoadBlocks(ByVal config As ConfigType)
        ' Only blocks assigned in the configuration are listed, sorted by name; ValueMember makes
        ' SelectedValue return the BlockNumber used in uiBlockList_SelectionChangeCommitted.
        uiBlockList.DataSource = (From blk In _app.BlockList
                                    Where blk.get_IsAssigned(config)
                                    Order By blk.BlockName
                                    Select blk).ToList()
        uiBlockList.DisplayMember = "BlockName"
        uiBlockList.ValueMember = "BlockNumber"
        _config = config
    End Sub

    Private Sub LoadPorts(ByVal blockNumber As Integer)
        ' If the block is not found in this configuration, the port list is left as it is.
        Dim outputBlock As Block = _app.BlockList(_config).FindBlock(blockNumber)
        If outputBlock IsNot Nothing Then
            ' Outputs are ordered by IONumber, so outputs 3, 1 and 2 are listed as 1, 2 and 3.
            Dim sortedPorts As System.Collections.IEnumerable = (From port In outputBlock.OutputList Order By port.IONumber Select port).ToList()

            uiPortList.BeginUpdate()
            uiPortList.Items.Clear()
            For Each p As BlockOutput In sortedPorts
                If p IsNot Nothing Then
                    Dim newPort As New ListViewItem() With {.Text = p.ShortName}
                    newPort.Tag = p
                    ' The second column shows the user's description for this configuration,
                    ' falling back to EZName when that is empty.
                    Dim description As String = p.get_UserDescription(_config)
                    If String.IsNullOrEmpty(description) Then
                        'No user-defined description exists. Use the EZName
                        description = p.EZName
                    End If
                    Dim portDescription As New ListViewItem.ListViewSubItem With {.Text = description}
                    newPort.SubItems.Add(portDescription)
                    uiPortList.Items.Add(newPort)
                End If
            Next
            If uiPortList.Items.Count > 0 Then
                ' Selecting the first port makes it the default choice once a block is picked.
                uiPortList.Items(0).Selected = True
            End If
            uiPortList.EndUpdate()
        End If
    End Sub

    Private Sub LocalDispose()
        ' Closes out the help window that uiHelp_Click may have created.
        If _helpDialog IsNot Nothing Then
            _helpDialog.Dispose()
            _helpDialog = Nothing
        End If
    End Sub

    Private Sub ConfigureInputControl_Resize(ByVal sender As Object, ByVal e As EventArgs)
        'Adjust the column widths
        colPortName.Width = CInt(0.35 * uiPortList.ClientSize.Width)
        ' Splits the list width 35/65, so a client width of 400 gives columns of 140 and 260.
        colDescription.Width = CInt(0.65 * uiPortList.ClientSize.Width)
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user changes, not for the SelectedItem assignment in
    ''' HighlightAssignment, so programmatic highlighting does not reset the choice here.
    ''' </summary>
    Private Sub uiBlockList_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles uiBlockList.SelectionChangeCommitted
        ' The old block and port are cleared first, so an empty selection leaves nothing assigned.
        _assignedBlock = -1
        _assignedPortNumber = -1

        'Clear the port listview.
        uiPortList.Items.Clear()

        If Not String.IsNullOrEmpty(uiBlockList.SelectedItem.ToString()) Then
            'A block was selected.
            _assignedBlock = CInt(uiBlockList.SelectedValue)
            'Get the block's output ports.
            LoadPorts(_assignedBlock)
        End If
    End Sub

    Private _helpDialog As BlockHelpView
    Private Sub uiHelp_Click(sender As System.Object, e As EventArgs) Handles uiHelp.Click
        ' Help is available only after a block has been chosen.
        If _assignedBlock > 0 Then
            Dim selectedBlock As IBlock = _app.BlockList.GetBlock(_assignedBlock)
            If selectedBlock IsNot Nothing Then
                Dim args As New ShowBlockHelpEventArgs(selectedBlock.BlockName)
                RaiseEvent ShowBlockHelp(Me, args)
                If Not args.Cancel Then
                    ' One help window is reused across clicks until it is closed.
                    If _helpDialog Is Nothing Then
                        _helpDialog = New BlockHelpView
                        AddHandler _helpDialog.FormClosed, AddressOf HelpDialog_FormClosed
                    End If
                    _helpDialog.Show(Me, _app, selectedBlock.BlockName)

                    ' Places the window 20 pixels to the right of the control's right edge and
                    ' keeps its vertical position; a control at screen X 100 that is 300 wide puts
                    ' the window at X 420.
                    _helpDialog.SetDesktopLocation(Me.PointToScreen(System.Drawing.Point.Empty).X + Me.Width + 20, _helpDialog.Location.Y)
                End If
            End If
        End If
    End Sub
    Private Sub uiPortList_DoubleClick(sender As Object, e As EventArgs) Handles uiPortList.DoubleClick
        If Not _initializing Then
            'Raise the AssignmentSelected event
            RaiseEvent AssignmentSelected(GetAssignment())
        End If
    End Sub

    Private Sub uiPortList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiPortList.SelectedIndexChanged
        If uiPortList.SelectedItems.Count > 0 Then
            Dim output As BlockOutput = TryCast(uiPortList.SelectedItems(0).Tag, BlockOutput)
            If output IsNot Nothing Then
                ' The port number and type are stored even while initializing; only the event is
                ' suppressed.
                _assignedPortNumber = output.IONumber
                _assignedPortType = output.Type
                If Not _initializing Then
                    ' Raise the assignment changed event.
                    RaiseEvent AssignmentChanged(GetAssignment())
                End If
            End If
        End If
    End Sub

    Private Sub uiTabPages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiTabPages.SelectedIndexChanged
        ' Refocuses the new page only when the event comes from a TabControl.
        If TypeOf sender Is TabControl Then
            SetFocus()
        End If
    End Sub

    Private Sub uiTabPages_Selecting(sender As System.Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles uiTabPages.Selecting
        ' Stops the user from entering a tab that SelectAssignment disabled, unless the control is
        ' read-only.
        If Not e.TabPage.Enabled AndAlso Not IsReadOnly Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the port events, this one is not suppressed by _initializing.
    ''' </summary>
    Private Sub uiHexValueControl_ValueChanged() Handles uiHexValueControl.ValueChanged
        ' Raise the assignment changed event.
        RaiseEvent AssignmentChanged(GetAssignment())
    End Sub


#End Region
    Private _isReadOnly As Boolean = False
    <System.ComponentModel.Browsable(True), _
   System.ComponentModel.DefaultValue(False), _
   System.ComponentModel.Category("Basler Properties"), _
   System.ComponentModel.Description("Mark the control as ReadOnly")> _
    Public Property IsReadOnly() As Boolean
        Get

            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' Disables the combo, the port list and the whole tab control, and so the hex control
            ' on the Constant tab as well.
            _isReadOnly = value
            uiBlockList.Enabled = Not value
            uiPortList.Enabled = Not value
            uiTabPages.Enabled = Not value
        End Set
    End Property
    Private _showHeader As Boolean = True
    <System.ComponentModel.Browsable(True), _
System.ComponentModel.DefaultValue(False), _
System.ComponentModel.Category("Basler Properties"), _
System.ComponentModel.Description("Show/hide the Apply control on the Constant tab page")> _
    Public Property ShowApplyConstantControl() As Boolean
        Get
            ' SelectAssignment copies this flag to the hex control again each time it runs.
            Return _showApplyControl
        End Get
        Set(ByVal value As Boolean)
            _showApplyControl = value
            uiHexValueControl.ShowApplyControl = value
        End Set
    End Property
    Private _showApplyControl As Boolean = False


    Private _blockGroup As Integer = -1

End Class
