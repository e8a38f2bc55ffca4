' Lets the user choose which block groups a settings report covers, and whether it shows inputs,
' parameters and output user descriptions, raising SetupChanged when those choices take effect.
' Initialize(report) copies the report's settings into properties, rebuilds a checked list of
' groups and then pushes every property into the controls. Each group's check mark lives on a
' LocalBlockGroup in _localGroups, which is bound to the list; UpdateCheckedItems copies the marks
' onto the list, and ApplyFilter turns them into SelectedBlockGroups. With the Apply button shown,
' group choices take effect only on Apply; without it, each item check applies them at once.
Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel

Friend Class SettingsReportSetupControl

    Public Enum Orientation
        Horizontal
        Vertical
    End Enum

    Public Event SetupChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' When False, the Apply button is hidden and the ItemCheck handler calls ApplyFilter on every
    ''' item check.
    ''' </summary>
    Private _applyButtonVisible As Boolean = True
    Private ReadOnly _blockGroups As New BlockGroups()
    ''' <summary>
    ''' Holds one entry per group in _blockGroups with its pending check mark. It is the list's data
    ''' source, so GetItem and FindItem work with these same objects.
    ''' </summary>
    Private ReadOnly _localGroups As New List(Of LocalBlockGroup)
    Private _orientation As Orientation = Orientation.Horizontal
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger(GetType(SettingsReportSetupControl).FullName)

    Private Class LocalBlockGroup

#Region "Properties"

        Public Property Description As String

        Public Property GroupId As Integer

        Public Property Checked As Boolean

#End Region

    End Class

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region "Properties"

