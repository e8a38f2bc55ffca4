' Shows the controller's pending attentions in a grid, one row per block, and lets the user save,
' cancel, clear or view each one through hyperlink cells that call the controller. Initialize must
' run first: it stores the app and controller and builds the DataTable keyed on block name.
' LoadAttentions later merges the controller's list into that table. Each row's save state is kept
' as an enum name string. UpdateBlockSaveState writes it, and CustomRowCellEdit reads it for every
' cell to choose the cell's editor. On closing, rows still saving are cancelled and the form waits
' for the jobs to end.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports DevExpress.XtraEditors.Controls
Imports DevEx = DevExpress.XtraGrid.Views

Friend Class AttentionsView
    Inherits BaseSettingsView

#Region "Private enums"

    ''' <summary>
    ''' States are stored in the table as their ToString names, and every comparison in this class
    ''' matches against those names. EventRunning marks a logger block that hides while it runs.
    ''' </summary>
    Friend Enum SaveStates
        Save
        Saving
        Canceling
        EventRunning
    End Enum

#End Region ' Private enums

#Region "Private constants"

    ''' <summary>
    ''' False makes the view column show an empty editor while a row is saving or cancelling.
    ''' </summary>
    Private Const SHOW_VIEW_WHILE_SAVING = False
    ''' <summary>
    ''' When True, Initialize makes the cancel column visible.
    ''' </summary>
    Private Const SHOW_CANCEL_COLUMN = True

#End Region ' Private constants

#Region "Constructor and initialization"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region ' Constructor and initialization

