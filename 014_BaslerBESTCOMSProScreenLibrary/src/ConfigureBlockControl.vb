Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' Control that handles the ability to configure a block
''' </summary>
''' <remarks></remarks>
Public Class ConfigureBlockControl

#Region "TreeColumn Enumerations"
    ''' <summary>
    ''' These values are column indexes, so they must match the column order in the designer's
    ''' AddRange and the value order passed to AppendNode in LoadInputs.
    ''' </summary>
    Private Enum TreeColumn
        Name = 0
        Type = 1
        PortNumber = 2
        PortType = 3
    End Enum
#End Region

#Region "Private Members"
    ''' <summary>Public App that gives access to all framework level objects</summary>
    ''' <remarks></remarks>
    Private _app As IApplication

    ''' <summary>Active configuration</summary>
    ''' <remarks></remarks>
    Private _config As ConfigType

    ''' <summary>Name of the active block object being configured</summary>
    ''' <remarks></remarks>
    Private _blockName As String

    ''' <summary>List of input assignments for the active block being configured</summary>
    ''' <remarks></remarks>
    Private _assignments As New SortedList(Of String, Assignment)

    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.ConfigureBlockControl")
#End Region

#Region "Public Members"
    ''' <summary>Name of the active block object being configured</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property BlockName() As String
        Get
            Return _blockName
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call. 
        uiBlockName.Text = String.Empty
        ' Clears designer text until Initialize sets the block name.
        uiExBlockName.Text = String.Empty
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Initializes user control
    ''' </summary>
    ''' <param name="app">Public App that gives access to all framework level objects</param>
    ''' <param name="config">Active configuration</param>
    ''' <param name="blockName">Name of active block being configured</param>
    ''' <param name="assignments">List of all current configured assignments</param>
    ''' <param name="executionStrategy">Execution strategy to be configured</param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal app As IApplication, ByVal config As ConfigType, ByVal blockName As String, _
                          ByVal assignments() As KeyValuePair(Of String, Assignment), ByVal executionStrategy As ExecutionStrategyControl.ExecutionStrategy)

        ' Initialize clears _assignments, so it must run before the supplied pairs are added. A
        ' duplicate key makes SortedList.Add throw.
        Initialize(app, config, blockName)
        For Each pair In assignments
            _assignments.Add(pair.Key, pair.Value)
        Next

        ' Initialize already selected a node while the buffer was empty; selecting it again shows
        ' the supplied assignment for that input.
        If uiInputList.Selection.Count > 0 Then
            SelectInputNode(uiInputList.Selection(0))
        End If

        ' Loaded after the base Initialize so the supplied strategy replaces the one it loaded.
        uiExecutionStrategyControl.LoadExecutionStrategy(executionStrategy)
        ' The tab image comes from uiImageList, so 0 executions per cycle shows the warning image
        ' at index 0.
        uiExStrategyPage.ImageIndex = executionStrategy.ExecutionsPerCycle
    End Sub

    ''' <summary>
    ''' Initializes user control
    ''' </summary>
    ''' <param name="app">Public App that gives access to all framework level objects</param>
    ''' <param name="config">Active configuration</param>
    ''' <param name="blockName">Name of active block being configured</param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal app As IApplication, ByVal config As ConfigType, ByVal blockName As String)

        ' Assign public members
        _app = app
        _blockName = blockName
        _config = config

        ' Update banner
        uiBlockName.Text = _blockName
        uiExBlockName.Text = _blockName

        ' Only ever made visible here; nothing in this class hides the checkbox again.
        If _app.ProgramData.InDeveloperMode Then
            uiApplyToAll.Visible = True
            uiApplyToAll.Enabled = True
        End If

        ' Clear list of assignments
        _assignments.Clear()

        ' Initialize configuration control
        uiConfigureInputControl.Initialize(_app)

        ' Load inputs which populates the input tree list
        LoadInputs()

        ' Initializes executions per cycle control
        uiExecutionStrategyControl.Initialize(_app, _config, _blockName, False, True)
        ' The strategy tab is shown only when the block exists and its strategy can be edited in
        ' this configuration.
        Dim calculatorBlock As IBlock = _app.BlockList.GetBlock(_blockName)
        If calculatorBlock IsNot Nothing AndAlso calculatorBlock.IsExecutionStrategyEditable(config) Then
            uiExStrategyPage.ImageIndex = GetExecutionStrategy.ExecutionsPerCycle
            uiExStrategyPage.PageEnabled = True
            uiExStrategyPage.PageVisible = True
        Else
            uiExStrategyPage.PageEnabled = False
            uiExStrategyPage.PageVisible = False
        End If

        If uiInputList.Selection.Count > 0 Then
            SelectInputNode(uiInputList.Selection(0))
        End If

    End Sub

    ''' <summary>
    ''' Loads block inputs into tree node list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadInputs()

        ' Clear existing nodes
        uiInputList.ClearNodes()

        ' Load inputs
        Dim block As Block = _app.BlockList.GetBlock(_blockName)
        If block IsNot Nothing Then
            For Each dataField In block.get_InputList(True)
                ' Value order here must follow TreeColumn: Name, Type, PortNumber, PortType (by its first name).
                Dim newNode = uiInputList.AppendNode(New Object() {dataField.Name, dataField.FormattedDataType, _
                                               dataField.IONumber, AppConfigController.GetBlockIOTypeName(dataField.Type)}, -1)
                ' Convert.ToInt32(True) is 1, so an assigned input gets -1 (no state image) and an
                ' unassigned one gets 0, the warning image at index 0 of uiImageList.
                newNode.StateImageIndex = -Convert.ToInt32(dataField.IsAssigned(_config))
            Next
        End If

        ' With no inputs there is nothing to assign, so the input editor is hidden.
        If uiInputList.Nodes.Count = 0 Then
            uiConfigureInputControl.Enabled = False
            uiConfigureInputControl.Visible = False
        Else
            uiConfigureInputControl.Enabled = True
            uiConfigureInputControl.Visible = True
        End If

    End Sub

    Private Sub AddSelectedNodeToAssignments()
        ' Adds the previously selected input's command and description to the list
        If uiInputList.Selection.Count > 0 Then
            Dim nodeName As String = uiInputList.Selection(0)(CInt(TreeColumn.Name)).ToString()
            If UpdateAssignmentBuffer(nodeName) Then
                ' The warning icon is cleared only when the control returned an assignment.
                uiInputList.Selection(0).StateImageIndex = -1
                If uiApplyToAll.Checked Then
                    ApplyToAllAssignments()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads input data field in the configure input control
    ''' </summary>
    ''' <param name="node">Input node to be configured</param>
    ''' <remarks></remarks>
    Private Sub SelectInputNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim name As String = node(CInt(TreeColumn.Name)).ToString
        ' The port number column is used as the bitfield index.
        Dim bitfieldIndex As Integer = Convert.ToInt32(node.GetValue(CInt(TreeColumn.PortNumber)))
        Dim blockType As PortType = CType([Enum].Parse(GetType(PortType), node.GetValue(CInt(TreeColumn.PortType)).ToString()), PortType)
        If _assignments.ContainsKey(name) AndAlso (_assignments(name) IsNot Nothing) Then
            uiConfigureInputControl.SelectInput(uiBlockName.Text, bitfieldIndex, blockType, _config, _assignments(name))
        Else
            uiConfigureInputControl.SelectInput(uiBlockName.Text, bitfieldIndex, blockType, _config, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Updates assignment buffer
    ''' </summary>
    ''' <param name="inputName">Name of input to be mapped</param>
    ''' <remarks></remarks>
    Private Function UpdateAssignmentBuffer(ByVal inputName As String) As Boolean

        Dim selectedAssignment As Assignment = uiConfigureInputControl.GetAssignment()
        ' When GetAssignment returns Nothing, the buffer is left unchanged and False tells the
        ' caller not to clear the warning.
        If selectedAssignment IsNot Nothing Then
            If Not _assignments.ContainsKey(inputName) Then
                _assignments.Add(inputName, Nothing)
            End If

            _assignments(inputName) = selectedAssignment
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ApplyToAllAssignments()
        Dim currentAssignment As Assignment = uiConfigureInputControl.GetAssignment()
        ' goes through the tree of assignments and applies to all
        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In uiInputList.Nodes
            Dim name As String = node(CInt(TreeColumn.Name)).ToString

            ' Command inputs always take the assignment; Status inputs only take a Character
            ' assignment. Other port types are left unchanged.
            Select Case CType([Enum].Parse(GetType(PortType), node.GetValue(CInt(TreeColumn.PortType)).ToString()), PortType)
                Case PortType.Command
                    UpdateAssignmentBuffer(name)
                    node.StateImageIndex = -1
                Case PortType.Status
                    If currentAssignment.Type = AssignmentType.Character Then
                        UpdateAssignmentBuffer(name)
                        node.StateImageIndex = -1
                    End If

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Updates assignments for the configured block in the project
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CommitChanges()
        ' Buffers the edit of the input still selected, or it would not be written.
        AddSelectedNodeToAssignments()
        UpdateAssignments(_blockName, _assignments.ToArray)
        UpdateExecutionStrategy(_blockName, GetExecutionStrategy())
    End Sub

    ''' <summary>
    ''' Sets focus to the selected input node
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetFocus()
        If uiInputList.Selection.Count > 0 Then
            SelectInputNode(uiInputList.Selection(0))
        End If
    End Sub

    ''' <summary>
    ''' Updates assignments for the configured block in a specified project
    ''' </summary>
    ''' <param name="blockName">Name of the block being updated</param>
    ''' <param name="assignments"> List of assignments used to update the configured block in the project</param>
    ''' <remarks></remarks>
    Public Sub UpdateAssignments(ByVal blockName As String, ByVal assignments() As KeyValuePair(Of String, Assignment))
        Dim block As IBlock = _app.BlockList(_config).GetBlock(blockName)

        For Each entry In assignments
            Dim input As IBlockIO = block.GetInput(entry.Key)

            ' Inputs whose buffer entry is Nothing keep their existing assignment, and buffered
            ' names that are not inputs of this block are skipped.
            If entry.Value IsNot Nothing AndAlso input IsNot Nothing Then
                input.UpdateAssignment(entry.Value, _config, uiApplyToAll.Checked)
            End If

        Next
    End Sub

    Public Sub UpdateExecutionStrategy(ByVal blockName As String, ByVal strategy As ExecutionStrategyControl.ExecutionStrategy)
        ' Writes only when the user changed the strategy; 0 executions per cycle is never saved.
        If uiExecutionStrategyControl.IsDirty AndAlso (strategy.ExecutionsPerCycle <> 0) Then
            _app.BlockList(_config).GetBlock(blockName).SetExecutionsPerCycle(_config, strategy.ExecutionsPerCycle, strategy.ExecutionSlot)
        End If
    End Sub

    Public Sub AddBlock()
        ' Does nothing until Initialize has set a block name.
        If Not String.IsNullOrEmpty(_blockName) Then
            AddSelectedNodeToAssignments()
            Dim addedBlock As IBlock = _app.BlockList(_config).GetBlock(_blockName)
            For Each entry In _assignments
                Dim input As IBlockIO = addedBlock.GetInput(entry.Key)
                ' Buffered names that are not inputs of this block are skipped.
                If entry.Value IsNot Nothing AndAlso input IsNot Nothing Then
                    input.UpdateAssignment(entry.Value, _config, uiApplyToAll.Checked)
                End If
            Next
            UpdateExecutionStrategy(_blockName, GetExecutionStrategy())
            ' Set after the assignments and strategy have been written. An added block is shown on
            ' the diagram, also when no diagram is open to show it (Configurations > Add Block).
            addedBlock.set_IsAssigned(_config, True)
            addedBlock.set_Visible(_config, True)
        End If
    End Sub

    Public Function GetAssignments() As KeyValuePair(Of String, Assignment)()
        ' Same flush as CommitChanges, so the returned array includes the selected input's pending
        ' edit.
        AddSelectedNodeToAssignments()
        Return _assignments.ToArray
    End Function

    Public Function GetExecutionStrategy() As ExecutionStrategyControl.ExecutionStrategy
        Return uiExecutionStrategyControl.GetExecutionStrategy()
    End Function

#End Region

#Region "Private Event Handlers"

    Private Sub uiExecutionStrategyControl_StrategyChanged() Handles uiExecutionStrategyControl.StrategyChanged
        uiExStrategyPage.ImageIndex = uiExecutionStrategyControl.GetExecutionStrategy().ExecutionsPerCycle
    End Sub

    ''' <summary>
    ''' Runs after focus has moved, so the new node's buffered assignment, or Nothing, is loaded.
    ''' </summary>
    Private Sub uiInputList_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles uiInputList.AfterFocusNode
        SelectInputNode(e.Node)
    End Sub

    ''' <summary>
    ''' BeforeFocusNode fires while Selection still holds the old node, so pending edits are
    ''' buffered under the input being left.
    ''' </summary>
    Private Sub uiInputList_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles uiInputList.BeforeFocusNode
        AddSelectedNodeToAssignments()
    End Sub

    Private Sub ConfigureBlockControl_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ' Integer division, e.g. a width of 900 gives an input list panel of 300.
        Panel1.Width = Me.Width \ 3  ' Keep inputList at 1/3 of control
    End Sub

#End Region

End Class