#Region "Public Properties"

    <Browsable(True), Category("Layout")>
    <Description("Controls layout of the Filters group in relation to the checkbox controls.")>
    <DefaultValue(Orientation.Horizontal)>
    Public Property ScreenOrientation As Orientation
        Get
            Return _orientation
        End Get
        Set(ByVal value As Orientation)
            ' Changing the orientation rearranges the controls at once.
            _orientation = value
            ChangeLayout()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Nothing means no selection has been set, and InitializeBlockGroups then checks every group.
    ''' </summary>
    Friend Property SelectedBlockGroups As IEnumerable(Of BlockGroups.BlockGroup)

    Friend Property ShowInputs As Boolean = True

    Friend Property ShowParameters As Boolean = True

    Friend Property UseOutputUserDescription As Boolean = True

#End Region

    '''<summary>Initializes the control with the report's settings.</summary>
    Public Sub Initialize(ByVal report As SettingsReportModel.ReportSettings, Optional ByVal showApplyButton As Boolean = True)
        _applyButtonVisible = showApplyButton
        ' ToList takes a copy of the report's groups at this moment, so later changes to the
        ' report's collection do not alter the selection.
        SelectedBlockGroups = report.SelectedGroups.ToList
        ShowInputs = report.ShowInputs
        ShowParameters = report.ShowParameters
        UseOutputUserDescription = report.UseOutputUserDescriptions
        uiApply.Visible = showApplyButton
        Initialize()
        ' Initialize builds the list before UpdateSetup runs, so UpdateSetup has items whose marks
        ' it can set.
        UpdateSetup()
    End Sub

    Public Sub Initialize()
        InitializeBlockGroups()
        uiShowInputs.Checked = ShowInputs
        uiShowParameters.Checked = ShowParameters
        uiShowOutputUserDescr.Checked = UseOutputUserDescription
    End Sub

    Public Sub UpdateSetup()
        uiShowInputs.Checked = ShowInputs
        uiShowParameters.Checked = ShowParameters
        uiShowOutputUserDescr.Checked = UseOutputUserDescription
        ' SelectedBlockGroups must not be Nothing here, because Where is called on it directly.
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 ' For example, if the selection holds group ids 1 and 3, groups 1
                                 ' and 3 are checked and group 2 is cleared.
                                 group.Checked = SelectedBlockGroups.Where(Function(grp) grp.GroupId = group.GroupId).Select(Function(grp) grp).Any
                             End Sub)
        UpdateCheckedItems()
    End Sub

    Private Sub ApplyFilter()

        ' Only groups that exist in _blockGroups and are checked end up selected, in _blockGroups
        ' order. ToList takes the result now, so later check changes wait for the next apply. The
        ' marks are read from _localGroups: inside ItemCheck, CheckedItems does not yet hold the new state.
        SelectedBlockGroups = (From grp In _blockGroups.Groups Join chkdGroup In _localGroups.Where(Function(group) group.Checked) On grp.GroupId Equals chkdGroup.GroupId Select grp).ToList
        ' SetupChanged is raised even when the selection is unchanged.
        RaiseEvent SetupChanged(Me, New EventArgs)
    End Sub

    Private Sub ChangeLayout()

        Select Case ScreenOrientation
            Case Orientation.Horizontal
                ' Horizontal breaks the flow after the output description box, sets a 50-pixel
                ' left margin on the filter group and a 20-pixel top margin on the inputs box.
                ' Vertical removes the break and sets both margins back to 3.
                FlowLayoutPanel1.SetFlowBreak(uiShowOutputUserDescr, True)
                uiFilterGroup.Margin = New Padding(50, 0, 0, 0)
                uiShowInputs.Margin = New Padding(3, 20, 3, 3)
            Case Orientation.Vertical
                FlowLayoutPanel1.SetFlowBreak(uiShowOutputUserDescr, False)
                uiFilterGroup.Margin = New Padding(3)
                uiShowInputs.Margin = New Padding(3)
        End Select
    End Sub

    Private Sub InitializeBlockGroups()
        _localGroups.Clear()
        _localGroups.AddRange(_blockGroups.Groups.Select(Function(grp) New LocalBlockGroup With {
                                                         .Description = grp.Description,
                                                         .GroupId = grp.GroupId,
                                                         .Checked = (SelectedBlockGroups Is Nothing OrElse SelectedBlockGroups.Where(Function(slct) slct.GroupId = grp.GroupId).Any())
                                                     }))
        ' The list is filled before it is bound. It shows each group's Description and uses
        ' GroupId as the value.
        uiBlockGroups.DataSource = _localGroups
        uiBlockGroups.DisplayMember = "Description"
        uiBlockGroups.ValueMember = "GroupId"
        UpdateCheckedItems()
    End Sub

    Private Sub UpdateCheckedItems()
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 ' A negative index means the group is not in the list, and that
                                 ' group is skipped.
                                 Dim idx As Integer = uiBlockGroups.FindItem(group)
                                 If idx >= 0 Then uiBlockGroups.SetItemChecked(idx, group.Checked)
                             End Sub)
    End Sub

    ''' <summary>
    ''' Each option checkbox writes its property and raises SetupChanged at once, whether or not the
    ''' Apply button is shown.
    ''' </summary>
    Private Sub uiShowInputs_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowInputs.CheckedChanged
        ShowInputs = uiShowInputs.Checked
        RaiseEvent SetupChanged(Me, e)
    End Sub

    Private Sub uiShowParameters_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowParameters.CheckedChanged
        ShowParameters = uiShowParameters.Checked
        RaiseEvent SetupChanged(Me, e)
    End Sub

    Private Sub uiShowOutputUserDescr_CheckedChanged(sender As Object, e As EventArgs) Handles uiShowOutputUserDescr.CheckedChanged
        UseOutputUserDescription = uiShowOutputUserDescr.Checked
        RaiseEvent SetupChanged(Me, e)
    End Sub

    Private Sub uiApply_Click(sender As Object, e As EventArgs) Handles uiApply.Click
        ApplyFilter()
    End Sub

    Private Sub uiBlockGroups_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles uiBlockGroups.ItemCheck
        ' e.State holds the new state before the list updates, so the mark is written to the bound
        ' group object from there.
        CType(uiBlockGroups.GetItem(e.Index), LocalBlockGroup).Checked = (e.State = CheckState.Checked)
        If Not _applyButtonVisible Then ApplyFilter()
    End Sub

    Private Sub uiCheckAll_Click(sender As Object, e As EventArgs) Handles uiCheckAll.Click
        ' The bulk buttons change only the local marks and the list. SelectedBlockGroups changes
        ' only when ApplyFilter runs.
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 group.Checked = True
                             End Sub)
        UpdateCheckedItems()
    End Sub

    Private Sub uiUncheckAll_Click(sender As Object, e As EventArgs) Handles uiUncheckAll.Click
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 group.Checked = False
                             End Sub)
        UpdateCheckedItems()
    End Sub

    Private Sub uiInvert_Click(sender As System.Object, e As System.EventArgs) Handles uiInvert.Click
        _localGroups.ForEach(Sub(ByVal group As LocalBlockGroup)
                                 group.Checked = Not group.Checked
                             End Sub)
        UpdateCheckedItems()
    End Sub

End Class
