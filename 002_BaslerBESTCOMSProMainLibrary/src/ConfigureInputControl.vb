Imports System.ComponentModel
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

''' <summary>
''' A user control which allows the user to assign an input. It is populated with a drop down list
''' of blocks and a list of ports based on what block the user selects from the list. Alternatively,
''' the user can choose to assign the input to a constant value so the UI will change to display the
''' value entry user controls. Alternatively, you can call <see cref="SelectInput"/> to highlight
''' the current assignment and display the ports associated with that assignment's block.
''' </summary>
''' <tags>release_4.0 bestcomspro sel_tab dff_ctrl maps_tab dragdrop</tags>
Public Class ConfigureInputControl


#Region " Constructor "

    ''' <summary>
    ''' Create a new <see cref="ConfigureInputControl"/>. You must call <see cref="Initialize(IApplication)"/> 
    ''' before calling <see cref="SelectInput(IBlockIO, ConfigType, Assignment)"/>.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Initialize controls.
        Me.uiBlockName.Text = String.Empty
        Me.uiInputName.Text = String.Empty
        Me.uiDataType.Text = String.Empty
    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' This event is raised to indicate that the user has changed the assignment. This can happen when
    ''' the user either highlights a new output in the ports list, or if the assignment is canceled in the constant assignment
    ''' mode.
    ''' </summary>
    ''' <param name="newAssignment">The new assignment which should be made: either a new block output assignment
    ''' or a value assignment. The value will be Nothing if the user clicks Cancel while in constant assignment mode.
    ''' </param>
    Public Event AssignmentChanged(newAssignment As Assignment)

    ''' <summary>
    ''' This event is raised to indicate that the user initiated an assignment using drag and drop.
    ''' </summary>
    ''' <param name="newAssignment">The assignment</param>
    Public Event AssignmentSelected(newAssignment As Assignment)

    ''' <summary>
    ''' This event is raised after the user clicks on the Help button if a block is selected in the
    ''' window. 
    ''' </summary>
    ''' <remarks>
    ''' If the event handler (normally it is IAppPage) sets the Cancel member of <paramref name="e"/>
    ''' to True, then this class will ignore the help request and not launch the Help dialog. This allows
    ''' the event handler to implement its own help, if desired.
    ''' </remarks>
    Public Event ShowBlockHelp(sender As Object, e As ShowBlockHelpEventArgs)
#End Region

