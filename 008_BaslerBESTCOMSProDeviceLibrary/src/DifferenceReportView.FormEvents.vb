' Event handling for a form that compares two configuration files, one per side, in two DevExpress
' banded grids: one for blocks and one for ports. When the form is shown, `_controller` must
' already exist; it loads the differences into `ConfigDifferences`. Two header extenders are then
' attached, and their `IsButtonVisible` and `OnButtonClick` callbacks route save and copy-all
' requests back to the controller. The toolbar check boxes store their state in user settings and
' call `UpdateFilters`, which rebuilds the grid filters. The modeless block group dialog supplies
' `_selectedBlockGroups` and `_allBlockGroups` to that filter. On closing, each dirty side is
' offered a save before the extenders and controller are disposed.
Imports System.IO
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities.BlockGroups
Imports Basler.ConfigSettings
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Localization
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications

Partial Friend Class DifferenceReportView
    Inherits System.Windows.Forms.Form

   'Filter variables

   Private Function BlockDifferencesExist(ByVal blockName As String, ByVal blockNumber As Integer) As Boolean
      ' Stays False when no row matches, so an unknown block name or number counts as having no
      ' differences.
      Dim differencesExist = False

      Try
         ' Takes the first row whose name and number both match, and yields Nothing when none
         ' does.
         Dim foundBlock = Me.ConfigDifferences.BlockDifferences.Where(Function(block As ConfigDifferences.BlockDifferencesRow) block.BlockName = blockName AndAlso block.BlockNumber = blockNumber).Select(Function(row) row).FirstOrDefault
         If foundBlock IsNot Nothing Then
            ' Structure and port structure differences always count; none of the ignore toggles
            ' can hide them.
            differencesExist = foundBlock.StructureDifferenceExists OrElse foundBlock.PortStructureDifferenceExists
            ' Each later check runs only while nothing has been found yet. For example, a block
            ' whose only difference is its execution strategy returns False when the execution
            ' strategy ignore box is checked.
            If Not differencesExist Then
               If Not uiIgnoreExecStrategyDiff.Checked Then
                  differencesExist = foundBlock.ExecutionStrategyDifferenceExists
               End If
            End If
            If Not differencesExist Then
               If Not uiIgnoreUserDescDiff.Checked Then
                  differencesExist = foundBlock.UserDescriptionDifferenceExists OrElse foundBlock.PortUserDescrDifferenceExists
               End If
            End If
            If Not differencesExist Then
               If Not uiIgnoreAssgmtDiff.Checked Then
                  differencesExist = foundBlock.PortAssignmentDifferenceExists
               End If
            End If
         End If
      Catch ex As Exception
         ' Attaches the block identity to the exception so the log entry shows which lookup
         ' failed; the bare Throw then rethrows the same exception.
         ex.Data.Add("BlockName", blockName)
         ex.Data.Add("BlockNumber", blockNumber)
         log.Error(ex)
         Throw
      End Try

      Return differencesExist
   End Function

   Private Shared Function GetItemByStringId(menu As DXPopupMenu, id As GridStringId) As DXMenuItem


      ' Matches items by their caption text, so this finds an item only if the menu was built with
      ' the same active localizer.
      For Each item As DXMenuItem In CType(menu, DXSubMenuItem).Items
         If item.Caption = GridLocalizer.Active.GetLocalizedString(id) Then
            Return item
         End If
      Next item
      ' Nothing tells the caller that no caption matched.
      Return Nothing
   End Function

   Private Shared Sub HideContextMenuItems(e As PopupMenuShowingEventArgs)
      ' Only column header menus are changed; other grid menus keep all their items.
      If e.MenuType = GridMenuType.Column Then
         ' The items to hide are named by numeric GridStringId values.
         Dim menuItemStringIds() As GridStringId = {CType(36, GridStringId),
                                                    CType(37, GridStringId),
                                                    CType(76, GridStringId),
                                                    CType(69, GridStringId)}

         For Each stringId As GridStringId In menuItemStringIds
            Dim item As DXMenuItem = GetItemByStringId(e.Menu, stringId)
            ' A string id with no matching item in this menu is skipped.
            If item IsNot Nothing Then
               item.Visible = False
            End If
         Next stringId
      End If
   End Sub

   ''' <summary>
   ''' Shared visibility callback for both header extenders. Band buttons use the dirty state of
   ''' their side, and column buttons use the controller's copy-all rule. It returns False while
   ''' there is no controller.
   ''' </summary>
   Private Function IsButtonVisible(e As BandedGridHeaderExtender.ButtonEventArgs) As Boolean
      Dim isVisible As Boolean = False

      If _controller IsNot Nothing Then
         If e.Band IsNot Nothing AndAlso e.ButtonName = SAVE_IMAGE Then
            ' Any band other than the right settings band is treated as the left side.
            Dim side As DifferenceReportController.DeviceSide = DifferenceReportController.DeviceSide.DeviceLeft

            If e.Band.Name = uiRightSettingsBand.Name Then
               side = DifferenceReportController.DeviceSide.DeviceRight
            End If
            isVisible = _controller.IsSideDirty(side)
         ElseIf e.Column IsNot Nothing Then
            isVisible = _controller.AllowCopyAll(e.Column)
         End If
      End If

      Return isVisible
   End Function

   Private Sub OnButtonClick(e As BandedGridHeaderExtender.ButtonEventArgs)
      If _controller IsNot Nothing Then
         ' The wait form is closed in Finally, so it does not stay open if saving or copying
         ' throws.
         uiSplashScreenManager.ShowWaitForm()
         Try
            If e.Band IsNot Nothing AndAlso e.ButtonName = SAVE_IMAGE Then
               Dim side As DifferenceReportController.DeviceSide = DifferenceReportController.DeviceSide.DeviceLeft

               If e.Band.Name = uiRightSettingsBand.Name Then
                  side = DifferenceReportController.DeviceSide.DeviceRight
               End If

               ' Changing content of some grid views leads to the GridView_ColumnChanged event firing multiple times.
               ' Avoiding that by collapsing expanded rows.
               uiReportData.CollapseAllDetails()

               ' Saves only the side whose band button was clicked.
               _controller.SaveFile(side)

            ElseIf e.Column IsNot Nothing Then
               ' Column buttons come from both extenders, so block and port copy-all requests both
               ' end up here.
               _controller.CopyAll(e.Column)
            End If
         Finally
            uiSplashScreenManager.CloseWaitForm()
            ' Marked handled even when the work threw, so the extender does not process the click
            ' further.
            e.Handled = True
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Rebuilds every filter from the current check box states and block group selection, then
   ''' refreshes the grid control. Each check box handler calls it again, so it must start from
   ''' scratch rather than add to the existing filters.
   ''' </summary>
   Private Sub UpdateFilters()
      Dim reportFilterString As String
      Dim portFilterString As String

      ' Example: with show-differences-only on and no ignore box checked, the port string ends up
      ' as structure OR port structure OR port assignment OR execution strategy OR user
      ' description OR port user description.
      If uiShowDifferencesOnly.Checked Then
         reportFilterString = "[StructureDifferenceExists] = true"
         portFilterString = "[StructureDifferenceExists] = true or [PortStructureDifferenceExists] = true"

         If Not uiIgnoreAssgmtDiff.Checked Then
            reportFilterString = reportFilterString + " Or " + "[AssignmentDifferenceExists] = true"
            portFilterString = portFilterString + " Or " + "[PortAssignmentDifferenceExists] = true"
         End If

         If Not uiIgnoreExecStrategyDiff.Checked Then
            ' Execution strategy differences are added only to the port string.
            portFilterString = portFilterString + " Or " + "[ExecutionStrategyDifferenceExists] = true"
         End If

         If Not uiIgnoreUserDescDiff.Checked Then
            reportFilterString = reportFilterString + " Or " + "[UserDescriptionDifferenceExists] = true"
            portFilterString = portFilterString + " Or " + "[UserDescriptionDifferenceExists] = true Or [PortUserDescrDifferenceExists] = true"
         End If

         ' As written, uiPortData gets the string built in reportFilterString and uiReportData
         ' gets portFilterString.
         uiPortData.ActiveFilterString = reportFilterString
         uiReportData.ActiveFilterString = portFilterString
         uiPortData.ActiveFilterEnabled = True
         uiReportData.ActiveFilterEnabled = True

         ' Open detail views get reportFilterString as well; otherwise their rows would stay
         ' unfiltered.
         For Each detailView As BandedGridView In uiReportControl.Views
            If detailView.IsDetailView Then
               DirectCast(detailView, BandedGridView).ActiveFilterString = reportFilterString
               DirectCast(detailView, BandedGridView).ActiveFilterEnabled = True
            End If
         Next
      Else
         ' Clears the criteria and turns filtering off, so the block group and assigned criteria
         ' below start from an empty filter.
         uiPortData.ActiveFilterCriteria = Nothing
         uiReportData.ActiveFilterCriteria = Nothing
         uiPortData.ActiveFilterEnabled = False
         uiReportData.ActiveFilterEnabled = False

         For Each detailView As BandedGridView In uiReportControl.Views
            If detailView.IsDetailView Then
               DirectCast(detailView, BandedGridView).ActiveFilterString = Nothing
               DirectCast(detailView, BandedGridView).ActiveFilterEnabled = False
            End If
         Next
      End If

      'Filter blocks from a single block group. If a filter is active,
      ' disable sorting by block group name.
      If _selectedBlockGroups IsNot Nothing AndAlso _selectedBlockGroups.Count > 0 AndAlso
         _selectedBlockGroups.Count <> _allBlockGroups.Count Then
         ' Applied only when the selection is a non-empty proper subset; selecting every group or
         ' none leaves the block groups unfiltered. A row is kept when either side's group id is
         ' among the selected ids. `_allBlockGroups` is always set by the time a selection exists,
         ' because `_blockGroupFilterDlg_ApplyFilter` fills it.
         uiReportData.ActiveFilterCriteria = DevExpress.Data.Filtering.CriteriaOperator.And(
               uiReportData.ActiveFilterCriteria,
               DevExpress.Data.Filtering.CriteriaOperator.Or(
                  New DevExpress.Data.Filtering.InOperator("LeftBlockGroupId", (From grp In _selectedBlockGroups Select grp.GroupId)),
                  New DevExpress.Data.Filtering.InOperator("RightBlockGroupId", (From grp In _selectedBlockGroups Select grp.GroupId))))
         uiPortData.ActiveFilterEnabled = True
         uiReportData.ActiveFilterEnabled = True
         ' The status caption tells the user that rows are hidden by group, not only by difference
         ' type.
         uiFilterStatus.Caption = MLString.ml_string(120, "Report is filtered")
      Else
         uiFilterStatus.Caption = String.Empty
      End If

      'Only show rows where a block is assigned on one side of the file or the other.
      uiReportData.ActiveFilterCriteria = DevExpress.Data.Filtering.CriteriaOperator.And(
                                   uiReportData.ActiveFilterCriteria,
                                   DevExpress.Data.Filtering.CriteriaOperator.Or(
                                       New DevExpress.Data.Filtering.BinaryOperator("LeftAssigned", "True"),
                                       New DevExpress.Data.Filtering.BinaryOperator("RightAssigned", "True")))
      ' Enabling is required on every pass because the branch above may have turned filtering off.
      ' The assigned-on-either-side rule therefore always applies, even when all differences are
      ' shown.
      uiReportData.ActiveFilterEnabled = True

      ' Makes the grid control apply the criteria just set.
      uiReportControl.RefreshDataSource()
   End Sub

   ''' <summary>
   ''' Event Handler: If a user switches back to this form, and the BlockGroup filter is open,
   ''' make sure it is rendered with the lowest z-order.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub DifferenceReportView_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
      If _blockGroupFilterDlg IsNot Nothing AndAlso _blockGroupFilterDlg.Visible Then
         ' Reapplies the dialog's current X and Y; BoundsSpecified.Location leaves its size
         ' unchanged.
         _blockGroupFilterDlg.SetBounds(_blockGroupFilterDlg.Bounds.X, _blockGroupFilterDlg.Bounds.Y, 0, 0, BoundsSpecified.Location)
      End If
   End Sub

   Private Sub DifferenceReportView_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
      ' The differences dataset belongs to this form and is released with it.
      If Me.ConfigDifferences IsNot Nothing Then
         Me.ConfigDifferences.Dispose()
      End If
   End Sub

   ''' <summary>
   ''' If there are unsaved changes, prompt the user to save before quitting.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub DifferenceReportView_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
      ' Left is asked first, then right. Cancel on either stops the close and returns before
      ' anything is disposed, so the form remains fully usable.
      If _controller IsNot Nothing Then
         If _controller.PromptUserToSaveFileIfDirty(DifferenceReportController.DeviceSide.DeviceLeft) = DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
         End If

         If _controller.PromptUserToSaveFileIfDirty(DifferenceReportController.DeviceSide.DeviceRight) = DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
         End If
      End If

      ' Closing the dialog raises FormClosed, where `_blockGroupFilterDlg_Closed` detaches,
      ' disposes and clears it.
      If _blockGroupFilterDlg IsNot Nothing AndAlso _blockGroupFilterDlg.Visible Then
         _blockGroupFilterDlg.Close()
      End If

      ' Both extenders receive callbacks into this form and the controller, so they are released
      ' before the controller.
      If _extender IsNot Nothing Then
         _extender.Dispose()
         _extender = Nothing
      End If

      If _portGridExtender IsNot Nothing Then
         _portGridExtender.Dispose()
         _portGridExtender = Nothing
      End If

      If _controller IsNot Nothing Then
         _controller.Dispose()
         _controller = Nothing
      End If
   End Sub

   ''' <summary>
   ''' Handle initializing the differences between the two files loaded.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub DifferenceReportView_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
      Using log.VerboseCall
         Try
            ' The wait form and cursor are reset in Finally whether or not loading fails.
            uiSplashScreenManager.ShowWaitForm()
            Me.Cursor = Cursors.WaitCursor

            ' Band captions show only the file names; the directories are dropped.
            uiLeftSettingsBand.Caption = Path.GetFileName(LeftFilename)
            uiRightSettingsBand.Caption = Path.GetFileName(RightFilename)
            uiLeftPortSettings.Caption = Path.GetFileName(LeftFilename)
            uiRightPortSettings.Caption = Path.GetFileName(RightFilename)

            'Use the controller to load the report data
            _controller.LoadDifferences()

            'Disable the block group filters if no block groups exist
            uiBlockGroupFilters.Enabled = (From blk As ConfigDifferences.BlockDifferencesRow In ConfigDifferences.BlockDifferences
                                       Where blk.LeftBlockGroupId <> 0 OrElse blk.RightBlockGroupId <> 0
                                       Select blk).Any

            'Create a new band header extender
            _extender = New BandedGridHeaderExtender(uiReportData, AddressOf IsButtonVisible, AddressOf OnButtonClick)

            'Add a save button and copy buttons to each section
            _extender.AddButton(SAVE_IMAGE, ResourceUtilities.GetEmbeddedImage(SAVE_IMAGE), MLString.ml_string(157, "Save Changes"), uiLeftSettingsBand.Name, False)
            ' Both save buttons use the name SAVE_IMAGE; the callbacks tell them apart by band
            ' name.
            _extender.AddButton(SAVE_IMAGE, ResourceUtilities.GetEmbeddedImage(SAVE_IMAGE), MLString.ml_string(157, "Save Changes"), uiRightSettingsBand.Name, False)
            ' Copy-all buttons sit on the user description column headers. The last argument is
            ' True only for the right-side columns.
            _extender.AddButton(ARROW_RIGHT, ResourceUtilities.GetEmbeddedImage(ARROW_RIGHT), MLString.ml_string(158, "Copy All Right"), colLeftUserDescription.Name, False)
            _extender.AddButton(ARROW_LEFT, ResourceUtilities.GetEmbeddedImage(ARROW_LEFT), MLString.ml_string(159, "Copy All Left"), colRightUserDescription.Name, True)

            ' The port grid uses the same callbacks, so port copy-all requests go through the
            ' column branch of `OnButtonClick`.
            _portGridExtender = New BandedGridHeaderExtender(uiPortData, AddressOf IsButtonVisible, AddressOf OnButtonClick)

            _portGridExtender.AddButton(ARROW_RIGHT, ResourceUtilities.GetEmbeddedImage(ARROW_RIGHT), MLString.ml_string(158, "Copy All Right"), colLeftAssignment.Name, False)
            _portGridExtender.AddButton(ARROW_RIGHT, ResourceUtilities.GetEmbeddedImage(ARROW_RIGHT), MLString.ml_string(158, "Copy All Right"), colLeftUserDescription1.Name, False)

            _portGridExtender.AddButton(ARROW_LEFT, ResourceUtilities.GetEmbeddedImage(ARROW_LEFT), MLString.ml_string(159, "Copy All Left"), colRightAssignment.Name, True)
            _portGridExtender.AddButton(ARROW_LEFT, ResourceUtilities.GetEmbeddedImage(ARROW_LEFT), MLString.ml_string(159, "Copy All Left"), colRightUserDescription1.Name, True)

            ' The debug menu is always hidden once loading succeeds.
            uiDebugMenu.Visibility = BarItemVisibility.Never

         Catch ex As InvalidConfigurationFileException
            ' Only invalid configuration files are reported to the user here; other exceptions
            ' propagate after the Finally runs.
            log.Error(ex)
            Dim caption As String = MLString.ml_string(160, "Difference Report error")
            CustomMessageBoxController.ShowMessage(Me, ex.Message, String.Empty, caption, MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
         Finally
            uiSplashScreenManager.CloseWaitForm()
            Me.Cursor = Cursors.Default
         End Try
      End Using
   End Sub

#Region "Checked Changed Event Handlers"
   Private Sub uiShowDifferencesOnly_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiShowDifferencesOnly.CheckedChanged
      ' Each handler stores its toggle in user settings before refiltering, so the next comparison
      ' starts with the same choices.
      UserSettings.Get.ConfigFileCompare.ShowDifferencesOnly = uiShowDifferencesOnly.Checked
      UpdateFilters()
   End Sub

   Private Sub uiIgnoreAssignmentDiff_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiIgnoreAssgmtDiff.CheckedChanged
      UserSettings.Get.ConfigFileCompare.IgnoreAssignmentDifferences = uiIgnoreAssgmtDiff.Checked
      UpdateFilters()
   End Sub

   Private Sub uiIgnoreExecStrategyDiff_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiIgnoreExecStrategyDiff.CheckedChanged
      UserSettings.Get.ConfigFileCompare.IgnoreExecutionStrategyDifferences = uiIgnoreExecStrategyDiff.Checked
      UpdateFilters()
   End Sub

   Private Sub uiIgnoreUserDescDiff_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiIgnoreUserDescDiff.CheckedChanged
      UserSettings.Get.ConfigFileCompare.IgnoreUserDescriptionDifferences = uiIgnoreUserDescDiff.Checked
      UpdateFilters()
   End Sub

#End Region

   ''' <summary>
   ''' Show print preview window.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub uiPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiPrint.ItemClick
      Try
         ' `_isPrinting` is True only while the preview runs and is reset in Finally even if the
         ' preview throws.
         _isPrinting = True
         _controller.ShowPrintPreview()

      Finally
         _isPrinting = False
      End Try
   End Sub

   ''' <summary>
   ''' Event Handler: Open a new instance of the block filter dialog box
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub uiBlockGroupFilters_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiBlockGroupFilters.ItemClick
      ' Only one dialog exists at a time. The previous one is detached before disposal so its
      ' Closed handler cannot run against the new instance.
      If _blockGroupFilterDlg IsNot Nothing Then
         RemoveHandler _blockGroupFilterDlg.FormClosed, AddressOf _blockGroupFilterDlg_Closed
         RemoveHandler _blockGroupFilterDlg.ApplyFilter, AddressOf _blockGroupFilterDlg_ApplyFilter
         _blockGroupFilterDlg.Dispose()
         _blockGroupFilterDlg = Nothing
      End If

      _blockGroupFilterDlg = New BlockGroupFilterDialog
      AddHandler _blockGroupFilterDlg.FormClosed, AddressOf _blockGroupFilterDlg_Closed
      AddHandler _blockGroupFilterDlg.ApplyFilter, AddressOf _blockGroupFilterDlg_ApplyFilter
      ' Opened with this form as owner, and with the current selection so the dialog can show what
      ' is already chosen.
      _blockGroupFilterDlg.Show(Me, _selectedBlockGroups)

      ' Places the dialog just past this form's right edge and pulls it back when it would leave
      ' the screen. Example: right edge 1800, dialog width 300 and screen width 1920 give 2100 >
      ' 1920, so X becomes 1620.
      Dim parentRight As Integer = Me.Bounds.Right
      Dim parentTop As Integer = Me.Bounds.Top

      If Me.Bounds.Right + _blockGroupFilterDlg.Width > My.Computer.Screen.Bounds.Width Then
         parentRight = My.Computer.Screen.Bounds.Width - _blockGroupFilterDlg.Width
      End If

      If Me.Bounds.Top + _blockGroupFilterDlg.Height > My.Computer.Screen.Bounds.Bottom Then
         parentTop = My.Computer.Screen.Bounds.Bottom - _blockGroupFilterDlg.Height
      End If

      _blockGroupFilterDlg.SetBounds(parentRight, parentTop, 0, 0, BoundsSpecified.Location)
   End Sub

   ''' <summary>
   ''' Clears the field so that FormClosing and the next open do not touch a disposed dialog.
   ''' </summary>
   Private Sub _blockGroupFilterDlg_Closed(sender As Object, e As EventArgs)
      RemoveHandler _blockGroupFilterDlg.FormClosed, AddressOf _blockGroupFilterDlg_Closed
      RemoveHandler _blockGroupFilterDlg.ApplyFilter, AddressOf _blockGroupFilterDlg_ApplyFilter
      _blockGroupFilterDlg.Dispose()
      _blockGroupFilterDlg = Nothing
   End Sub

   Private Sub _blockGroupFilterDlg_ApplyFilter(sender As Object, e As BlockGroupFilterDialog.BlockGroupFilterEventArgs)
      ' Copies the selection into a new list, and `_allBlockGroups` is captured only on the first
      ' apply. `UpdateFilters` compares the two counts to decide whether any group is filtered
      ' out.
      _selectedBlockGroups = New List(Of BlockGroup)(e.SelectedGroups)
      If _allBlockGroups Is Nothing Then
         _allBlockGroups = New List(Of BlockGroup)(e.AllGroups)
      End If
      UpdateFilters()
   End Sub

   Private Sub uiLeftDetailReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiLeftDetailReport.ItemClick
      If _controller IsNot Nothing Then
         ' Does nothing when no controller exists; the same holds for the right side.
         _controller.ShowDetailReport(DifferenceReportController.DeviceSide.DeviceLeft)
      End If
   End Sub

   Private Sub uiRightDetailReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiRightDetailReport.ItemClick
      If _controller IsNot Nothing Then
         _controller.ShowDetailReport(DifferenceReportController.DeviceSide.DeviceRight)
      End If
   End Sub

   ''' <summary>
   ''' Copy a single item to the selected side.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   Private Sub uiCopy_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles uiCopyRightButton.ButtonClick, uiCopyLeftButton.ButtonClick
      ' Handles the per-cell copy buttons for both directions. The button's Tag must hold a
      ' CopyInfo that describes the view, row, source column and direction.
      Using log.VerboseCall
         Dim button As ButtonEdit = TryCast(sender, ButtonEdit)
         ' A button without a Tag has nothing to copy and is ignored.
         If button Is Nothing OrElse button.Tag Is Nothing Then
            Exit Sub
         End If

         Dim copyInfo As CopyInfo = DirectCast(button.Tag, CopyInfo)
         If copyInfo Is Nothing OrElse Not copyInfo.Valid OrElse _controller Is Nothing Then
            Exit Sub
         End If

         ' Reads the row from the CopyInfo view, so detail views and the main view are handled
         ' alike.
         Dim row As DataRow = copyInfo.View.GetDataRow(copyInfo.RowHandle)

         ' On success both the source view and the main grid are repainted, because a copy can
         ' change the difference flags shown in either. The button is then hidden.
         If _controller.Copy(copyInfo.CopyDirection, copyInfo.FromColumnFieldName, row, copyInfo.View) Then
            copyInfo.View.Invalidate()
            uiReportData.Invalidate()
            button.Visible = False
         Else
            ' A failed copy only shows a message; the grid and button are left as they were.
            MessageBox.Show(MLString.ml_string(161, "An unexpected error occurred.  Please try again."))
         End If
      End Using
   End Sub

End Class
