' Supplies the helper, highlighting and printing members of the application-configuration view,
' which shows blocks in a master grid and their inputs, outputs and parameters in detail grids.
' CreateDetailView builds the detail GridView from the IOColumns enum, with its attribute deciding
' visibility and editing. The assignment and description updaters read the model through the
' controller's ACTUtils, write into the focused row, then stamp LastEditTime and refresh the
' headers. HighlightCell and SetFindGridBackgroundColor share _highlightedCells. Generate pauses
' grid and RAM refresh, refreshes the data synchronously, expands the details and builds the
' document, then restores the earlier state in Finally.
Imports System.ComponentModel
Imports System.Threading
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.Constants
Imports Basler.BESTCOMSPro.ScreenLibrary.DockIcons
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.DevExpressHelpers
Imports Basler.ConfigSettings
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Displays the Application Configuration. Provides a view like a regular group, but also provides a view
''' similar to the gateway view for assigning inputs. This is the only view that displays BlockIOs and
''' Assignments so this view is expected to work with the I/O names and descriptions and assignments.
''' </summary>
Partial Public Class AppConfigView
    Inherits BaseSettingsView
    Implements IPrintable

#Region "Members"


#Region "Grid Colors"
#End Region

#End Region

#Region "Controls"

#End Region

#Region "Properties"

    Public Property CancelToken As CancellationToken Implements IPrintable.CancelToken

#End Region

#Region "Additional Methods"

    ''' <summary>
    ''' Adds event handlers to the vertical and horizontal scroll bars to allow busy loop panning during mouse over.
    ''' </summary>
    Private Sub RegisterScrollBarHandlers(Optional removeOnly As Boolean = False)
        ' Only direct children of uiData are examined. Each handler is removed before it is added,
        ' so repeated calls leave exactly one subscription per bar, and removeOnly = True just
        ' detaches them; removing a handler that was never attached does nothing.
        For Each ctrl As Control In uiData.Controls
            If TypeOf ctrl Is DevExpress.XtraEditors.VScrollBar Then
                RemoveHandler DirectCast(ctrl, DevExpress.XtraEditors.VScrollBar).MouseDown, AddressOf BarMouseDown
                RemoveHandler DirectCast(ctrl, DevExpress.XtraEditors.VScrollBar).MouseUp, AddressOf BarMouseUp
                If Not removeOnly Then
                    AddHandler DirectCast(ctrl, DevExpress.XtraEditors.VScrollBar).MouseDown, AddressOf BarMouseDown
                    AddHandler DirectCast(ctrl, DevExpress.XtraEditors.VScrollBar).MouseUp, AddressOf BarMouseUp
                End If
            ElseIf TypeOf ctrl Is DevExpress.XtraEditors.HScrollBar Then
                ' The horizontal bar gets the same remove-then-add treatment as the vertical bar
                ' above.
                RemoveHandler DirectCast(ctrl, DevExpress.XtraEditors.HScrollBar).MouseDown, AddressOf BarMouseDown
                RemoveHandler DirectCast(ctrl, DevExpress.XtraEditors.HScrollBar).MouseUp, AddressOf BarMouseUp
                If Not removeOnly Then
                    AddHandler DirectCast(ctrl, DevExpress.XtraEditors.HScrollBar).MouseDown, AddressOf BarMouseDown
                    AddHandler DirectCast(ctrl, DevExpress.XtraEditors.HScrollBar).MouseUp, AddressOf BarMouseUp
                End If
            End If
        Next
    End Sub

    Private Sub SetGenericBackgroundColor(e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        ' A cell gets the editable colour only when both the whole view is editable and its column
        ' allows editing; a read-only column in an editable view still gets NON_EDITABLE_COLOR.
        If IsEditable AndAlso e.Column.OptionsColumn.AllowEdit Then
            e.Appearance.BackColor = EDITABLE_COLOR
        Else
            e.Appearance.BackColor = NON_EDITABLE_COLOR
        End If
    End Sub

    ''' <summary>
    ''' Sets the background color of a cell using the specified parameters in _highlightedCells.
    ''' </summary>
    Public Sub SetFindGridBackgroundColor(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        Dim view As GridView = TryCast(sender, GridView)
        ' The key is built exactly as HighlightCell builds it (view name, row handle, column
        ' absolute index). Tuple compares by value, so a freshly created tuple matches the stored
        ' one. Cells that don't match keep whatever colour was already applied.
        If view IsNot Nothing AndAlso _highlightedCells IsNot Nothing AndAlso _
            _highlightedCells.Contains(New Tuple(Of String, Integer, Integer)(view.Name, e.RowHandle, e.Column.AbsoluteIndex)) Then
            e.Appearance.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Set RadioButton selection to the current reference column.
    ''' </summary>
    ''' <remarks>
    ''' A side-effect is that the current RadionButton's CheckChanged handler is executed.
    ''' </remarks>
    Private Sub SelectReferenceColumn()
        Dim referenceColumnValue = _controller.ReferenceColumn
        ' The radio order does not follow the enum order: LongFlashAsgnName selects index 0,
        ' LongRamAsgnName selects index 2, and any other value, including the file column, falls
        ' through to index 1.
        Select Case referenceColumnValue
            Case AppConfigController.IOColumns.LongRamAsgnName
                rgInput.SelectedIndex = 2
            Case AppConfigController.IOColumns.LongFlashAsgnName
                rgInput.SelectedIndex = 0
            Case Else
                rgInput.SelectedIndex = 1
        End Select
    End Sub

    ''' <summary>
    ''' Shows the AssignInputDialog form
    ''' </summary>
    ''' <param name="config">Configuration which the displayed Input will be set</param>
    ''' <remarks>
    ''' Uses ConfigType to ensure the correct ConfigType is used when showing the form.
    ''' 
    ''' The design of AssignInputDialog is that it is designed to edit focused in the BESTCOMSView,
    ''' and so the fields and to update based on whatever we want to the view to display.
    ''' </remarks>
    Private Sub ShowAssignInputDialog(config As ConfigType)
        ' The focused view must be a detail GridView whose focused row holds block name, port type
        ' and port number cells; the port type text is converted through GetBlockIOType for the
        ' dialog.
        Dim view As GridView = TryCast(uiData.FocusedView, GridView)
        Dim blockName = view.GetFocusedRowCellValue(AppConfigController.IOColumns.Main_Block_Name.ToString).ToString
        Dim portType = AppConfigController.GetBlockIOType(view.GetFocusedRowCellValue(AppConfigController.IOColumns.PortType.ToString).ToString)
        Dim portNumber As Integer = CInt(view.GetFocusedRowCellValue(AppConfigController.IOColumns.PortNumber.ToString))

        Using dialog As New AssignInputDialog
            dialog.ShowDialog(Me, _controller.App, blockName, portNumber, portType, config)
        End Using

        ' The row is rewritten from the model after the dialog closes however it was closed,
        ' because the dialog's result is never examined; an unchanged assignment simply writes the
        ' same names back.
        UpdateFocusedAssignment(view, blockName, portNumber, portType.ToString, config)
    End Sub

    Private Function GetRamRefreshMode() As RamRefreshModes
        Dim mode As RamRefreshModes
        ' With the button group visible, its SelectedIndex is cast straight to RamRefreshModes, so
        ' the button order must match the enum's numeric values.
        If uiRamRefreshBtns.Visible Then
            mode = CType(uiRamRefreshBtns.SelectedIndex, RamRefreshModes)
        Else
            ' Without the buttons, the two checkboxes are combined: neither gives None, one gives
            ' Full or Selected, and both give Full Or Selected, which matches neither single
            ' value.
            Dim checkedModes As RamRefreshModes = RamRefreshModes.None
            If uichkFullRefresh.Checked Then
                checkedModes = RamRefreshModes.Full
            End If
            If uichkSelectedRefresh.Checked Then
                checkedModes = checkedModes Or RamRefreshModes.Selected
            End If
            mode = checkedModes
        End If
        Return mode
    End Function

    Private Sub EnableGridRefresh()
        ' The local flag makes this a one-time switch: the controller is told only on the first
        ' call, and nothing in this method ever sets it back to False.
        If Not _allowGridRefresh Then
            _controller.AllowGridRefresh = True
            _allowGridRefresh = True
        End If
    End Sub

    Private Sub ClearAllDetailViewSelections()
        ' Walks every master data row by handle from 0 to DataRowCount - 1; with no rows the loop
        ' body never runs.
        For masterRowHandle As Integer = 0 To uiDataGridView.DataRowCount - 1
            ClearDetailViewSelections(masterRowHandle)
        Next
    End Sub

    Private Sub ClearDetailViewSelections(masterRowHandle As Integer)
        ' A row without a block name is skipped entirely. Otherwise the controller's selected
        ' values for that block are cleared, and so is the selection in every detail view that
        ' currently exists for the row; relations with no GridView instance are skipped by the
        ' TryCast check.
        Dim blockName As Object = uiDataGridView.GetRowCellValue(masterRowHandle, AppConfigController.MainColumns.Block_Name.ToString)
        If blockName IsNot Nothing Then
            _controller.ClearSelectedValues(blockName.ToString)
            For relationIndex As Integer = 0 To uiDataGridView.GetRelationCount(masterRowHandle) - 1
                Dim detailView As GridView = TryCast(uiDataGridView.GetDetailView(masterRowHandle, relationIndex), GridView)
                If detailView IsNot Nothing Then
                    detailView.ClearSelection()
                End If
            Next
        End If
    End Sub

    Private Sub UpdateInputOutputNames(detailView As GridView)
        ' RAM, Flash and File input columns are each pointed at their own short/long name pair, so
        ' one checkbox controls the name length for all three configurations.
        UpdateInputOutputName(detailView, AppConfigController.IOColumns.RAM_Input, AppConfigController.IOColumns.ShortRamAsgnName, AppConfigController.IOColumns.LongRamAsgnName)
        UpdateInputOutputName(detailView, AppConfigController.IOColumns.Flash_Input, AppConfigController.IOColumns.ShortFlashAsgnName, AppConfigController.IOColumns.LongFlashAsgnName)
        UpdateInputOutputName(detailView, AppConfigController.IOColumns.File_Input, AppConfigController.IOColumns.ShortFileAsgnName, AppConfigController.IOColumns.LongFileAsgnName)
    End Sub

    Private Sub UpdateInputOutputName(detailView As GridView, displayColumn As AppConfigController.IOColumns, shortColumn As AppConfigController.IOColumns, longColumn As AppConfigController.IOColumns)
        ' The display column is unbound and its expression simply names a source column, so
        ' toggling chkFullInputOutputNames swaps between long and short names without copying any
        ' data. The column must already exist, as CreateDetailView adds one for every IOColumns
        ' value.
        With detailView.Columns(displayColumn.ToString)
            .UnboundType = DevExpress.Data.UnboundColumnType.String
            If chkFullInputOutputNames.Checked Then
                .UnboundExpression = longColumn.ToString
            Else
                .UnboundExpression = shortColumn.ToString
            End If
        End With
    End Sub

    ''' <summary>
    ''' Updates the user specified name based on the provided configuration and grid view field names using the assignment, or I/O name of assignment source.
    ''' </summary>
    ''' <param name="view">The focused gridview</param>
    ''' <param name="blockName">The focused block name</param>
    ''' <param name="portNumber">The focused port number</param>
    ''' <param name="portType">The focused port type</param>
    ''' <param name="config">The configuration type being updated</param>
    Private Sub UpdateFocusedAssignment(view As GridView, blockName As String, portNumber As Integer, portType As String, config As ConfigType)
        'Set field names to update
        Dim shortField As String = String.Empty
        Dim longField As String = String.Empty
        ' Each configuration writes its own short/long field pair; a ConfigType other than these
        ' three leaves both field names empty.
        Select Case config
            Case ConfigType.Ram
                shortField = AppConfigController.IOColumns.ShortRamAsgnName.ToString
                longField = AppConfigController.IOColumns.LongRamAsgnName.ToString
            Case ConfigType.Flash
                shortField = AppConfigController.IOColumns.ShortFlashAsgnName.ToString
                longField = AppConfigController.IOColumns.LongFlashAsgnName.ToString
            Case ConfigType.File
                shortField = AppConfigController.IOColumns.ShortFileAsgnName.ToString
                longField = AppConfigController.IOColumns.LongFileAsgnName.ToString
        End Select

        Dim bio As IBlockIO = Nothing

        ' The comparison is lowercased, so "Parameter" and "parameter" both match. Only parameters
        ' and inputs are looked up here, since those are the ports that carry an assignment.
        Select Case portType.ToLower
            Case "parameter"
                bio = _controller.ACTUtils.GetParameter(blockName, portNumber)

            Case "input"
                bio = _controller.ACTUtils.GetInput(blockName, portNumber)
        End Select

        Dim assign As Assignment = bio.get_Assignment(config)

        ' A constant writes its text into both the short and long fields. An output assignment
        ' resolves the source output by the assignment's block name and port number and copies
        ' that output's short and full names. Any other assignment type leaves the row unchanged.
        Select Case assign.Type
            Case AssignmentType.Constant
                view.GetFocusedDataRow().Item(shortField) = assign.StringValue
                view.GetFocusedDataRow().Item(longField) = assign.StringValue

            Case AssignmentType.Output
                Dim sourceBio As IBlockIO = TryCast(_controller.ACTUtils.GetOutput(assign.BlockName, assign.PortNumber), BlockIO)
                view.GetFocusedDataRow().Item(shortField) = sourceBio.ShortName
                view.GetFocusedDataRow().Item(longField) = sourceBio.Name
        End Select

        'Have the view re-evaluate ways to display its content.
        view.RefreshData()

        ' Stamping the edit time and refreshing the headers are the same closing steps
        ' UpdateFocusedDescription performs, so both kinds of edit are reported alike.
        _controller.LastEditTime = DateTime.Now
        _controller.RefreshGridHeaders()
    End Sub

    ''' <summary>
    ''' Updates the user specified name based on the provided configuration and grid view field names using imported or user-specified description.
    ''' </summary>
    ''' <param name="view">The focused gridview.</param>
    ''' <param name="blockName">The focused block name.</param>
    ''' <param name="config">The configuration type being updated.</param>
    ''' <param name="portNumber">The focused port number.</param>
    ''' <param name="portType">The focused port type.</param>
    Private Sub UpdateFocusedDescription(view As GridView, blockName As String, config As ConfigType, Optional portNumber As Integer = -1, Optional portType As String = "")
        'Set field names to update
        Dim descr As String = String.Empty
        ' The user description column is picked per configuration from the MainColumns names; an
        ' unlisted ConfigType leaves descr empty.
        Select Case config
            Case ConfigType.Ram
                descr = AppConfigController.MainColumns.RAM_User_Description.ToString
            Case ConfigType.Flash
                descr = AppConfigController.MainColumns.Flash_User_Description.ToString
            Case ConfigType.File
                descr = AppConfigController.MainColumns.File_User_Description.ToString
        End Select

        Dim newDescr = String.Empty

        ' The default empty portType means the row is a block, so the block's own description is
        ' used. Parameter, input and output rows read from their port instead. Any other type
        ' keeps newDescr empty, and that empty string is what gets written.
        Select Case portType.ToLower
            Case String.Empty
                newDescr = _controller.ACTUtils.GetBlock(blockName).get_UserDescription(config)

            Case "parameter"
                newDescr = _controller.ACTUtils.GetParameter(blockName, portNumber).get_UserDescription(config)

            Case "input"
                newDescr = _controller.ACTUtils.GetInput(blockName, portNumber).get_UserDescription(config)

            Case "output"
                newDescr = _controller.ACTUtils.GetOutput(blockName, portNumber).get_UserDescription(config)
        End Select

        view.SetFocusedRowCellValue(descr, newDescr)

        _controller.LastEditTime = DateTime.Now
        _controller.RefreshGridHeaders()
    End Sub

    ''' <summary>
    ''' Create the detail view
    ''' </summary>
    Private Sub CreateDetailView()
        ' Focused, selected and hidden-selection rows all use a green fore colour, so a selected
        ' I/O row looks the same whether or not the grid has focus.
        uiDetailGridView = New GridView() With {.ActiveFilterEnabled = False}

        uiDetailGridView.Appearance.FocusedRow.ForeColor = Color.Green
        uiDetailGridView.Appearance.FocusedRow.Options.UseForeColor = True
        uiDetailGridView.Appearance.HeaderPanel.Options.UseTextOptions = True
        uiDetailGridView.Appearance.HeaderPanel.TextOptions.Trimming = DevExpress.Utils.Trimming.None
        uiDetailGridView.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        uiDetailGridView.Appearance.HideSelectionRow.ForeColor = Color.Green
        uiDetailGridView.Appearance.HideSelectionRow.Options.UseForeColor = True
        uiDetailGridView.Appearance.SelectedRow.ForeColor = Color.Green
        uiDetailGridView.Appearance.SelectedRow.Options.UseForeColor = True
        uiDetailGridView.ColumnPanelRowHeight = -1
        ' Attaching the view to uiData makes it the pattern view that the master rows' detail
        ' grids are built from.
        uiDetailGridView.GridControl = uiData
        uiDetailGridView.OptionsView.GroupFooterShowMode = GroupFooterShowMode.Hidden

        ' Rows come only from the block's I/O, so adding and deleting are disabled. Editors open
        ' on the first mouse down rather than needing a second click.
        uiDetailGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        uiDetailGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        uiDetailGridView.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown

        ' Moving, filtering, grouping, sorting and quick-hiding are all disabled, so the column
        ' order and visibility stay exactly as built below.
        uiDetailGridView.OptionsCustomization.AllowColumnMoving = False
        uiDetailGridView.OptionsCustomization.AllowFilter = False
        uiDetailGridView.OptionsCustomization.AllowGroup = False
        uiDetailGridView.OptionsCustomization.AllowQuickHideColumns = False
        uiDetailGridView.OptionsCustomization.AllowSort = False

        uiDetailGridView.OptionsMenu.EnableColumnMenu = False
        uiDetailGridView.OptionsMenu.EnableFooterMenu = False
        uiDetailGridView.OptionsMenu.EnableGroupPanelMenu = False
        uiDetailGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        uiDetailGridView.OptionsMenu.ShowGroupSortSummaryItems = False

        ' PrintDetails makes detail grids appear in the printed report, which Generate depends on
        ' when it expands every master row.
        uiDetailGridView.OptionsPrint.AutoWidth = False
        uiDetailGridView.OptionsPrint.PrintDetails = True

        uiDetailGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        ' Multi-select is what lets several I/O rows be selected at once;
        ' ClearDetailViewSelections clears that selection.
        uiDetailGridView.OptionsSelection.MultiSelect = True

        uiDetailGridView.OptionsView.ColumnAutoWidth = False
        uiDetailGridView.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
        uiDetailGridView.OptionsView.ShowGroupPanel = False
        uiDetailGridView.OptionsView.ShowIndicator = False

        'Create Columns
        For Each column As AppConfigController.IOColumns In [Enum].GetValues(GetType(AppConfigController.IOColumns))
            ' Each IOColumns value becomes a column with VisibleIndex equal to its numeric value.
            ' A column with the attribute starts hidden. AlwaysHideColumn keeps it out of the
            ' customization form and skips the edit settings; otherwise it is editable unless
            ' IsReadOnly is set. Columns(column) treats the enum as a position, which finds the
            ' column just added only while the enum values run consecutively from zero.
            Dim cAttr As AppCfgColumnAttribute = Attribute.GetCustomAttribute(GetType(AppConfigController.IOColumns).GetField(column.ToString), GetType(AppCfgColumnAttribute))
            uiDetailGridView.Columns.AddField(column.ToString).VisibleIndex = column
            If cAttr IsNot Nothing Then
                uiDetailGridView.Columns(column.ToString).Visible = False
                uiDetailGridView.Columns(column.ToString).OptionsColumn.ShowInCustomizationForm = Not cAttr.AlwaysHideColumn
                If Not cAttr.AlwaysHideColumn Then
                    uiDetailGridView.Columns(column).OptionsColumn.AllowEdit = Not cAttr.IsReadOnly
                    uiDetailGridView.Columns(column).OptionsColumn.ReadOnly = cAttr.IsReadOnly
                End If
            End If
        Next

        ' These fixed positions (5, 2, 8 and 12) depend on the IOColumns order: reordering the
        ' enum moves the repositories onto other columns. The assignment editors on 8 and 12 are
        ' attached only when the view is editable.
        uiDetailGridView.Columns(5).ColumnEdit = uiUserDefsRepository

        uiDetailGridView.Columns(2).ShowButtonMode = ShowButtonModeEnum.ShowAlways
        If IsEditable Then
            uiDetailGridView.Columns(8).ColumnEdit = uiAssignmentEditRepository
            uiDetailGridView.Columns(8).ShowButtonMode = ShowButtonModeEnum.ShowAlways
            uiDetailGridView.Columns(12).ColumnEdit = uiAssignmentEditRepository
            uiDetailGridView.Columns(12).ShowButtonMode = ShowButtonModeEnum.ShowAlways
        End If

        'Resize columns if they are too wide
        For Each column As AppConfigController.IOColumns In [Enum].GetValues(GetType(AppConfigController.IOColumns))
            ' Caps every column at DETAIL_MAX_COLUMN_WIDTH; narrower columns keep their width.
            If uiDetailGridView.Columns(column).Width > DETAIL_MAX_COLUMN_WIDTH Then uiDetailGridView.Columns(column).Width = DETAIL_MAX_COLUMN_WIDTH
        Next

        'Create a new AutoHeight Helper
        uiDetailGridViewHelper = New AutoHeightHelper(uiDetailGridView)
        ' The helper is stored in a field, so it stays alive as long as the view does, and it lets
        ' the column header panel grow to fit its captions.
        uiDetailGridViewHelper.EnableColumnPanelAutoHeight()
    End Sub

    ''' <summary>
    ''' Builds a two-line caption for the three strategy columns: the localized title, a newline,
    ''' then the configuration name in parentheses. For example, RAMConfigName "Default" gives "RAM
    ''' Strategy" over "(Default)", and a Nothing name gives "()". Any other column, or a Nothing
    ''' column, returns String.Empty.
    ''' </summary>
    Private Function GetSpecialCaptionMaster(column As DevExpress.XtraGrid.Columns.GridColumn) As String
        Dim special As String = String.Empty
        If column IsNot Nothing Then
            Select Case column.FieldName
                Case AppConfigController.MainColumns.File_Input.ToString
                    special = MLString.ml_string(1269, "File Strategy")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.FileConfigName IsNot Nothing, _app.FileConfigName, String.Empty))

                Case AppConfigController.MainColumns.Flash_Input.ToString
                    special = MLString.ml_string(1268, "Flash Strategy")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.FlashConfigName IsNot Nothing, _app.FlashConfigName, String.Empty))

                Case AppConfigController.MainColumns.RAM_Input.ToString
                    special = MLString.ml_string(1267, "RAM Strategy")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.RAMConfigName IsNot Nothing, _app.RAMConfigName, String.Empty))
            End Select
        End If
        Return special
    End Function

    ''' <summary>
    ''' Works like GetSpecialCaptionMaster, but for the detail grid's RAM, Flash and File input
    ''' columns, with input captions in place of strategy captions.
    ''' </summary>
    Private Function GetSpecialCaptionDetail(column As DevExpress.XtraGrid.Columns.GridColumn) As String
        Dim special As String = String.Empty
        If column IsNot Nothing Then
            Select Case column.FieldName
                Case AppConfigController.IOColumns.File_Input.ToString
                    special = MLString.ml_string(1275, "File Input")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.FileConfigName IsNot Nothing, _app.FileConfigName, String.Empty))

                Case AppConfigController.IOColumns.Flash_Input.ToString
                    special = MLString.ml_string(1278, "Flash Input")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.FlashConfigName IsNot Nothing, _app.FlashConfigName, String.Empty))

                Case AppConfigController.IOColumns.RAM_Input.ToString
                    special = MLString.ml_string(1276, "RAM Input")
                    special &= String.Format("{0}({1})", Environment.NewLine, IIf(_app.RAMConfigName IsNot Nothing, _app.RAMConfigName, String.Empty))
            End Select
        End If
        Return special
    End Function

