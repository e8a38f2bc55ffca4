' A modal dialog that lets the user pick one block and either add it to a configuration or edit
' the assignments and execution strategy of blocks already assigned to it. ShowDialog stores the
' application, configuration and mode, fills the list through LoadBlocks, then shows the form.
' Picking a list item loads that block into the embedded configure-block control. In configure
' mode each selection change first saves the control's current block into two sorted lists keyed
' by block name, so edits survive switching blocks, and OK writes every saved entry back through
' the control.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Public Class AddBlockDialog

    Private _app As IApplication
    Private _config As ConfigType
    Private _mode As AddBlockMode
    ''' <summary>
    ''' Keyed by block name and filled only in ConfigureBlock mode, with the assignment pairs
    ''' captured from the control for each block the user visited.
    ''' </summary>
    Private _assignments As New SortedList(Of String, KeyValuePair(Of String, Assignment)())
    ''' <summary>
    ''' Uses the same keys as _assignments, because UpdateCollections removes and re-adds an entry
    ''' in both lists together.
    ''' </summary>
    Private _exStrategies As New SortedList(Of String, ExecutionStrategyControl.ExecutionStrategy)
    ''' <summary>
    ''' The last block picked in the list; in AddBlock mode it is the only name UpdatedBlocks
    ''' returns, and it stays Nothing if nothing was picked.
    ''' </summary>
    Private _selectedBlock As String
    Private _searchList As New AutoCompleteStringCollection

    ''' <summary>
    ''' Use this overload rather than the base ShowDialog, so that _app, _config and _mode are set
    ''' before LoadBlocks reads them.
    ''' </summary>
    Public Function ShowDialog(ByVal app As IApplication, ByVal config As ConfigType, mode As AddBlockMode) As DialogResult
        _app = app
        _config = config
        _mode = mode

        If _mode = AddBlockMode.AddBlock Then
            Me.Text = MLString.ml_string(986, "Add Block")
            Me.Label1.Text = MLString.ml_string(983, "Select the block you want to add to the File Configuration.")
        ElseIf _mode = AddBlockMode.ConfigureBlock Then
            Me.Text = MLString.ml_string(985, "Configure Blocks")
            Me.Label1.Text = MLString.ml_string(984, "Select the blocks you wish to configure and modify their contents.")
        End If

        'populate the block list
        LoadBlocks()

        ' Focus starts in the search box so the user can type a block name straight away.
        Me.ActiveControl = uiSearch

        'disable browser until a block is selected
        Me.uiConfigureBlockControl.Enabled = False

        'show the form
        Return MyBase.ShowDialog()
    End Function

