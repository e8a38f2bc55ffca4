Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel

''' <summary>
''' Grid view of blocks and their execution strategy in File, Flash and RAM. Cells that differ from
''' the chosen reference column are drawn red. Only File cells can be toggled, by left click. The
''' grid can be printed through IPrintable.
''' </summary>
Public Class MainlineExecutionView
    Inherits BaseSettingsView
    Implements IPrintable

#Region " Fields "

    Private _app As IApplication
    Private _controller As MainlineExecutionController
    Private _currentHitInfo As GridHitInfo = Nothing
    Private _findApp As IFindInWindowApp
    Private _isEditable As Boolean = False
    Private ReadOnly NON_EDITABLE_COLOR As Color = Color.LightGray

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="MainlineExecutionView"/> class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
        AddHandler mnuHelpOnBlock.Click, AddressOf mnuHelpOnBlock_Click
    End Sub

#End Region

#Region " IPrintable Members "

    ''' <summary>
    ''' Raises the event with the progress of the report
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event ReportProgress(ByVal obj As Object, ByVal e As IPrintable.Progress) Implements IPrintable.ReportProgress

#End Region

#Region " Methods "

    ''' <summary>
    ''' Initializes the view.
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        _app = controller.App

        ' Set the find application
        If Not (TypeOf _app Is MainLibrary.IFindInWindowApp) Then
            ' Thrown before any field other than _app is set and before the base initialization
            ' runs, so the view stays uninitialized.
            Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
        End If
        _findApp = TryCast(_app, MainLibrary.IFindInWindowApp)

        ' Set the controller object
        _controller = TryCast(controller, MainlineExecutionController)

        ' Set the editable flag
        _isEditable = controller.App.SecurityLevel > 1

        ' Disable the flash and RAM diagram menu items when only a configuration file is open
        If _app.ConfigFileOnly Then
            mnuDiagramFlash.Enabled = False
            mnuDiagramRAM.Enabled = False
        End If

        ' Called last, so anything the base initialization triggers already sees _controller,
        ' _findApp and _isEditable.
        MyBase.Initialize(controller)
    End Sub

    ''' <summary>
    ''' Sets and gets whether or not the view is in non-editable mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsEditable() As Boolean
        Get
            Return _isEditable
        End Get
        Set(ByVal value As Boolean)
            _isEditable = value
        End Set
    End Property

    ''' <summary>
    ''' Binds the data to the grid
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    Friend Sub BindData(ByVal ds As DataSet)
        ' Only the first table is shown, so the data set must contain at least one table.
        uiDataGrid.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Called from the controller when a Find In Window menu item is clicked.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <remarks></remarks>
    Friend Sub Find(ByVal info As IFindInWindowApp.FindInfo)
        Dim found As Boolean = False

        ' The first row whose Block_Name matches wins, so duplicate names after it are never
        ' reached.
        For i As Integer = 0 To uiGridView.RowCount - 1
            ' Find the block in the View
            If (info.BlockName = (uiGridView.GetRowCellValue(i, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Block_Name.ToString(), False)).ToString())) Then

                ' Do not proceed if its an input or output, since this View only contains blocks
                If info.FindObjectType <> IFindInWindowApp.FindType.Block Then
                    ' A matching name for a non-block find type stops the search with found still
                    ' False, so the not-found message is shown.
                    Exit For
                End If

                ' Set the selected index of the grid
                uiGridView.TopRowIndex = i
                uiGridView.FocusedRowHandle = i
                uiGridView.FocusedColumn = uiGridView.Columns(1)
                found = True
                Exit For
            End If
        Next

        ' Display message if not found
        If (Not found) Then
            Dim stringToDisplay As String = MLString.ml_string(1296, "The selected block, input or output is either not assigned or not visible in this window.")
            CustomMessageBoxController.ShowMessage(Me, stringToDisplay, "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Removes the column from the view
    ''' </summary>
    ''' <param name="column"></param>
    ''' <remarks></remarks>
    Friend Sub HideColumnFromUsers(ByVal column As MainlineExecutionController.MainColumns)
        ' Columns are indexed by the enum's integer value, so MainColumns order must match the
        ' grid's column order. Hiding it from the customization form as well keeps users from
        ' restoring it.
        uiGridView.Columns(CInt(column)).Visible = False
        uiGridView.Columns(CInt(column)).OptionsColumn.ShowInCustomizationForm = False
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Shows the hides the "File" column.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkViewFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewFile.CheckedChanged
        ' The designer sets Checked = True inside InitializeComponent, which raises this event
        ' before any columns exist. This guard keeps Columns(index) from failing then.
        If uiGridView.Columns.Count = 0 Then Exit Sub
        ' Only the File member is acted on. The column is found by the enum's integer value.
        For Each column As MainlineExecutionController.MainColumns In [Enum].GetValues(GetType(MainlineExecutionController.MainColumns))
            If column = MainlineExecutionController.MainColumns.File Then
                If Not chkViewFile.Checked Then
                    If uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = False
                    End If
                Else
                    If Not uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = True
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the hides the "Flash" column.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkViewFlash_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewFlash.CheckedChanged
        If uiGridView.Columns.Count = 0 Then Exit Sub
        ' Only the Flash member is acted on. The same no-columns guard applies.
        For Each column As MainlineExecutionController.MainColumns In [Enum].GetValues(GetType(MainlineExecutionController.MainColumns))
            If column = MainlineExecutionController.MainColumns.Flash Then
                If Not chkViewFlash.Checked Then
                    If uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = False
                    End If
                Else
                    If Not uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = True
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the hides the "RAM" column.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkViewRam_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewRam.CheckedChanged
        If uiGridView.Columns.Count = 0 Then Exit Sub
        ' Only the RAM member is acted on. The same no-columns guard applies.
        For Each column As MainlineExecutionController.MainColumns In [Enum].GetValues(GetType(MainlineExecutionController.MainColumns))
            If column = MainlineExecutionController.MainColumns.RAM Then
                If Not chkViewRam.Checked Then
                    If uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = False
                    End If
                Else
                    If Not uiGridView.Columns(CInt(column)).Visible Then
                        uiGridView.Columns(CInt(column)).Visible = True
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disables the context menu if it should not display
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmMainlineContextMenu_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmMainlineContextMenu.Opening
        ' Negative row handles are not data rows. Clicks on headers or empty space, or before any
        ' click, cancel the menu so its handlers never get an invalid row.
        If _currentHitInfo Is Nothing OrElse _currentHitInfo.RowHandle < 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Handles a File In Window type right click menu event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FindInWindowItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDiagramFile.Click, mnuDiagramRAM.Click, mnuDiagramFlash.Click, mnuAppConfiguration.Click
        ' Initialize the FindInfo object
        Dim info As New IFindInWindowApp.FindInfo
        info.FindCanceled = False
        info.FindObjectType = IFindInWindowApp.FindType.Block
        ' Uses the row from the last mouse down, not the focused row.
        info.BlockName = (uiGridView.GetRowCellValue(_currentHitInfo.RowHandle, uiGridView.Columns(_controller.GetColumnHeaderText(ExecutionController.MainColumns.Block_Name.ToString(), False))).ToString())
        ' -1 and Nothing mean no port, since the target is a whole block.
        info.PortNumber = -1
        info.PortType = Nothing
        ' The menu item's Tag holds the target as "controller;config", or just the controller
        ' name, and is passed through unchanged.
        info.ControllerNameAndType = TryCast(sender, ToolStripMenuItem).Tag.ToString()
        _findApp.FindInWindow(info)
    End Sub

    ''' <summary>
    ''' Opens the find dialog when F3 is pressed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainlineExecutionView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F3
                ' F3 runs the same path as Edit > Find in Window.
                uiEditFind.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Handles Block Properties context menu item
    ''' </summary>
    ''' <param name="sender">Owner</param>
    ''' <param name="e">Argument not used</param>
    ''' <remarks></remarks>
    Private Sub mnuBlockProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBlockProperties.Click
        ' The row handle is not checked here. The Opening handler has already cancelled the menu
        ' for negative handles.
        If Not (_currentHitInfo Is Nothing) Then
            Dim blockName As String = TryCast(uiDataGrid.FocusedView, GridView). _
                GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Block_Name.ToString(), False)).ToString()
            Dim b = _controller.GetBlock(blockName)
            Using dlg As New BlockPropertiesDialog
                ' The grid is refreshed only when the dialog returns OK.
                If dlg.ShowDialog(Me, _controller.App, b.Properties, SelectedItemTypes.Block) = Windows.Forms.DialogResult.OK Then
                    _controller.RefreshGrid()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Shows the help for the block of the clicked row.
    ''' </summary>
    Private Sub mnuHelpOnBlock_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not (_currentHitInfo Is Nothing) Then
            Dim blockName As String = TryCast(uiDataGrid.FocusedView, GridView). _
                GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Block_Name.ToString(), False)).ToString()
            Call New BlockHelpView().Show(Me, _app, blockName)
        End If
    End Sub

    ''' <summary>
    ''' Handles the "Find In Window/Find" click on the Edit menu.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiEditFind_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiEditFind.ItemClick
        ' Create a FindInfo with the application object
        Dim availableWindow As IFindInWindowApp.AvailableWindows = IFindInWindowApp.AvailableWindows.MainlineExecution
        ' The find dialog is limited to this window type. Its result is handed straight to
        ' FindInWindow.
        Dim info As IFindInWindowApp.FindInfo = _findApp.FindDialog(availableWindow)

        ' Issue the findInWindow command
        _findApp.FindInWindow(info)
    End Sub

    ''' <summary>
    ''' Handles the mouse down event of the grid.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiGridView.MouseDown

        ' Stored on every mouse down, any button. The context menu handlers read this later, so it
        ' must describe the row that was right-clicked.
        _currentHitInfo = uiGridView.CalcHitInfo(New Point(e.X, e.Y))
        If _currentHitInfo.InRowCell Then
            ' Get the block object
            Dim currentGrid As GridView = TryCast(uiDataGrid.FocusedView, GridView)
            Dim rowName As String = (currentGrid.GetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Block_Name.ToString(), False))).ToString()
            Dim colIndex As Integer = _currentHitInfo.Column.AbsoluteIndex
            Dim b As IBlock = _controller.GetBlock(rowName)

            ' Edit the value in the grid if the file column is editable and the user clicks with the left mouse button
            If _isEditable AndAlso colIndex = 4 AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
                ' Index 4 is taken as the File column's absolute index. The toggle runs only when
                ' the row's FileEditable display text converts to True through CBool.
                If CBool(uiGridView.GetRowCellDisplayText(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.FileEditable.ToString(), False))) Then
                    _controller.MainlineUtils.ToggleExecutionStrategy(ConfigType.File, rowName)
                    ' Rewrites the File, Flash and RAM cells of this one row from the block, so
                    ' the row updates without rebinding the whole grid.
                    currentGrid.SetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.File.ToString(), False), _controller.GetExecutionStrategyDisplay(b, ConfigType.File))
                    currentGrid.SetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Flash.ToString(), False), _controller.GetExecutionStrategyDisplay(b, ConfigType.Flash))
                    currentGrid.SetRowCellValue(_currentHitInfo.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.RAM.ToString(), False), _controller.GetExecutionStrategyDisplay(b, ConfigType.Ram))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colors the cells that differ from the reference column and shades the cells that cannot be edited.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridView_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiGridView.RowCellStyle

        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If view IsNot Nothing Then
            ' Each cell's value is compared with the reference column's display text in the same
            ' row. Only the File, Flash and RAM columns, minus whichever one is the reference, can
            ' turn red. The reference column never turns red, and neither do the name or other
            ' columns.
            If e.CellValue IsNot Nothing AndAlso (e.CellValue.ToString() <> view.GetRowCellDisplayText(e.RowHandle, view.Columns(CInt(_controller.ReferenceColumn))).ToString()) Then
                If ((e.Column.FieldName = _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.RAM.ToString(), False) AndAlso _controller.ReferenceColumn <> MainlineExecutionController.MainColumns.RAM) _
                          Or (e.Column.FieldName = _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.Flash.ToString(), False) AndAlso _controller.ReferenceColumn <> MainlineExecutionController.MainColumns.Flash) _
                       Or (e.Column.FieldName = _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.File.ToString(), False) AndAlso _controller.ReferenceColumn <> MainlineExecutionController.MainColumns.File)) Then

                    e.Appearance.ForeColor = Color.Red
                End If
            End If

            ' Every cell is shaded gray except a File cell whose FileEditable text is True while
            ' the view is editable. FileEditable text must be accepted by CBool, or an
            ' InvalidCastException is thrown during painting.
            If Not _isEditable Or (e.Column.FieldName = _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.File.ToString(), False) AndAlso Not _
                CBool(uiGridView.GetRowCellDisplayText(e.RowHandle, _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.FileEditable.ToString(), False)))) _
                Or (e.Column.FieldName <> _controller.GetColumnHeaderText(MainlineExecutionController.MainColumns.File.ToString(), False)) Then
                e.Appearance.BackColor = NON_EDITABLE_COLOR
            End If
        End If
    End Sub
    ''' <summary>
    ''' Changes the reference the comparisons should be made off of (Flash or RAM)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiReferenceGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiReferenceGroup.SelectedIndexChanged
        ' Index 1 maps to File and index 2 to RAM. Index 0 and anything else, including -1 when
        ' nothing is selected, fall back to Flash.
        If uiReferenceGroup.SelectedIndex = 1 Then
            _controller.ReferenceColumn = MainlineExecutionController.MainColumns.File
        ElseIf uiReferenceGroup.SelectedIndex = 2 Then
            _controller.ReferenceColumn = MainlineExecutionController.MainColumns.RAM
        Else
            _controller.ReferenceColumn = MainlineExecutionController.MainColumns.Flash
        End If
        ' RefreshData makes RowCellStyle run again so the red highlighting follows the new
        ' reference.
        uiGridView.RefreshData()
    End Sub

#End Region

#Region " IPrintable implementation "

    ''' <summary>
    ''' Gets or sets the cancellation token.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CancelToken As System.Threading.CancellationToken Implements IPrintable.CancelToken

    ''' <summary>
    ''' No Implemenation, not needed
    ''' </summary>
    ''' <param name="link"></param>
    ''' <remarks></remarks>
    Public Sub ApplyCustomScaling(ByVal link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.ApplyCustomScaling
        ' No implementation for this function
    End Sub

    ''' <summary>
    ''' Prepares the component to be inserted into the report
    ''' </summary>
    ''' <param name="link"></param>
    ''' <remarks></remarks>
    Public Sub Generate(ByVal link As DevExpress.XtraPrinting.PrintableComponentLink) Implements IPrintable.Generate
        ' An Info progress event is raised before generation starts.
        RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.Info, .Message = MLString.ml_string(1348, "Printing Mainline Execution View")})
        Try
            link.Component = uiDataGrid
            link.CreateDocument()
        Catch ex As Exception
            Dim message As String = MLString.ml_string(1349, "An error occurred generating the Mainline Execution View report.")
            RaiseEvent ReportProgress(Me, New IPrintable.Progress With {.State = IPrintable.Status.Err, .Message = message})
        End Try
    End Sub

    ''' <summary>
    ''' No implemenation, not needed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasCustomScaling() As Boolean Implements IPrintable.HasCustomScaling
        ' No implementation for this function
        Return False
    End Function
    ''' <summary>
    ''' No implemenation, not needed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetReportTitle() As String Implements IPrintable.GetReportTitle
        ' No implementation for this function
        Return String.Empty
    End Function

#End Region

End Class