#Region "Private properties"

    Private _app As IApplication
    Private _controller As AttentionsViewController
    Private _dataTable As DataTable

    ''' <summary>
    ''' Block name of the focused grid row, used as the key by the hyperlink handlers.
    ''' </summary>
    Private ReadOnly Property FocusedBlock() As String
        Get
            FocusedBlock = uiGrid.GetFocusedRowCellValue(grdBlock).ToString()
        End Get
    End Property

#End Region ' Private properties

#Region "Overrides"

    Public Overrides Sub Initialize(controller As BESTCOMSPro.MainLibrary.BaseController)
        MyBase.Initialize(controller)

        _app = controller.App
        ' The controller must be an AttentionsViewController; otherwise _controller is Nothing and
        ' LoadAttentions and the link handlers fail.
        _controller = TryCast(controller, AttentionsViewController)

        If SHOW_CANCEL_COLUMN Then
            grdCancelAction.Visible = True
        End If

        ' The table is built before binding so the grid receives its columns.
        CreateAttentionsTable()
        uiData.DataSource = _dataTable
        uiBridgeWarningPanel.Visible = _app.Connection.IsBridgeConnect

    End Sub

#End Region ' Overrides

#Region "Protected methods"

    Private Sub CreateAttentionsTable()

        _dataTable = New DataTable() With _
        {
            .Locale = Threading.Thread.CurrentThread.CurrentUICulture
        }

        _dataTable.Columns.Add(grdBlock.FieldName)
        _dataTable.Columns.Add(grdTime.FieldName)
        _dataTable.Columns.Add(grdSaveAction.FieldName)
        _dataTable.Columns.Add(grdSaveState.FieldName)
        ' The key on the block column lets Rows.Find look rows up by block name. A block listed
        ' twice updates its one row instead of adding a second.
        _dataTable.PrimaryKey = New DataColumn() {_dataTable.Columns(grdBlock.FieldName)}

    End Sub

    '''<summary>Loads attention data into the grid. If other attentions already exist
    '''in the grid, old attentions will be updated and new attentions will be created. 
    '''Old attentions that no longer exist will be removed.</summary>
    Friend Sub LoadAttentions(isReadOnly As Boolean)

        Dim existingBlocks As New List(Of String)
        Using attentions As AttentionList = _controller.Attentions.List
            For Each attention As AttentionInfo In attentions
                Dim saveState As SaveStates = SaveStates.Save

                Dim currentBlock As IBlock = _app.BlockList.GetBlock(attention.BlockName)
                ' Only a logger block flagged HideWhenRunning that is currently running gets
                ' EventRunning; every other block stays Save.
                If TypeOf currentBlock Is ILoggerBlock AndAlso
                    CType(currentBlock, ILoggerBlock).HideWhenRunning AndAlso
                    CType(currentBlock, ILoggerBlock).IsRunning() Then
                    ' Accessing the member through the variable still yields the shared
                    ' EventRunning value.
                    saveState = saveState.EventRunning
                End If

                Dim attentionRow As DataRow = _dataTable.Rows.Find(attention.BlockName)
                If attentionRow Is Nothing Then
                    ' A new row always gets the Save title as its action text, even when its state
                    ' column is EventRunning.
                    _dataTable.Rows.Add(attention.BlockName, attention.Time, GetSaveStateTitle(SaveStates.Save), saveState.ToString)
                Else
                    ' Merge rules: an EventRunning row stays so until the logger stops, then gets
                    ' the new time and goes back to Save. A Saving row is left untouched so a
                    ' running save is not disturbed. Any other row gets the new time and may
                    ' switch to EventRunning.
                    Dim oldSaveState As String = attentionRow(grdSaveState.FieldName).ToString()

                    If oldSaveState = SaveStates.EventRunning.ToString Then
                        If saveState <> SaveStates.EventRunning Then
                            attentionRow(grdTime.FieldName) = attention.Time
                            attentionRow(grdSaveState.FieldName) = SaveStates.Save.ToString
                        End If
                    ElseIf oldSaveState <> SaveStates.Saving.ToString Then
                        If saveState = SaveStates.EventRunning Then
                            attentionRow(grdSaveState.FieldName) = saveState.ToString
                        End If
                        attentionRow(grdTime.FieldName) = attention.Time
                    End If
                End If

                ' Collected names decide which rows survive the pruning below.
                existingBlocks.Add(attention.BlockName)
            Next
        End Using

        ' remove existing but invalid attentions
        For Each row As DataRow In _dataTable.Select
            ' Select returns a snapshot array, so deleting inside the loop is allowed. Rows whose
            ' block the controller no longer reports are deleted.
            If Not existingBlocks.Contains(row(grdBlock.FieldName).ToString) Then
                row.Delete()
            End If
        Next

        existingBlocks.Clear()
        existingBlocks = Nothing

        ' The clear column is hidden for read-only use and is not shown again here.
        If isReadOnly Then
            grdClearAction.Visible = False
        End If

    End Sub

    '''<summary>Updates the data row corresponding to the specified block with
    '''the new save state.</summary>
    Friend Sub UpdateBlockSaveState(blockName As String, state As SaveStates)

        ' Unknown block names are ignored. BeginDataUpdate and EndDataUpdate group the two cell
        ' writes into one grid refresh.
        If _dataTable.Rows.Find(blockName) IsNot Nothing Then
            uiGrid.BeginDataUpdate()
            _dataTable.Rows.Find(blockName)(grdSaveAction.FieldName) = GetSaveStateTitle(state)
            _dataTable.Rows.Find(blockName)(grdSaveState.FieldName) = state.ToString
            uiGrid.EndDataUpdate()
        End If
    End Sub

    '''<summary>Updates the data row corresponding to the specified block with
    '''the new save state and custom message.</summary>
    Friend Sub UpdateBlockSaveState(blockName As String, state As SaveStates, message As String)
        ' Same as above, except the caller's message replaces the standard title in the action
        ' cell.
        If _dataTable.Rows.Find(blockName) IsNot Nothing Then
            uiGrid.BeginDataUpdate()
            _dataTable.Rows.Find(blockName)(grdSaveAction.FieldName) = message
            _dataTable.Rows.Find(blockName)(grdSaveState.FieldName) = state.ToString
            uiGrid.EndDataUpdate()
        End If
    End Sub

    '''<summary>Returns the display string for the specified save state.</summary>
    Private Function GetSaveStateTitle(state As SaveStates) As String

        ' EventRunning, and any state not matched below, gives an empty title.
        GetSaveStateTitle = String.Empty

        Select Case state
            Case SaveStates.Save
                ' Each title is looked up by a numeric string id with an English fallback.
                GetSaveStateTitle = MLString.ml_string(136, "Save")
            Case SaveStates.Saving
                GetSaveStateTitle = MLString.ml_string(1282, "Saving")
            Case SaveStates.Canceling
                GetSaveStateTitle = MLString.ml_string(1283, "Cancelling")
        End Select
    End Function

#End Region ' Protected methods

#Region "Event handlers (Non-Control)"

    Private Sub AttentionsView_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' Releases the table and drops references when the view is disposed.
        If _dataTable IsNot Nothing Then
            _dataTable.Clear()
            _dataTable.Dispose()
            _dataTable = Nothing
        End If

        _app = Nothing
        _controller = Nothing

    End Sub

    Private Sub AttentionsView_FormClosing(sender As Object, _
                                           e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Using Log.VerboseCall
            ' Each row still in Saving is cancelled, then the call blocks until the controller's
            ' jobs finish, so no job outlives the form. Rows already Canceling are not cancelled
            ' again.
            If _controller.AreSaveJobsRunning() Then
                For Each blockName As String In _dataTable.AsEnumerable.Where( _
                                              Function(row As DataRow) row.Field(Of String)(grdSaveState.FieldName) = SaveStates.Saving.ToString).Select( _
                                              Function(row As DataRow) row.Field(Of String)(grdBlock.FieldName))
                    _controller.CancelSave(blockName)
                Next
                _controller.WaitForJobsToFinish()
            End If
        End Using
    End Sub

#End Region ' Event handlers

#Region "Event handlers (Control)"

    Private Sub uiCancelHyperLink_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles uiCancelHyperLink.OpenLink
        _controller.CancelSave(FocusedBlock)
    End Sub

    Private Sub uiClearHyperLink_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles uiClearHyperLink.OpenLink
        _controller.ClearAttention(FocusedBlock)
    End Sub

    Private Sub uiGrid_CustomRowCellEdit(sender As Object, e As DevEx.Grid.CustomRowCellEditEventArgs) Handles uiGrid.CustomRowCellEdit

        ' Picks the editor for each cell from the row's state. For example, a Saving row shows a
        ' progress bar in the save column, a cancel link in the cancel column and nothing in the
        ' clear column. A Canceling row shows nothing in the cancel column.
        If CStr(uiGrid.GetRowCellValue(e.RowHandle, grdSaveState)) = SaveStates.Saving.ToString OrElse _
            CStr(uiGrid.GetRowCellValue(e.RowHandle, grdSaveState)) = SaveStates.Canceling.ToString Then
            Select Case e.Column.Name
                Case grdClearAction.Name
                    e.RepositoryItem = uiEmptyRepositoryItem
                Case grdSaveAction.Name
                    e.RepositoryItem = uiProgressBar
                Case grdCancelAction.Name
                    If CStr(uiGrid.GetRowCellValue(e.RowHandle, grdSaveState)) = SaveStates.Saving.ToString Then
                        e.RepositoryItem = uiCancelHyperLink
                    ElseIf CStr(uiGrid.GetRowCellValue(e.RowHandle, grdSaveState)) = SaveStates.Canceling.ToString Then
                        e.RepositoryItem = uiEmptyRepositoryItem
                    End If
                Case grdViewAction.Name
                    If SHOW_VIEW_WHILE_SAVING Then
                        e.RepositoryItem = uiViewHyperLink
                    Else
                        e.RepositoryItem = uiEmptyRepositoryItem
                    End If
                Case Else
            End Select
        ElseIf CStr(uiGrid.GetRowCellValue(e.RowHandle, grdSaveState)) = SaveStates.EventRunning.ToString Then
            ' Focus is moved off an EventRunning row so the link handlers, which act on the
            ' focused row, cannot target it.
            If uiGrid.FocusedRowHandle = e.RowHandle Then
                uiGrid.FocusedRowHandle = -1
            End If
            Select Case e.Column.Name
                Case grdClearAction.Name, _
                    grdCancelAction.Name, _
                    grdSaveAction.Name, _
                    grdViewAction.Name
                    e.RepositoryItem = uiEmptyRepositoryItem
                Case grdTime.Name
                    ' Blanks the stored time and shows a progress bar in its place. LoadAttentions
                    ' writes the time back once the logger stops.
                    uiGrid.SetRowCellValue(e.RowHandle, e.Column, String.Empty)
                    e.RepositoryItem = uiProgressBar
                Case Else
            End Select
        End If

    End Sub

    Private Sub uiSaveHyperLink_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles uiSaveHyperLink.OpenLink
        ' In test mode the link passes every block name in the table to StartTest instead of
        ' saving only the focused block.
        If Not _controller.TestMode Then
            _controller.SaveAttention(FocusedBlock)
        Else
            _controller.StartTest((From record In _dataTable.AsEnumerable Select record.Field(Of String)(grdBlock.FieldName)))
        End If
    End Sub

    Private Sub uiViewHyperLink_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles uiViewHyperLink.OpenLink
        ' Asks the controller to show the attention for the focused block.
        _controller.ViewAttention(FocusedBlock)
    End Sub

#End Region ' Event handlers (Control)

End Class
