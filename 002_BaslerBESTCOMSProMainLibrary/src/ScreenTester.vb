''' <summary>
''' Stress-tests screens by opening and closing them again and again while process memory is shown.
''' Show copies the metering and settings explorer trees into two check trees and uses reflection to
''' get the MDI controller and its tree data. Show must run before Start, since the test timer's
''' ticks use the fields it sets. After Start, ticks alternate between opening every checked, ready
''' screen and closing all metering and settings windows, until the iteration count runs out.
''' </summary>
Public Class ScreenTester

#Region "Private Members"

    Private _app As IApplication
    Private _testIterations As Integer = 10
    Private _testCycle As TimeSpan = TimeSpan.FromSeconds(10)
    ''' <summary>
    ''' The 10000 ms here is only a default; Start replaces Interval with the open time typed by the
    ''' user.
    ''' </summary>
    Private _testTimer As Timer = New System.Windows.Forms.Timer With {.Interval = 10000, .Enabled = False}
    ''' <summary>
    ''' Flipped at the end of every test tick to choose whether the next tick opens screens or
    ''' closes them.
    ''' </summary>
    Private _testViewOpen As Boolean = False
    Private _mdiController As IMainMDIViewController
    Private _meteringTreeViewCollection As Basler.BESTCOMSPro.MainLibrary.TreeViewCollection
    Private _settingsTreeViewCollection As Basler.BESTCOMSPro.MainLibrary.TreeViewCollection

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' _app has to be set first because LoadTreeViews reads the explorers from it.
    ''' </summary>
    Public Shadows Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal app As IApplication)
        _app = app

        LoadTreeViews()

        ' Grab a handle on the controller and on the TreeViewItems
        Dim controllerProperty = GetType(BaseDomain).GetProperty("MainMDIViewController", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        ' If the property is not found by reflection, the controller and both collections stay
        ' Nothing.
        If controllerProperty IsNot Nothing Then
            ' GetValue uses _app as the target instance, so it must actually be a BaseDomain;
            ' otherwise reflection throws.
            _mdiController = CType(controllerProperty.GetValue(_app, Nothing), IMainMDIViewController)
            Dim meteringTreeProperty = GetType(BaseMainMDIViewController).GetProperty("MeteringTreeData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim settingsTreeProperty = GetType(BaseMainMDIViewController).GetProperty("SettingsTreeData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If meteringTreeProperty IsNot Nothing Then
                _meteringTreeViewCollection = CType(meteringTreeProperty.GetValue(_mdiController, Nothing), TreeViewCollection)
            End If
            If settingsTreeProperty IsNot Nothing Then
                _settingsTreeViewCollection = CType(settingsTreeProperty.GetValue(_mdiController, Nothing), TreeViewCollection)
            End If
        End If
        uiIterations.Text = _testIterations.ToString
        uiOpenTime.Text = _testCycle.TotalSeconds.ToString
        ' The memory display runs from the moment the form opens, whether or not a test is
        ' running.
        uiProcessTimer.Start()
        MyBase.Show(owner)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Recursively sets every descendant to the parent's state. The AfterCheck handlers detach
    ''' themselves first so these changes do not raise the event again.
    ''' </summary>
    Private Sub CheckChildren(ByVal node As TreeNode, ByVal check As Boolean)
        For Each child As TreeNode In node.Nodes
            child.Checked = check
            CheckChildren(child, check)
        Next
    End Sub

    ''' <summary>
    ''' Walks up to the root marking every ancestor checked. Unchecking a node never unchecks its
    ''' ancestors.
    ''' </summary>
    Private Sub CheckParent(ByVal node As TreeNode)
        If node IsNot Nothing Then
            node.Checked = True
            CheckParent(node.Parent)
        End If
    End Sub

    ''' <summary>
    ''' Depth-first, with each node listed before its descendants: checked root A with a checked
    ''' child B gives [A, B]. A Nothing collection gives an empty list.
    ''' </summary>
    Private Function GetCheckedNodes(ByVal nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim returnNodes As New List(Of TreeNode)()
        If nodes IsNot Nothing Then
            For Each child As TreeNode In nodes
                If child.Checked Then
                    returnNodes.Add(child)
                End If
                returnNodes.AddRange(GetCheckedNodes(child.Nodes))
            Next
        End If
        Return returnNodes
    End Function

    ''' <summary>
    ''' Clones keep the tester trees apart from the explorers; the cloned Tag values later serve as
    ''' keys into the tree collections.
    ''' </summary>
    Private Sub LoadTreeViews()
        For Each node As TreeNode In _app.MainView.MeteringExplorer.uiTreeView.Nodes()
            uiMeteringTree.Nodes.Add(CType(node.Clone, TreeNode))
        Next
        For Each node As TreeNode In _app.MainView.SettingsExplorer.uiTreeView.Nodes()
            uiSettingsTree.Nodes.Add(CType(node.Clone, TreeNode))
        Next
    End Sub

    ''' <summary>
    ''' Stopping and disposing the test timer means no open or close tick runs after the form goes
    ''' away.
    ''' </summary>
    Private Sub ScreenTester_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _testTimer IsNot Nothing Then
            _testTimer.Stop()
            _testTimer.Dispose()
            _testTimer = Nothing
        End If
        If uiProcessTimer IsNot Nothing Then
            uiProcessTimer.Stop()
        End If
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub uiMeteringTree_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles uiMeteringTree.AfterCheck
        ' The handler is detached while child and parent checks are set, and re-attached
        ' afterwards.
        RemoveHandler uiMeteringTree.AfterCheck, AddressOf uiMeteringTree_AfterCheck
        CheckChildren(e.Node, e.Node.Checked)
        If e.Node.Checked Then
            CheckParent(e.Node.Parent)
        End If
        AddHandler uiMeteringTree.AfterCheck, AddressOf uiMeteringTree_AfterCheck
    End Sub

    Private Sub uiProcessTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiProcessTimer.Tick
        Dim p As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        ' "N0" shows the byte count with group separators and no decimals.
        uiMemoryUsage.Text = p.PrivateMemorySize64.ToString("N0")
    End Sub

    Private Sub uiSettingsTree_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles uiSettingsTree.AfterCheck
        RemoveHandler uiSettingsTree.AfterCheck, AddressOf uiSettingsTree_AfterCheck
        CheckChildren(e.Node, e.Node.Checked)
        If e.Node.Checked Then
            CheckParent(e.Node.Parent)
        End If
        AddHandler uiSettingsTree.AfterCheck, AddressOf uiSettingsTree_AfterCheck
    End Sub

    Private Sub uiStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiStart.Click
        ' Reset because the previous run counted the field down to zero; an unparsable or
        ' non-positive entry falls back to 10.
        _testIterations = 10
        ' CInt rounds the text, so "0.4" becomes 0 and falls back to the default of 10.
        If IsNumeric(uiIterations.Text) AndAlso CInt(uiIterations.Text) > 0 Then
            _testIterations = CInt(uiIterations.Text)
        End If
        If IsNumeric(uiOpenTime.Text) AndAlso CInt(uiOpenTime.Text) > 0 Then
            _testCycle = TimeSpan.FromSeconds(CInt(uiOpenTime.Text))
        End If
        uiIterations.Enabled = False
        uiOpenTime.Enabled = False
        uiStart.Enabled = False
        uiProgressBar.Maximum = _testIterations
        uiProgressBar.Visible = True
        ' For example, an open time of 10 seconds gives an interval of 10000 ms.
        _testTimer.Interval = CInt(_testCycle.TotalMilliseconds)
        _testTimer.Enabled = True
        AddHandler _testTimer.Tick, AddressOf _testTimer_Tick
    End Sub

    ''' <summary>
    ''' Each open tick decrements the count, and the run ends on the tick that brings it to zero.
    ''' With 3 iterations: tick 1 opens (count 2), tick 2 closes, tick 3 opens (count 1), tick 4
    ''' closes, tick 5 ends the run. A run therefore opens screens count minus one times.
    ''' </summary>
    Private Sub _testTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If _testViewOpen Then
            _mdiController.CloseAllMeteringWindows()
            _mdiController.CloseAllSettingsWindows()
        Else
            _testTimer.Enabled = False
            _testIterations -= 1
            ' Shows completed iterations: with Maximum 3 and the count now 2, the bar reads 1.
            uiProgressBar.Value = uiProgressBar.Maximum - _testIterations
            If _testIterations > 0 Then
                ' Check our iteration limit
                For Each child As TreeNode In GetCheckedNodes(uiMeteringTree.Nodes)
                    ' Get our TreeViewItem for this node and open it if necessary.
                    Dim item As TreeViewCollection.TreeViewItem = _meteringTreeViewCollection(child.Tag.ToString)
                    ' The item is looked up by the node's Tag, and it is opened only when it is a
                    ' valid screen, enabled and ready.
                    If item.IsValidScreen AndAlso item.IsEnabled AndAlso item.IsScreenReady Then
                        Me._mdiController.OpenNewView(item, item.ViewType)
                    End If
                Next

                For Each child As TreeNode In GetCheckedNodes(uiSettingsTree.Nodes)
                    ' Get our TreeViewItem for this node and open it if necessary.
                    Dim item As TreeViewCollection.TreeViewItem = _settingsTreeViewCollection(child.Tag.ToString)
                    If item.IsValidScreen AndAlso item.IsEnabled AndAlso item.IsScreenReady Then
                        Me._mdiController.OpenNewView(item, item.ViewType)
                    End If
                Next
                _testTimer.Enabled = True
            Else
                uiIterations.Enabled = True
                uiOpenTime.Enabled = True
                uiStart.Enabled = True
                _testTimer.Enabled = False
                uiProgressBar.Visible = False
                ' The handler is detached so the next Start, which attaches it again, leaves only
                ' one subscription.
                RemoveHandler _testTimer.Tick, AddressOf _testTimer_Tick
            End If
        End If
        ' The flag flips after either branch, so open and close ticks alternate.
        _testViewOpen = Not _testViewOpen
    End Sub

#End Region

End Class
