Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Docked tree panel. It reports the node the user picked through TreeItemSelected, 100 ms after
''' the mouse press or Enter key.
''' </summary>
Public Class MainMDITreeView
    Inherits DockContent

    ''' <summary>
    ''' Represents the method that will handle the <see cref="TreeItemSelected"/> event of a <see cref="MainMDITreeView"/> control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">An <see cref="System.Windows.Forms.TreeViewEventArgs"/> object that contains the event arguments.</param>
    Public Delegate Sub TreeItemSelectedEventHandler(ByVal sender As Object, ByVal e As TreeViewEventArgs)

    ''' <summary>
    ''' Represents the method that will handle the <see cref="DockStateClosed"/> event of a <see cref="MainMDITreeView"/> control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">An <see cref="System.EventArgs"/> object that contains the event arguments.</param>
    Public Delegate Sub DockStateClosedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Shadows Event TreeItemSelected As TreeItemSelectedEventHandler

    Public Event DockStateClosed As DockStateClosedEventHandler

    ''' <summary>
    ''' One-shot delay between a press and its report. Expand or collapse in that window clears
    ''' _node, so that press is not reported.
    ''' </summary>
    Private WithEvents _clickTimer As New Timer
    Private _node As TreeNode
    Private _action As TreeViewAction = TreeViewAction.Unknown

    Public Sub New()
        InitializeComponent()
        ' Set default icon for window
        Me.Icon = Utilities.ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")
    End Sub

    ''' <summary>
    ''' Clicking a node with the mouse.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub uiTreeView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiTreeView.MouseDown

        ' While a press is pending, further presses are ignored, so a double click within 100 ms
        ' gives one report.
        If _node Is Nothing Then
            ' A press on empty space leaves _node Nothing, so the tick reports nothing.
            _node = uiTreeView.GetNodeAt(e.X, e.Y)
            _action = TreeViewAction.ByMouse
            _clickTimer.Interval = 100
            _clickTimer.Enabled = True
        End If
    End Sub

    Private Sub uiTreeView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiTreeView.KeyUp
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Enter Then
            ' We do NOT use a timer if the Enter key is pressed.  This triggers a faster, immediate Double Click
            If _node Is Nothing Then
                ' Enter reports the highlighted node, not the one under the pointer.
                _node = uiTreeView.SelectedNode
                _action = TreeViewAction.ByKeyboard
                _clickTimer.Interval = 100 ' milliseconds
                _clickTimer.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A node has been collapsed - reset the current node so that allow a timer to react.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub uiTreeView_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles uiTreeView.AfterCollapse
        _node = Nothing
    End Sub

    ''' <summary>
    ''' A node has been expanded - reset the current node so that allow a timer to react.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">An <see cref="TreeViewEventArgs"/> object that contains the event arguments.</param>
    Private Sub uiTreeView_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles uiTreeView.AfterExpand
        _node = Nothing
    End Sub

    Private Sub clickTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _clickTimer.Tick
        ' Single click
        _clickTimer.Enabled = False

        If Not _node Is Nothing Then
            Dim args As New TreeViewEventArgs(_node, _action)
            RaiseEvent TreeItemSelected(uiTreeView, args)
            ' Cleared after raising so the next press can be captured.
            _node = Nothing
        End If
    End Sub

    '''<summary>
    '''This event fires each time the tree is set to visible.  
    '''</summary>
    Private Sub MainMDITreeView_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
    End Sub

    Private Sub MainMDITreeView_DockStateChanged(sender As Object, e As System.EventArgs) Handles Me.DockStateChanged
        ' HideOnClose is set, so closing the panel hides it, and this is the close signal.
        If Me.DockState = DockState.Hidden Then
            RaiseEvent DockStateClosed(sender, e)
        End If
    End Sub
End Class