#Region " Properties "
    ''' <summary>
    ''' Indicates whether this is read-only
    ''' </summary>
    ''' <returns>True if read-only; false if not</returns>
    <Browsable(True), DefaultValue(False)>
    <Category("Basler Properties"), Description("Mark the control as ReadOnly")>
    Public Property IsReadOnly As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(value As Boolean)

            _isReadOnly = value
            'This property sets the readonly property of the control and disables all editing options
            uiBlockList.Enabled = Not value
            uiPortList.Enabled = Not value
            uiTabPages.Enabled = Not value
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether to show the header which shows the current point on catalog being edited.
    ''' </summary>
    ''' <returns>True is the header should be visible; false if not</returns>
    <Browsable(True), DefaultValue(True)>
    <Category("Basler Properties"), Description("Show/hide the header")>
    Public Property ShowHeader As Boolean
        Get
            Return _showHeader
        End Get
        Set(value As Boolean)
            _showHeader = value

            ' Note that this property has a boolean "IS" which IS collapsed, 
            ' so we get the opposite value from ShowHeader
            SplitContainer1.Panel1Collapsed = Not value
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether to show the Apply control on the Constant Value tab page
    ''' </summary>
    <Browsable(True), DefaultValue(False)>
    <Category("Basler Properties"), Description("Show/hide the Apply control on the Constant tab page")>
    Public Property ShowApplyConstantControl As Boolean
        Get
            Return _showApplyControl
        End Get
        Set(value As Boolean)
            _showApplyControl = value

            'This property can be used to set the ShowApplyControl property of the constant value control
            uiHexValueControl.ShowApplyControl = value
        End Set
    End Property
#End Region

#Region "Members"
    Private _app As IApplication
    ''' <summary>
    ''' -1 is a sentinel so that the first SelectInput call with a real config type reloads the
    ''' block list. Initialize(app) passes the same -1.
    ''' </summary>
    Private _config As ConfigType = ConfigType.NA
    Private _thisPort As IBlockIO
    Private _assignedBlock As String
    Private _assignedPortNumber As Integer
    Private _assignedPortType As PortType
    Private _initializing As Boolean = False
    Private _isReadOnly As Boolean = False
    Private _showHeader As Boolean = True
    Private _showApplyControl As Boolean = False
    Private _blockGroup As Integer = -1
    Private _helpDialog As BlockHelpView
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.ConfigureInputControl")
#End Region

    ''' <summary>
    ''' Initialize this control to the specified Application. This creates a "SEL 27" style selection
    ''' control with two tabs: blocks and constants. You can switch between the two tabs by clicking.
    ''' The current block / output assignment will change with the ccTool "Selected FlexLogic output".
    ''' </summary>
    ''' <param name="app">An initialized, valid application</param>
    Public Sub Initialize(app As IApplication)
        Me.Initialize(app, ConfigType.NA)
    End Sub

    ''' <summary>
    ''' Initialize this control to the specified Application. This creates a "SEL 27" style selection
    ''' control with two tabs: blocks and constants. You can switch between the two tabs by clicking.
    ''' The current block / output assignment will change with the ccTool "Selected FlexLogic output".
    ''' </summary>
    ''' <param name="app">An initialized, valid application</param>
    ''' <param name="config">The config type for the new port lists.</param>
    Public Sub Initialize(app As IApplication, config As ConfigType)
        Me._app = app
        ' LoadBlocks sets _config as its last step, so later SelectInput calls compare against
        ' this config.
        LoadBlocks(config)
    End Sub

    ''' <summary>
    ''' Gets the assignment currently selected by the user, either a block output or a constant value.
    ''' </summary>
    ''' <returns>The output selected by the user as an assignment</returns>
    Public Function GetAssignment() As Assignment
        'Validating selected tab
        Dim selectedAssignment As Assignment
        ' Index 0 is the ports tab and index 1 is the constant tab. Any other index, including -1
        ' when no tab is selected, yields Nothing.
        If uiTabPages.SelectedIndex = 0 Then

            If Not String.IsNullOrEmpty(_assignedBlock) Then
                ' Port numbers are 1-based. The -1 set when a block is picked without a port makes
                ' this return Nothing.
                If _assignedPortNumber > 0 Then
                    selectedAssignment = New Assignment(_assignedBlock, _assignedPortNumber, _assignedPortType)
                Else
                    selectedAssignment = Nothing
                End If
            Else
                selectedAssignment = Nothing
            End If
        ElseIf uiTabPages.SelectedIndex = 1 Then
            selectedAssignment = New Assignment(uiHexValueControl.Assignment)
        Else
            selectedAssignment = Nothing
        End If

        'Returning selected assignment
        Return selectedAssignment
    End Function

    ''' <summary>
    ''' Highlights the current assignment in the ports list on the currently selected block and switches 
    ''' the ports list to that block. The current block / output assignment will change with 
    ''' the ccTool "Selected FlexLogic output".
    ''' </summary>
    ''' <param name="blockName">The block name to be selected. This block is automatically expanded.</param>
    ''' <param name="portNumber">The 1-based port number of the port on the input.</param>
    ''' <param name="portType">Indicates whether this is an Input or Output</param>
    ''' <param name="config">The config type of the element whose input is to be selected.</param>
    ''' <param name="newAssignment">The new assignment being calculated. This should be
    ''' Nothing unless it is being called from a new drag and drop operation.</param>
    Public Sub SelectInput(blockName As String, portNumber As Integer, portType As PortType, config As ConfigType, Optional newAssignment As Assignment = Nothing)

        ' If the new configType does not match, update the lists:
        If config <> Me._config Then
            LoadBlocks(config)
        End If
        ' This uses Me._config rather than config because LoadBlocks has just set Me._config, so
        ' both hold the same value here.
        Dim block As IBlock = Me._app.BlockList(Me._config).GetBlock(blockName)

        If block IsNot Nothing Then

            'Block for the input
            Dim portFromBlock As IBlockIO = Nothing

            ' Input and Switch are both looked up as inputs. Any other type leaves portFromBlock
            ' Nothing, and the overload below then skips all UI updates.
            Select Case portType
                Case PortType.Input, PortType.Switch
                    'Input
                    portFromBlock = block.GetInput(portNumber)
                Case PortType.Output
                    'Output
                    portFromBlock = block.GetOutput(portNumber)
            End Select

            'Select the input
            SelectInput(portFromBlock, config, newAssignment)
        End If
    End Sub

    ''' <summary>
    ''' Highlight the current assignment in the ports list on the currently selected block and switches
    ''' the ports list to that block. The current block / output assignment will change with
    ''' the ccTool "Selected FlexLogic output".
    ''' </summary>
    ''' <param name="port">The IBlockIO (block input) object</param>
    ''' <param name="config">The config type of the element whose input is to be selected.</param>
    ''' <param name="newAssignment">The new assignment being calculated. This should be
    ''' Nothing unless it is being called from a new drag and drop operation.</param>
    ''' <remarks>
    ''' Warning: If newAssignment is provided, this class permits its Destination object to be of type IBlockIO
    ''' rather than IPoint. If the user drops the input on another port, the drop handler must check to see if the Destination
    ''' supports IPoint and do nothing (cancel the drag and drop) if it doesn't.  
    ''' </remarks>
    ''' <tags>release_4.0 bestcomspro sel_tab dff_ctrl dragdrop</tags>
    Public Sub SelectInput(port As IBlockIO, config As ConfigType, Optional newAssignment As Assignment = Nothing)

        ' While this is True, the port list and constant value handlers do not raise
        ' AssignmentChanged or AssignmentSelected for the selections made below. It is reset at
        ' the end of this method, whether or not a port is given.
        _initializing = True

        Me._thisPort = port

        ' If the new configType does not match, update the lists:
        If config <> Me._config Then
            LoadBlocks(config)
        End If

        If port IsNot Nothing Then
            Me.uiBlockName.Text = port.ParentBlock.BlockName
            Me.uiInputName.Text = port.ShortName
            Me.uiDataType.Text = port.FormattedDataType

            If Not port.IsVisible Then

                'If the port is invisible, add the text " Invisible"
                Me.uiDataType.Text &= MLString.ml_string(333, " Invisible")
            End If

            ResizeHeader()

            ' Every call re-enables these, undoing a Disable() left over from a previous port.
            ' uiTabPages.Enabled, which IsReadOnly sets, is not touched here.
            Me.uiPortsTab.Enabled = True
            Me.uiParameterTab.Enabled = True
            Me.uiBlockList.Enabled = True
            Me.uiPortList.Enabled = True
            Me.uiHexValueControl.Enabled = True
            ' This reapplies the stored ShowApplyConstantControl value, since Initialize calls
            ' below may reset the hex control.
            Me.uiHexValueControl.ShowApplyControl = _showApplyControl

            'OTT-853 Added code in constant assignment tab of assign control to disable for warning state
            Dim IsBlock_ListEnabled As Boolean = True

            'Add the logic to disable this if the device is not in operating (online) state
            If (Me._config = ConfigType.Online) Then
                'This is the block assignment UI being used within an operate tool
                'The Online blockList can only be manipulated when the device is in "Stopped", Warning or "paused" mode
                Select Case (Me._app.DeviceState.State).ToString()
                    ' The state is compared by enum name. Only warning, paused and stopped leave
                    ' the other tab usable in online mode.
                    Case DeviceState.warning.ToString(), DeviceState.paused.ToString(), DeviceState.stopped.ToString()
                        'Change to JSS-102 As a BESTCOMS user, in online mode, I should not get block assignment options
                        IsBlock_ListEnabled = True
                    Case Else
                        IsBlock_ListEnabled = False
                End Select
                'Change to JSS-102 As a BESTCOMS user, in online mode, I should not get block assignment options
            End If

            ' For an Output port or a block input (Input, which the engine links to another block's
            ' output), the shown tab follows the assignment: a block output opens the ports tab and a
            ' constant opens the constant tab. An explicit newAssignment from drag
            ' and drop takes precedence over the stored one.
            Select Case port.Type
                Case PortType.Output, PortType.Input
                    If newAssignment IsNot Nothing Then
                        If (newAssignment.Type = AssignmentType.BlockOutput) Then
                            'Block port
                            uiTabPages.SelectedIndex = 0
                            HighlightAssignment(newAssignment.BlockName, newAssignment.PortNumber)
                            'Warning state
                            uiTabPages.TabPages(1).Enabled = IsBlock_ListEnabled 'OTT-853
                        ElseIf (newAssignment.Type = AssignmentType.Value) Then
                            'Constant value
                            uiTabPages.SelectedIndex = 1
                            uiHexValueControl.Initialize(port, config, newAssignment)
                            'Warning state
                            uiTabPages.TabPages(0).Enabled = IsBlock_ListEnabled 'OTT-853
                            uiAssignmentValue.Text = String.Format(MLString.ml_string(334, "Constant: {0}"), newAssignment.StringValue)
                        End If
                    Else
                        If (port.get_Assignment(config).Type = AssignmentType.BlockOutput) Then
                            'Assignment is a block - show the block tab page
                            uiTabPages.SelectedIndex = 0
                            HighlightAssignment(port.Assignment.BlockName, port.Assignment.PortNumber)
                            'Warning state
                            uiTabPages.TabPages(1).Enabled = IsBlock_ListEnabled 'OTT-853
                        ElseIf (port.get_Assignment(config).Type = AssignmentType.Value) Then
                            'Assignment is a constant - show the constants tab page
                            uiTabPages.SelectedIndex = 1
                            uiHexValueControl.Initialize(port, config)
                            'Warning state
                            uiTabPages.TabPages(0).Enabled = IsBlock_ListEnabled 'OTT-853
                            uiAssignmentValue.Text = String.Format(MLString.ml_string(334, "Constant: {0}"), port.Assignment.Value.StringValue)
                        Else
                            'Not assigned
                            _assignedBlock = String.Empty
                            ' This clears the typed text as well as the selection, so an
                            ' unassigned port starts with an empty block box.
                            uiBlockList.Text = String.Empty
                            uiPortList.Items.Clear()

                            uiHexValueControl.Initialize(port, config)
                            uiTabPages.SelectedIndex = 0

                            'Instead of final character arrows are required.
                            uiBlockList.Focus()
                        End If
                    End If
                Case Else 'Switch / parameter (Settable)
                    'Outputs OTT-611 client side - Settings Sent to device ability to assign constants.
                    uiTabPages.SelectedIndex = 1
                    uiPortsTab.Enabled = False

                    If newAssignment IsNot Nothing Then
                        'Selection was canceled from drag and drop menu
                        uiHexValueControl.Initialize(port, config, newAssignment)
                    Else
                        ' Both branches make the same call; the hex control chooses the default
                        ' when there is no constant.
                        If (port.get_Assignment(Me._config).Type = AssignmentType.Value) Then
                            'Assignment is a constant - show the constants tab page
                            'Highlight the assigned value. If there was no assignment, it the 
                            'HexValueControl will choose a reasonable default.
                            uiHexValueControl.Initialize(port, config)
                        Else
                            'Not assigned or connected to Output
                            uiHexValueControl.Initialize(port, config)
                        End If
                    End If
            End Select

            lblReadOnly.Visible = False
            lblStateRestrictions.Visible = False
            If Me._config = ConfigType.Online Then
                ' Only in online mode does a security level below 3 lock an Output port completely
                ' and show the read-only label. Other cases fall through to the state restriction
                ' label.
                If Me._app.SecurityLevel < 3 AndAlso port.Type = PortType.Output Then
                    Disable()
                    lblReadOnly.Visible = True
                    'Added logic to disable the port list if the device is not in operating (online) state
                Else
                    ' The state label is hidden above and only made visible again here.
                    If IsBlock_ListEnabled = False Then
                        lblStateRestrictions.Visible = True
                    End If
                End If
            End If

            ' In read-only mode the tabs are hidden and only the uiAssignmentValue summary is
            ' shown. This text is filled in by HighlightAssignment or by the constant branches
            ' above.
            If Not _isReadOnly Then
                Me.uiTabPages.Visible = True
                Me.uiAssignmentGroup.Visible = False
            Else
                Me.uiTabPages.Visible = False
                Me.uiAssignmentGroup.Visible = True
            End If

        End If 'else no port is selected
        _initializing = False
    End Sub


    ''' <summary>
    ''' Set focus on the highlighted assignment in the ports list on the currently selected block and 
    ''' switch the ports list to that block. The current block / output assignment will change with
    ''' the ccTool "Selected FlexLogic output".
    ''' </summary>
    ''' <remarks>
    ''' The difference between Focus() and SelectInput() is that SetFocus() will highlight the block and
    ''' port but it won't mark the point or instruct the ccTool to show the assigned input.
    ''' </remarks>
    Public Sub SetFocus()
        Select Case Me.uiTabPages.SelectedIndex
            Case 0
                If Not String.IsNullOrEmpty(_assignedBlock) Then
                    HighlightAssignment(_assignedBlock, _assignedPortNumber)
                Else
                    uiBlockList.Focus()
                End If
            Case 1
                ' No assignment is passed here, unlike the drag-and-drop path of SelectInput.
                Me.uiHexValueControl.Initialize(_thisPort, _config, Nothing)
        End Select


    End Sub

    Private Sub Disable()
        uiBlockList.Enabled = False
        uiPortList.Enabled = False
        uiHexValueControl.Enabled = False
        uiPortsTab.Enabled = False
        uiParameterTab.Enabled = False
    End Sub

    ''' <summary>
    ''' Clear the "help dialog" variable when the help dialog closes
    ''' </summary>
    ''' <param name="sender">Who called this function.</param>
    ''' <param name="e">Details about the event.</param>
    Private Sub HelpDialog_FormClosed(sender As Object, e As FormClosedEventArgs)
        'Disabling event for form close
        RemoveHandler _helpDialog.FormClosed, New FormClosedEventHandler(AddressOf HelpDialog_FormClosed)

        'Clearing out help dialog
        _helpDialog = Nothing
    End Sub


    ''' <summary>
    ''' The fields are set first, but the block-list event below overwrites the port number with -1.
    ''' The port list selection events then set it back, so its final value comes from whichever
    ''' item ends up selected.
    ''' </summary>
    Private Sub HighlightAssignment(blockName As String, portNumber As Integer)
        _assignedBlock = blockName
        _assignedPortNumber = portNumber


        ' Setting SelectedItem raises uiBlockList_SelectedIndexChanged when the index changes.
        ' That handler sets _assignedPortNumber to -1 and fills the port list itself, which is why
        ' the list is cleared and reloaded just below rather than appended to.
        uiBlockList.SelectedItem = blockName
        uiBlockList.Text = blockName
        uiPortList.Items.Clear()

        LoadPorts(_assignedBlock)


        ' If the block has no outputs, focus returns to the block list so another block can be
        ' chosen.
        If uiPortList.Items.Count > 0 Then

            'Focusing on the port which is the current assignment
            uiPortList.Focus()

            'Finding the required index
            Dim currentIndex As Integer = 0

            ' The first item is already selected by LoadPorts, and MultiSelect is off, so
            ' selecting the match replaces it. If no output has this number, the first output
            ' stays selected and its number stays in _assignedPortNumber.
            For Each selectedPort As ListViewItem In uiPortList.Items

                'Getting the port object from the item
                Dim selectedPortObj As BlockOutput = TryCast(selectedPort.Tag, BlockOutput)

                'Checking whether it is null
                If selectedPortObj IsNot Nothing AndAlso selectedPortObj.IONumber = portNumber Then
                    'It is the highlighted item
                    selectedPort.Selected = True

                    'Bringing it into view by scrolling
                    uiPortList.TopItem = selectedPort
                    ' currentIndex tracks the item's position for EnsureVisible.
                    uiPortList.EnsureVisible(currentIndex)

                    'Focusing on the highlighted item
                    uiPortList.FocusedItem = selectedPort

                    'Change to To-Do 451 [OTT-481] Client Side: Networking Tab--Ethernet Fiber Port 2--The option type value is displayed instead of description 
                    uiAssignmentValue.Text = String.Format(MLString.ml_string(335, "Output: {0}"), selectedPortObj.Name)
                    ' The description is appended in single quotes. For example, name OUT1 with
                    ' description Trip gives "Output: OUT1 'Trip'" with the fallback format.
                    If Not String.IsNullOrEmpty(selectedPortObj.get_UserDescription(Me._config)) Then
                        uiAssignmentValue.Text &= $" '{selectedPortObj.get_UserDescription(Me._config)}'"
                    End If


                    'Change completed for To-Do 451 [OTT-481] 

                    'Breaking after the required item has been found
                    Exit For
                End If

                'Incrementing the current index
                currentIndex = currentIndex + 1
            Next
        Else
            'Instead of final character arrows are required.
            uiBlockList.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Populates the list of blocks in the combo box from all the blocks in the
    ''' device. The Outputs and Control groups, plus any other group without outputs, are filtered out.
    ''' </summary>
    ''' <param name="config">The config type for the list of blocks</param>
    Private Sub LoadBlocks(config As ConfigType)
        'Clearing all the items
        uiBlockList.Items.Clear()

        ' Nothing entries in the block list are skipped. Sorted is set after AddRange, which sorts
        ' the items already added.
        uiBlockList.Items.AddRange((From blk As IBlock In _app.BlockList(config)
                                 Where blk IsNot Nothing
                                    Select blk.BlockName).ToArray())

        'Sorting the block names
        uiBlockList.Sorted = True


        'Setting the current config
        Me._config = config
    End Sub

    ''' <summary>
    ''' Populates the list of ports for the selected block. Only outputs may be assigned to points.
    ''' </summary>
    ''' <param name="blockName">The block</param>
    Private Sub LoadPorts(blockName As String)
        ' FindBlock results that are not a Block leave the port list empty. Only outputs are
        ' listed, since only outputs can be assigned.
        Dim selectedBlock As Block = TryCast(_app.BlockList(Me._config).FindBlock(blockName), Block)

        If selectedBlock IsNot Nothing Then

            ' This suppresses redraws while the items are added. It is paired with EndUpdate
            ' below.
            uiPortList.BeginUpdate()

            For Each output As BlockOutput In selectedBlock.OutputList
                If output IsNot Nothing Then
                    'Building the new ListViewItem
                    Dim newPortItem As New ListViewItem() With {.Text = output.ShortName,
                                                                .Tag = output}
                    'Adding the description
                    'To-Do 451 [OTT-481] Client Side: Networking Tab--Ethernet Fiber Port 2--The option type value is displayed instead of description
                    Dim newPortDescription As New ListViewItem.ListViewSubItem() With {.Text = output.get_UserDescription(_config)}
                    newPortItem.SubItems.Add(newPortDescription)

                    'Setting the text from the object
                    uiPortList.Items.Add(newPortItem)
                End If
            Next

            'To-Do 451 [OTT-481] Client Side: Networking Tab--Ethernet Fiber Port 2--The option type value is displayed instead of description
            'Setting first item to be selected
            If uiPortList.Items.Count > 0 Then
                ' Selecting the first item raises uiPortList_SelectedIndexChanged, which sets
                ' _assignedPortNumber to that output. Unless _initializing is set, it also raises
                ' AssignmentChanged, so picking a block in the combo box immediately yields an
                ' assignment to its first output.
                uiPortList.Items(0).Selected = True
            End If

            uiPortList.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Performs the clean up tasks
    ''' </summary>
    Private Sub LocalDispose()
        'Disposing help dialog
        If _helpDialog IsNot Nothing Then
            _helpDialog.Dispose()
            _helpDialog = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Changes the height of the header enough to show all the text if the ShowHeader property is true.
    ''' </summary>
    Private Sub ResizeHeader()
        If Not ShowHeader Then
            Return
        End If
    End Sub

    Private Sub ConfigureInputControl_Resize(sender As Object, e As EventArgs) Handles uiPortList.Resize
        'Setting the sizes
        colPortName.Width = CInt(0.35 * uiPortList.ClientSize.Width)
        ' This is a 35/65 split of the client width. For example, 400 pixels gives 140 and 260.
        colPortDescription.Width = CInt(0.65 * uiPortList.ClientSize.Width)
    End Sub

    Private Sub uiBlockList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiBlockList.SelectedIndexChanged
        'Clearing the selection
        _assignedBlock = String.Empty
        ' -1 keeps GetAssignment returning Nothing until a port is chosen in the newly selected
        ' block.
        _assignedPortNumber = -1

        'Clearing all the ports
        uiPortList.Items.Clear()

        'Populating the block points
        If uiBlockList.SelectedItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(uiBlockList.SelectedItem.ToString()) Then
            'A block is selected, emptying the port list and setting the input number to -1
            _assignedBlock = uiBlockList.SelectedItem.ToString()
            LoadPorts(_assignedBlock)
        End If
    End Sub

    'D - 59169 added code to link Help file from ConfigureInputControl
    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        ' Help needs a block; with none selected the click does nothing.
        If Not String.IsNullOrEmpty(_assignedBlock) Then

            Dim ea As New ShowBlockHelpEventArgs(_assignedBlock)
            RaiseEvent ShowBlockHelp(Me, ea)
            ' A handler that sets Cancel supplies its own help, and no dialog is created or shown.
            If ea.Cancel Then Return

            'We are passing the current library and block name so that we can show the help
            'for the block 
            'We are creating only one help dialog once so we dont create multiple windows

            If _helpDialog Is Nothing Then
                _helpDialog = New BlockHelpView()

                'Adding the handler for the form closing event
                AddHandler _helpDialog.FormClosed, AddressOf HelpDialog_FormClosed
            End If

            _helpDialog.Show(Me, _app, _assignedBlock)
            ' This places the dialog 20 pixels right of the control's right edge and keeps its
            ' current Y. For example, X 100 and width 300 give 420.
            _helpDialog.SetDesktopLocation(Me.PointToScreen(System.Drawing.Point.Empty).X + Me.Width + 20, _helpDialog.Location.Y)
        End If

    End Sub

    ''' <summary>
    ''' Change the selected BlockInput when the user clicks on a new block input.
    ''' </summary>
    ''' <param name="sender">Who called this function.</param>
    ''' <param name="e">Details about the event.</param>
    Private Sub uiPortList_DoubleClick(sender As Object, e As EventArgs) Handles uiPortList.DoubleClick
        If uiPortList.SelectedItems.Count > 0 Then
            Dim blockOutputPort As BlockOutput = TryCast(uiPortList.SelectedItems(0).Tag, BlockOutput)
            If blockOutputPort IsNot Nothing Then
                ' A double click confirms the port and raises AssignmentSelected, the
                ' drag-and-drop path, instead of AssignmentChanged.
                _assignedPortNumber = blockOutputPort.IONumber
                _assignedPortType = blockOutputPort.Type

                If Not _initializing Then
                    RaiseEvent AssignmentSelected(GetAssignment())
                End If
            End If
        End If
    End Sub

    Private Sub uiPortList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiPortList.SelectedIndexChanged
        If (uiPortList.SelectedItems.Count > 0) Then

            Dim blockOutputPort As BlockOutput = TryCast(uiPortList.SelectedItems(0).Tag, BlockOutput)
            If blockOutputPort IsNot Nothing Then
                _assignedPortNumber = blockOutputPort.IONumber
                _assignedPortType = blockOutputPort.Type

                If Not _initializing Then
                    RaiseEvent AssignmentChanged(GetAssignment())
                End If
            End If

        End If
    End Sub

    Private Sub uiTabPages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiTabPages.SelectedIndexChanged

        'This method sets focus to the output number
        If (TypeOf sender Is TabControl) Then
            ' Switching tabs re-runs SetFocus. On the ports tab this re-highlights the stored
            ' assignment, and with _initializing False the port selection raises
            ' AssignmentChanged.
            Me.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Disallow unselecting the tab if the tab is disabled.
    ''' </summary>
    ''' <param name="sender">Who called this function.</param>
    ''' <param name="e">Details about the event.</param>
    Private Sub uiTabPages_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles uiTabPages.Selecting
        ' In read-only mode the whole tab control is disabled anyway, so the cancel is applied
        ' only when editing is allowed.
        If Not e.TabPage.Enabled AndAlso Not IsReadOnly Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' This is raised on every value change, except those caused by Initialize calls during
    ''' SelectInput.
    ''' </summary>
    Private Sub uiHexValueControl_ValueChanged() Handles uiHexValueControl.ValueChanged
        If Not _initializing Then
            RaiseEvent AssignmentChanged(Me.GetAssignment)
        End If
    End Sub
End Class
