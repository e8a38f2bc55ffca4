Imports Basler.ConfigSettings

Partial Friend Class BlockSettingControl

#Region "Events"

    ''' <summary>
    ''' Lets the user know the setting between full port name and abbreviation port names is changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Public Event FullNameSelectionChanged(ByVal sender As Object)

    ''' <summary>
    ''' Lets the user know if the user selected or unselected the show execution strategy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Public Event ShowExecutionStrategyCheckedChanged(ByVal sender As Object)

    ''' <summary>
    ''' Lets the user know if the user selected or unselected the show input output strategy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Public Event ShowInputOutputCheckedChanged(ByVal sender As Object)

#End Region



#Region "Constants"

    ''' <summary>
    ''' COnstant non editable color
    ''' </summary>
    ''' <remarks></remarks>
    Private NON_EDITABLE_COLOR As System.Drawing.Color = Color.LightGray

    ''' <summary>
    ''' Constant min column width
    ''' </summary>
    ''' <remarks></remarks>
    Private Const MIN_COLUMN_WIDTH As Integer = 100


#End Region

#Region "Variables"

    ''' <summary>
    ''' Variable to hold the config type
    ''' </summary>
    ''' <remarks></remarks>
    Private _config As Basler.BESTCOMSPro.Utilities.ConfigType

    ''' <summary>
    ''' Variable to block setting controller
    ''' </summary>
    ''' <remarks></remarks>
    Private _controller As BlockSettingsController

    ''' <summary>
    ''' Variable to store tab page input
    ''' </summary>
    ''' <remarks></remarks>
    Private _tbPgInput As TabPage = Nothing

    ''' <summary>
    ''' Variable to store tab page output
    ''' </summary>
    ''' <remarks></remarks>
    Private _tbPgOutput As TabPage = Nothing

    ''' <summary>
    ''' Log
    ''' </summary>
    ''' <remarks></remarks>
    Private log As Basler.TracerX.Logger

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Does initialization related to setting config type and control.
    ''' </summary>
    ''' <param name="config"></param>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal config As Basler.BESTCOMSPro.Utilities.ConfigType, ByVal controller As BlockSettingsController)
        _config = config
        _controller = controller

        ' Stays hidden until UpdateExecutionStrategyVisibility applies the user setting.
        uiExecutionStrategyControl.Visible = False

        ' Initialize log
        log = TracerX.Logger.GetLogger("Basler.BestcomsPro.ScreenLibrary.BlockSettingControl_" & config.ToString())
    End Sub

    ''' <summary>
    ''' Extends the last column of the block grid to right.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ExtendLastColumn()
        ' Each grid is best-fitted first, then passed to the per-view ExtendLastColumn.
        uiGridVwParams.BestFitColumns()
        ExtendLastColumn(uiGridVwParams)

        uiGridVwInputs.BestFitColumns()
        ExtendLastColumn(uiGridVwInputs)

        uiGridVwOutputs.BestFitColumns()
        ExtendLastColumn(uiGridVwOutputs)
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Widens the last visible column of the view so the columns fill the grid's width.
    ''' </summary>
    Private Sub ExtendLastColumn(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView)
        If view.VisibleColumns.Count = 0 Then Return
        Dim used As Integer = view.VisibleColumns.Take(view.VisibleColumns.Count - 1).Sum(Function(c) c.Width)
        Dim last As DevExpress.XtraGrid.Columns.GridColumn = view.VisibleColumns(view.VisibleColumns.Count - 1)
        last.Width = Math.Max(last.Width, view.GridControl.ClientSize.Width - used)
    End Sub


    ''' <summary>
    ''' Show input output tabs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowIOTabs()

        ' Both stashed pages are re-added input first, then output, after the parameter tab. This
        ' restores indices 1 and 2, which HideIOTabs and menuItem_Click depend on. Clearing the
        ' fields afterwards is what marks the tabs as shown.
        If _tbPgInput IsNot Nothing AndAlso _tbPgOutput IsNot Nothing Then
            uiIOParam.TabPages.Add(_tbPgInput)
            uiIOParam.TabPages.Add(_tbPgOutput)
            _tbPgInput = Nothing
            _tbPgOutput = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Hide input output tabs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideIOTabs()
        ' Runs only when neither page is stashed, so a second hide does nothing. It relies on the
        ' input and output tabs sitting at indices 1 and 2 behind the parameter tab.
        If _tbPgInput Is Nothing AndAlso _tbPgOutput Is Nothing Then
            _tbPgInput = uiIOParam.TabPages(1)
            _tbPgOutput = uiIOParam.TabPages(2)

            ' Index 2 is removed before index 1. Removing 1 first would shift the output tab down
            ' to index 1, and RemoveAt(2) would then fail.
            uiIOParam.TabPages.RemoveAt(2)
            uiIOParam.TabPages.RemoveAt(1)
        End If

    End Sub

    ''' <summary>
    ''' Returns true if the inputs tab is shown. Returns false if it is hidden.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsInputTabShown() As Boolean
        ' The stash field is Nothing exactly while the page sits in the tab control, so Nothing
        ' means shown.
        Return _tbPgInput Is Nothing
    End Function

    ''' <summary>
    ''' Returns true if the outputs tab is shown. Returns false if it is hidden.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOutputTabShown() As Boolean
        Return _tbPgOutput Is Nothing
    End Function

    ''' <summary>
    ''' Show Grid Popup Menu
    ''' </summary>
    ''' <param name="itemText"></param>
    ''' <remarks></remarks>
    Private Sub ShowGridPopupMenu(ByVal itemText As String, ByVal grid As DevExpress.XtraGrid.GridControl)

        Dim dgMouseClick As DevExpress.XtraGrid.Views.Grid.GridView = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)

        ' Nothing appears unless a row is selected. With cell selection, the first entry returned
        ' by GetSelectedRows decides which row the menu acts on.
        If dgMouseClick.SelectedRowsCount > 0 Then
            Dim popupMenu As DevExpress.Utils.Menu.DXPopupMenu = New DevExpress.Utils.Menu.DXPopupMenu
            Dim menuItem As New DevExpress.Utils.Menu.DXMenuItem

            ' Store data row in Tag so we can use it later when handling the click
            Dim dataRow As DataRow = dgMouseClick.GetDataRow(dgMouseClick.GetSelectedRows()(0))
            ' A fresh menu item is built on every right-click. Its Tag carries the row to
            ' menuItem_Click, which has no other way to know which port was clicked.
            menuItem.Tag = dataRow
            menuItem.Caption = itemText
            popupMenu.Items.Add(menuItem)
            AddHandler menuItem.Click, AddressOf menuItem_Click
            ' The menu opens at the current cursor, converted to the grid's client coordinates.
            DevExpress.Utils.Menu.MenuManagerHelper.ShowMenu(popupMenu, grid.LookAndFeel, Nothing, grid, grid.PointToClient(MousePosition))
        End If


    End Sub

    ''' <summary>
    ''' Show block property dialog for the selected item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Using blkPropDialog As BlockPropertiesDialog = New BlockPropertiesDialog
            ' The port number is read from the PortNumber column of the row stored in the item's
            ' Tag.
            Dim port As Integer = CInt(TryCast(CType(sender, DevExpress.Utils.Menu.DXMenuItem).Tag, DataRow).Item(BlockSettingsController.BSColumn.PortNumber.ToString()))
            Dim selectedItemType As Basler.BESTCOMSPro.ccTool.App.SelectedItemTypes
            Dim io As Basler.BESTCOMSPro.ccTool.App.BlockIO

            ' Indices 0 and 1 are the parameter and input tabs. With the I/O tabs hidden only
            ' index 0 remains, so a right-click on the parameters grid always resolves the port as
            ' a block input.
            If uiIOParam.SelectedIndex < 2 Then
                selectedItemType = Basler.BESTCOMSPro.ccTool.App.SelectedItemTypes.SelectedBlockInput
                io = TryCast(_controller.Block.GetInput(port), Basler.BESTCOMSPro.ccTool.App.BlockIO)
            Else
                selectedItemType = Basler.BESTCOMSPro.ccTool.App.SelectedItemTypes.SelectedBlockOutput
                io = TryCast(_controller.Block.GetOutput(port), Basler.BESTCOMSPro.ccTool.App.BlockIO)
            End If

            ' If the block returns no BlockIO for that port, no dialog is shown.
            If io IsNot Nothing Then
                blkPropDialog.ShowDialog(Me, _controller.App, io.Properties, selectedItemType)
            End If

        End Using


    End Sub