#Region "Public Properties"
    ''' <summary>
    ''' In AddBlock mode this is one entry holding _selectedBlock. In configure mode it holds every
    ''' block visited, in sorted key order, whether or not its contents were changed.
    ''' </summary>
    Public ReadOnly Property UpdatedBlocks() As IEnumerable(Of String)
        Get
            Dim blocks As New List(Of String)

            If _mode = AddBlockMode.AddBlock Then
                blocks.Add(_selectedBlock)
            Else
                For Each assignmentList As KeyValuePair(Of String, KeyValuePair(Of String, Assignment)()) In _assignments
                    blocks.Add(assignmentList.Key)
                Next
            End If

            Return blocks
        End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Selects the first list item whose name starts with the search text, ignoring case; for
    ''' example "ab" matches "ABC" but not "XAB".
    ''' </summary>
    Private Sub CheckChangeSearchFocus()

        If uiSearch.Focused AndAlso Not String.IsNullOrEmpty(uiSearch.Text) Then
            For Each item As String In uiBlockList.Items
                If item.ToLower().StartsWith(uiSearch.Text.ToLower()) Then
                    uiBlockList.SelectedItem = item
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Add mode lists only unassigned blocks; configure mode lists assigned blocks whose
    ''' IsConfigured is False. The autocomplete source is built from the same items, so suggestions
    ''' only offer names that can be selected.
    ''' </summary>
    Private Sub LoadBlocks()
        'clear the block list
        uiBlockList.Items.Clear()

        'populate the list of blocks
        For Each currentBlock As Block In _app.BlockList
            If _mode = AddBlockMode.AddBlock Then
                'add only blocks not already in the file/settings group
                If currentBlock.get_IsAssigned(_config) = False Then
                    uiBlockList.Items.Add(currentBlock.BlockName)
                End If
            ElseIf _mode = AddBlockMode.ConfigureBlock Then
                'add only blocks in the file/settings group and that don't have a block browser already open
                If currentBlock.get_IsAssigned(_config) Then

                    If currentBlock.IsConfigured(_config) = False Then
                        uiBlockList.Items.Add(currentBlock.BlockName)
                    End If
                End If
            End If
        Next

        For Each searchBlock As String In uiBlockList.Items
            _searchList.Add(searchBlock)
        Next

        uiSearch.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        uiSearch.AutoCompleteSource = AutoCompleteSource.CustomSource
        uiSearch.AutoCompleteCustomSource = _searchList
    End Sub

    ''' <summary>
    ''' Updates the collections
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateCollections()
        'Check for valid block name 
        If Me.uiConfigureBlockControl.BlockName <> String.Empty Then
            ' SortedList.Add throws on a duplicate key, so any stored entry is removed first;
            ' revisiting a block then overwrites its earlier state with the control's latest.
            If _assignments.ContainsKey(Me.uiConfigureBlockControl.BlockName) Then
                'If the assignments exist, remove them
                _assignments.Remove(Me.uiConfigureBlockControl.BlockName)
            End If

            If _exStrategies.ContainsKey(Me.uiConfigureBlockControl.BlockName) Then
                'If the strategy exists, remove it
                _exStrategies.Remove(Me.uiConfigureBlockControl.BlockName)
            End If

            'get the assignments and add them
            Me.uiConfigureBlockControl.GetAssignments()
            ' Both lists receive the same key here, which keeps them in step.
            _assignments.Add(Me.uiConfigureBlockControl.BlockName, Me.uiConfigureBlockControl.GetAssignments)

            'get the execution strategy and add it
            _exStrategies.Add(Me.uiConfigureBlockControl.BlockName, Me.uiConfigureBlockControl.GetExecutionStrategy)
        End If

    End Sub

#End Region

#Region "Events"
    Private Sub AddBlockDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Sizes the form to 85% of the working area of its screen and then centres it; for example
        ' a 1920x1040 area gives 1632x884.
        SetBounds(0, 0, CInt(0.85 * Screen.GetWorkingArea(Me).Width), CInt(0.85 * Screen.GetWorkingArea(Me).Height), BoundsSpecified.Size)
        FormUtils.CenterInDesktop(Me)
    End Sub
    Private Sub uiBlockHelp_Click(sender As Object, e As EventArgs) Handles uiBlockHelp.Click
        _app.ProcessShellCommand(ShellCommands.Command.ShowMessagesWindow, Nothing)
    End Sub

    ''' <summary>
    ''' Only the first selected item is used.
    ''' </summary>
    Private Sub uiBlockList_SelectedValueChanged(sender As Object, e As EventArgs) Handles uiBlockList.SelectedValueChanged
        If uiBlockList.SelectedItems.Count > 0 Then
            _selectedBlock = uiBlockList.SelectedItems.Item(0).ToString


            ' In configure mode UpdateCollections runs before Initialize, so it captures the block
            ' still loaded in the control, which is the previous selection. Reinitializing with
            ' the stored values restores earlier edits when the user returns to a block.
            If _mode = AddBlockMode.AddBlock Then
                Me.uiConfigureBlockControl.Initialize(_app, _config, _selectedBlock)
            ElseIf _mode = AddBlockMode.ConfigureBlock Then
                'Update Assignments  
                UpdateCollections()

                'Check if it existed in collection
                If _assignments.ContainsKey(_selectedBlock) And _exStrategies.ContainsKey(_selectedBlock) Then
                    ' Both lists must hold the key before the stored values are passed back;
                    ' otherwise the block starts from its defaults.
                    Me.uiConfigureBlockControl.Initialize(_app, _config, _selectedBlock, _assignments(_selectedBlock), _exStrategies(_selectedBlock))
                Else
                    Me.uiConfigureBlockControl.Initialize(_app, _config, _selectedBlock)
                End If
            End If

            'enable browser 
            uiConfigureBlockControl.Enabled = True

            ' set focus to the block browser
            uiConfigureBlockControl.SetFocus()

            uiOK.Enabled = True
        Else
            ' With nothing selected, both the browser and OK are disabled.
            uiConfigureBlockControl.Enabled = False
            uiOK.Enabled = False
        End If

    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' The Cancel result becomes the return value of ShowDialog.
        DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub
    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click
        ' If OK fires while the search box still has focus and holds text, such as when Enter is
        ' pressed, the list only jumps to the matching block and the dialog stays open.
        If uiSearch.Focused AndAlso Not String.IsNullOrEmpty(uiSearch.Text) Then
            CheckChangeSearchFocus()
            Exit Sub
        End If

        If _mode = AddBlockMode.AddBlock Then
            'add the currently selected block
            uiConfigureBlockControl.AddBlock()
        ElseIf _mode = AddBlockMode.ConfigureBlock Then
            'update the assignments
            UpdateCollections()

            ' UpdateCollections has just saved the current block, so this loop covers it along
            ' with every block visited earlier.
            For Each assignmentList As KeyValuePair(Of String, KeyValuePair(Of String, Assignment)()) In _assignments
                uiConfigureBlockControl.UpdateAssignments(assignmentList.Key, assignmentList.Value)
            Next

            For Each exStrategy As KeyValuePair(Of String, ExecutionStrategyControl.ExecutionStrategy) In _exStrategies
                uiConfigureBlockControl.UpdateExecutionStrategy(exStrategy.Key, exStrategy.Value)
            Next
        End If

        ' Runs in both modes, after the block changes have been applied.
        _app.BlockList.UpdateStrategyTableIndexes(_config)


        'just hide the dialog to save state
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub uiSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles uiSearch.KeyDown
        ' Enter with text moves focus to the list, which raises LostFocus on the search box and
        ' selects the match.
        If Not String.IsNullOrEmpty(uiSearch.Text) AndAlso e.KeyCode = Keys.Enter Then
            uiBlockList.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same case-insensitive prefix match as CheckChangeSearchFocus, without the focus
    ''' test because focus is leaving the box.
    ''' </summary>
    Private Sub uiSearch_LostFocus(sender As Object, e As EventArgs) Handles uiSearch.LostFocus
        If Not String.IsNullOrEmpty(uiSearch.Text) Then
            For Each item As String In uiBlockList.Items
                If item.ToLower().StartsWith(uiSearch.Text.ToLower()) Then
                    uiBlockList.SelectedItem = item
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

End Class
