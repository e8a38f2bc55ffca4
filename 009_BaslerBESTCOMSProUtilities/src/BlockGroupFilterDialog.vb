' Lets the user choose which block groups a filter should include and reports the choice through
' the ApplyFilter event. Show or ShowDialog stores an optional preselection. When the form is
' shown, each group is copied into a LocalBlockGroup wrapper, and the wrappers are bound to the
' uiGroups checked list. The bulk buttons change the wrappers' flags and then push them onto the
' list, while ItemCheck copies the user's clicks back into the wrappers. Apply raises the event,
' Close raises it and closes, and Cancel only closes.
Imports DevExpress.XtraEditors.Controls

Public Class BlockGroupFilterDialog

    ''' <summary>
    ''' Holds each group's check state apart from the list, so the bulk buttons can change flags
    ''' before syncing them.
    ''' </summary>
    Private Class LocalBlockGroup
        Property Description As String
        Property GroupId As Integer
        Property Checked As Boolean
    End Class

    Public Class BlockGroupFilterEventArgs
        Property AllGroups As IEnumerable(Of BlockGroups.BlockGroup)
        Property SelectedGroups As IEnumerable(Of BlockGroups.BlockGroup)
    End Class

    ''' <summary>
    ''' A method to handle the ApplyFilter event of a BlockGroupFilterDialog.
    ''' </summary>
    ''' <param name="sender">The object that raised the event.</param>
    ''' <param name="e">BlockGroupFilterEventArgs</param>
    Public Event ApplyFilter(sender As Object, e As BlockGroupFilterEventArgs)

    Private ReadOnly _blockGroups As New BlockGroups
    Private ReadOnly _localGroups As New List(Of LocalBlockGroup)
    ''' <summary>
    ''' A value of Nothing makes every group start checked.
    ''' </summary>
    Private _selectedGroups As IEnumerable(Of BlockGroups.BlockGroup)
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.BlockGroupFilters")

    Public Overloads Sub Show(owner As ContainerControl, Optional selectedGroups As IEnumerable(Of BlockGroups.BlockGroup) = Nothing)
        _selectedGroups = selectedGroups
        MyBase.Show(owner)
    End Sub

    Public Overloads Function ShowDialog(owner As ContainerControl, Optional selectedGroups As IEnumerable(Of BlockGroups.BlockGroup) = Nothing) As DialogResult
        _selectedGroups = selectedGroups
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' FindItem locates each wrapper's list entry, and wrappers not found (a negative index) are
    ''' skipped.
    ''' </summary>
    Private Sub UpdateCheckedItems()
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 Dim itemIndex = uiGroups.FindItem(group)
                                 If (itemIndex >= 0) Then uiGroups.SetItemChecked(itemIndex, group.Checked)
                             End Sub)
    End Sub

    Private Sub RaiseApplyFilterEvent()
        ' Create args.
        Dim args As New BlockGroupFilterEventArgs With {.AllGroups = _blockGroups.Groups}
        ' Joining on GroupId keeps the order of _blockGroups.Groups. For example, if the checked
        ' items have ids 3 and 1, the groups come out in the source order rather than the check
        ' order.
        args.SelectedGroups = _blockGroups.Groups.Join(uiGroups.CheckedItems.Cast(Of Object), Function(grp) grp.GroupId, Function(chkdGroup) DirectCast(chkdGroup, LocalBlockGroup).GroupId, Function(grp, chkdGroup) grp)
        ' Raise the event.
        RaiseEvent ApplyFilter(Me, args)
    End Sub

    Private Sub BlockGroupFilters_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _localGroups.Clear()
        ' A group starts checked if no preselection was given or if any preselected group has its
        ' id. For example, a preselection holding id 2 checks only group 2.
        _localGroups.AddRange(_blockGroups.Groups.Select(Function(grp) New LocalBlockGroup() With {.Description = grp.Description, .GroupId = grp.GroupId, .Checked = (_selectedGroups Is Nothing OrElse (Aggregate slctdGrp In _selectedGroups Where slctdGrp.GroupId = grp.GroupId Into Any))}))
        uiGroups.DataSource = _localGroups
        uiGroups.DisplayMember = "Description"
        uiGroups.ValueMember = "GroupId"
        UpdateCheckedItems()
    End Sub

    Private Sub uiApply_Click(sender As Object, e As EventArgs) Handles uiApply.Click
        ' Raise the event.
        RaiseApplyFilterEvent()
    End Sub

    Private Sub uiClose_Click(sender As Object, e As EventArgs) Handles uiClose.Click
        ' Raise the event.
        RaiseApplyFilterEvent()
        Me.Close()
    End Sub

    Private Sub uiCheckAll_Click(sender As Object, e As EventArgs) Handles uiCheckAll.Click
        _localGroups.ForEach(Sub(ByVal grp As LocalBlockGroup) grp.Checked = True)
        UpdateCheckedItems()
    End Sub

    Private Sub uiUncheckAll_Click(sender As Object, e As EventArgs) Handles uiUncheckAll.Click
        _localGroups.ForEach(Sub(ByVal grp As LocalBlockGroup) grp.Checked = False)
        UpdateCheckedItems()
    End Sub

    Private Sub uiInvert_Click(sender As Object, e As EventArgs) Handles uiInvert.Click
        _localGroups.ForEach(Sub(ByVal grp As LocalBlockGroup) grp.Checked = Not grp.Checked)
        UpdateCheckedItems()
    End Sub

    Private Sub uiGroups_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles uiGroups.ItemCheck
        ' e.State is the state the item is about to take, so the wrapper is updated to match
        ' before the check completes.
        DirectCast(uiGroups.GetItem(e.Index), LocalBlockGroup).Checked = (e.State = CheckState.Checked)
    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        ' Closes without raising ApplyFilter, so handlers keep only the filters applied earlier.
        Me.Close()
    End Sub

End Class