#End Region


#Region "Control Events"

    Public Sub UpdateShowFullPortNames()

        If Not Me.uiFullPortName.Checked.Equals(UserSettings.Get.BlockSettingView.ShowFullPortName) Then
            uiFullPortName.Checked = UserSettings.Get.BlockSettingView.ShowFullPortName
        End If

    End Sub

    Public Sub UpdateExecutionStrategyVisibility()

        ' Visibility follows the setting on every call, even when the checkbox already matches.
        Me.uiExecutionStrategyControl.Visible = UserSettings.Get.BlockSettingView.ShowExecutionStrategy

        If Not Me.uiShowExeStrategy.Checked.Equals(UserSettings.Get.BlockSettingView.ShowExecutionStrategy) Then
            Me.uiShowExeStrategy.Checked = UserSettings.Get.BlockSettingView.ShowExecutionStrategy
        End If

    End Sub

    Public Sub UpdateTabVisibility()

        ' ShowIOTabs and HideIOTabs do nothing when already in the requested state, so this can
        ' run on every refresh.
        If UserSettings.Get.BlockSettingView.ShowInputOutput Then
            ' Show input output tabs
            ShowIOTabs()
        Else
            ' Hide it if its on unnecessarily
            HideIOTabs()
        End If

        If Not Me.uiShowInputOutput.Checked.Equals(UserSettings.Get.BlockSettingView.ShowInputOutput) Then
            Me.uiShowInputOutput.Checked = UserSettings.Get.BlockSettingView.ShowInputOutput
        End If
    End Sub

    ''' <summary>
    ''' Updates the setting for show Full Port Name
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiFullPortName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiFullPortName.CheckedChanged
        ' The Update methods set this box from the stored setting. This check stops that
        ' programmatic sync from writing the setting back or raising FullNameSelectionChanged a
        ' second time.
        If Not Me.uiFullPortName.Checked.Equals(UserSettings.Get.BlockSettingView.ShowFullPortName) Then
            UserSettings.Get.BlockSettingView.ShowFullPortName = Me.uiFullPortName.Checked
            RaiseEvent FullNameSelectionChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' Gives the user a non editable color for entries the user cannot edit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridVwInputs_RowCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles uiGridVwInputs.RowCellStyle, uiGridVwParams.RowCellStyle, uiGridVwOutputs.RowCellStyle

        ' Metering configurations grey every cell. Read-only columns are greyed in any
        ' configuration. Both paths use the same colour, so their order does not matter.
        If _config = Basler.BESTCOMSPro.Utilities.ConfigType.Metering Then
            e.Appearance.BackColor = NON_EDITABLE_COLOR
        End If

        If e.Column.OptionsColumn.ReadOnly Then
            e.Appearance.BackColor = NON_EDITABLE_COLOR
        End If

    End Sub

    ''' <summary>
    ''' Updates the preference for show input output.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiShowInputOutput_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowInputOutput.CheckedChanged

        ' Only a user change that differs from the stored preference is saved and raised. A sync
        ' from UpdateTabVisibility finds the values equal and stops here.
        If Not Me.uiShowInputOutput.Checked.Equals(UserSettings.Get.BlockSettingView.ShowInputOutput) Then
            UserSettings.Get.BlockSettingView.ShowInputOutput = Me.uiShowInputOutput.Checked
            RaiseEvent ShowInputOutputCheckedChanged(Me)
        End If

    End Sub

    ''' <summary>
    ''' Updates the setting for show execution strategy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiShowExeStrategy_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowExeStrategy.CheckedChanged

        ' Only a user change that differs from the stored preference is saved and raised. A sync
        ' from UpdateExecutionStrategyVisibility finds the values equal and stops here.
        If Not Me.uiShowExeStrategy.Checked.Equals(UserSettings.Get.BlockSettingView.ShowExecutionStrategy) Then
            UserSettings.Get.BlockSettingView.ShowExecutionStrategy = Me.uiShowExeStrategy.Checked
            RaiseEvent ShowExecutionStrategyCheckedChanged(Me)
        End If

    End Sub


    ''' <summary>
    ''' Pop up menu on right click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridInputs_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiGridInputs.MouseClick, uiGridParams.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The parameters and inputs grids share the input caption.
            ShowGridPopupMenu(ml_string(989, "Input Properties..."), CType(sender, DevExpress.XtraGrid.GridControl))
        End If

    End Sub

    ''' <summary>
    ''' Pop up menu on right click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridOutputs_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiGridOutputs.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ShowGridPopupMenu(ml_string(990, "Output Properties..."), CType(sender, DevExpress.XtraGrid.GridControl))
        End If
    End Sub


    ''' <summary>
    ''' Extends the last column to visible space in the grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiGridParams_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiGridParams.Resize, uiGridInputs.Resize, uiGridOutputs.Resize
        ' Extend the last column of the resized grid to best fit visible space
        ExtendLastColumn(CType(CType(sender, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView))
    End Sub

    ''' <summary>
    ''' Extends the last column of each grid when the selected tab changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiIOParam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiIOParam.SelectedIndexChanged
        ' All three grids are refitted, not just the one on the newly selected tab.
        ExtendLastColumn()
    End Sub

#End Region

End Class