#End Region

#Region "Internal Methods"

    ''' <summary>
    ''' Clears all highlights for this view, regardless of master or detail grid
    ''' </summary>
    Friend Sub ClearHighlights()
        ' Highlights disappear only when the grids next restyle their cells, because nothing here
        ' forces a repaint.
        _highlightedCells.Clear()
    End Sub

    ''' <summary>
    ''' Highlights a cell in the grid using the specified parameters
    ''' </summary>
    Friend Sub HighlightCell(gridView As GridView, rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn)
        ' Moves the focus to the cell first, then records the key that SetFindGridBackgroundColor
        ' looks for, so the cell turns yellow on its next style pass. Earlier highlights stay
        ' until ClearHighlights is called.
        gridView.FocusedRowHandle = rowHandle
        gridView.FocusedColumn = column
        gridView.Focus()
        _highlightedCells.Add(New Tuple(Of String, Integer, Integer)(gridView.Name, rowHandle, column.AbsoluteIndex))
    End Sub

#End Region

#Region "IPrintable"

    Public Sub Generate(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.Generate
        Using MyBase.Log.VerboseCall()
            ' The expanded blocks are captured before anything changes, so Finally can put the
            ' user's expansion back after ExpandAllDetailGrids has opened everything.
            Dim expandedBlocks As String = GetExpandedBlocks()
            Dim refreshMode As RamRefreshModes = RamRefreshModes.None
            Try
                ' IsPrinting and the disabled grid refresh keep the data fixed while the report is
                ' assembled; both are reset in Finally.
                _app.IsPrinting = True
                _controller.AllowGridRefresh = False
                RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.InProgress, .Message = MLString.ml_string(1329, "Printing Application Configuration View")})
                refreshMode = RamRefreshMode
                ' Live RAM refresh is switched off while the document is built, so values
                ' cannot change between rows of the report. The same mode is reattached when
                ' printing ends.
                If refreshMode = RamRefreshModes.Full OrElse refreshMode = RamRefreshModes.Selected Then
                    AttachRamRefreshUpdates(RamRefreshModes.None)
                End If
                ' Start is called on the returned task, so the controller must hand back a task
                ' that has not been started, because starting a running task throws. Wait then
                ' blocks until the grid data is current.
                Dim refreshTask As Task = _controller.RefreshGridAsyncNoCancellation()
                refreshTask.Start()
                refreshTask.Wait()
                If chkPrintAllRows.Checked Then
                    ExpandAllDetailGrids()
                End If
                ' uiData itself is the printed component, so the report reflects the grid's
                ' current expansion and columns.
                link.Component = uiData
                link.CreateDocument()
            Catch ex As Exception
                ' A failure is logged and reported as Failed, but no success progress event is
                ' raised from this method.
                MyBase.Log.Error(ex)
                Dim message As String = MLString.ml_string(1330, "An error occurred generating the Application Configuration report.")
                RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.Failed, .Message = message})
            Finally
                ' Cleanup runs even after a failure. If an exception came before refreshMode was
                ' read it is still None and nothing is reattached, and AllowGridRefresh is set to
                ' True whatever it was before.
                _app.IsPrinting = False
                ExpandSelectedBlocks(expandedBlocks)
                If refreshMode = RamRefreshModes.Full OrElse refreshMode = RamRefreshModes.Selected Then
                    AttachRamRefreshUpdates(refreshMode)
                End If
                _controller.AllowGridRefresh = True
            End Try
        End Using
    End Sub

    Private Sub ExpandAllDetailGrids()
        Using MyBase.Log.VerboseCall()
            ' Generate may run off the UI thread, so the call marshals itself onto the control's
            ' thread and returns. BeginUpdate/EndUpdate batch all the expansions into one layout
            ' pass.
            If InvokeRequired Then
                Invoke(Sub() ExpandAllDetailGrids())
                Return
            End If
            uiDataGridView.BeginUpdate()
            If chkPrintAllRows.Checked Then
                For rowHandle As Integer = 0 To uiDataGridView.DataRowCount - 1
                    ' Opens relation 0 of each master row; no other relation is expanded.
                    uiDataGridView.SetMasterRowExpandedEx(rowHandle, 0, True)
                Next
            End If
            uiDataGridView.EndUpdate()
        End Using
    End Sub

    ''' <summary>
    ''' No custom scaling is applied; HasCustomScaling returns False and GetReportTitle returns an
    ''' empty title.
    ''' </summary>
    Public Sub ApplyCustomScaling(link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.ApplyCustomScaling
    End Sub

    Public Function HasCustomScaling() As Boolean Implements IPrintable.HasCustomScaling
        Return False
    End Function

    Public Function GetReportTitle() As String Implements IPrintable.GetReportTitle
        Return String.Empty
    End Function

#End Region

#Region "Event Handlers"

    Private Sub uichkFullRefresh_CheckedChanged(sender As Object, e As EventArgs) Handles uichkFullRefresh.CheckedChanged
        ' The choice is saved to user settings before the full-refresh mode is attached or
        ' detached, so it persists however the attach goes.
        UserSettings.Get().AppConfigView.FullRamRefreshEnabled = uichkFullRefresh.Checked
        If uichkFullRefresh.Checked Then
            AttachRamRefreshUpdates(RamRefreshModes.Full)
        Else
            DetachRamRefreshUpdates(RamRefreshModes.Full)
        End If
    End Sub

    Private Sub uichkSelectedRefresh_CheckedChanged(sender As Object, e As EventArgs) Handles uichkSelectedRefresh.CheckedChanged
        ' The controller is told of the new state as well. Unchecking also clears every block's
        ' selected values and every detail grid selection.
        UserSettings.Get().AppConfigView.SelectedRamRefreshEnabled = uichkSelectedRefresh.Checked
        _controller.SetRamRefreshEnable(uichkSelectedRefresh.Checked)
        If uichkSelectedRefresh.Checked Then
            AttachRamRefreshUpdates(RamRefreshModes.Selected)
        Else
            DetachRamRefreshUpdates(RamRefreshModes.Selected)
            ClearAllDetailViewSelections()
        End If
    End Sub

    Private Sub uiRamRefreshBtns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiRamRefreshBtns.SelectedIndexChanged
        ' Unlike the checkbox handlers, which each attach or detach a single mode, the button
        ' group passes the whole current mode each time it changes.
        AttachRamRefreshUpdates(RamRefreshMode)
    End Sub

#End Region

End Class
