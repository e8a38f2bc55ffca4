Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Public Class RemoveBlockDialog

    Private _app As IApplication
    Private _plugin As IDeviceApp
    Private _blockList As BlockList
    Private _removeList As List(Of String) = New List(Of String)
    Private removeThis As String

    ''' <summary>
    ''' Displays this form.
    ''' </summary>
    ''' <param name="app">IApplication object</param>
    ''' <param name="blockList">BlockList object for the PSL</param>
    ''' <remarks></remarks>
    Public Overloads Function ShowDialog(app As IApplication, blockList As BlockList) As System.Windows.Forms.DialogResult
        _app = app
        ' Throws before any state is used, so _plugin is never Nothing after this.
        If Not (TypeOf (_app) Is IDeviceApp) Then Throw New Exception(ml_string(991, "Operation not valid for this device."))
        _plugin = TryCast(_app, IDeviceApp)
        _blockList = blockList
        InitializeDisplay()
        Return MyBase.ShowDialog(_app.MainView)
    End Function

    ''' <summary>
    ''' Populates and prepares controls
    ''' </summary>
    Private Sub InitializeDisplay()
        'Populate the list
        For Each block As Block In _blockList
            If block IsNot Nothing Then
                Dim newItem As New ListViewItem
                newItem.Text = block.BlockName
                newItem.Tag = block

                uiRemoveBlockList.Items.Add(newItem)
            End If
        Next

        ' Null entries are skipped, so a list holding only nulls also ends up here.
        If uiRemoveBlockList.Items.Count = 0 Then
            OK_Button.Enabled = False
            Select_Button.Enabled = False
            uiRemoveBlockList.ForeColor = Color.Red
            ' This placeholder has no Tag and cannot be removed, because OK and Select are
            ' disabled.
            uiRemoveBlockList.Items.Add(ml_string(1058, "No blocks to remove."))
        End If

    End Sub

    ''' <summary>
    ''' Handles the close of the dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' OK_Button has no DialogResult of its own, so it must be set here before Close for the
        ' caller to receive OK.
        DialogResult = Windows.Forms.DialogResult.OK
        For i As Integer = 0 To uiRemoveBlockList.Items.Count - 1
            If uiRemoveBlockList.Items(i).Selected Then
                ' Removal goes by the item text, which is the block name, not by the Tag.
                _removeList.Add(uiRemoveBlockList.Items(i).Text)
            End If
        Next
        'Remove the selected blocks
        For Each blockName As String In _removeList
            _plugin.RemoveBlock(blockName)
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selects all the blocks in the list for removal
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Select_Button_Click(sender As System.Object, e As System.EventArgs) Handles Select_Button.Click
        ' Select_Button carries DialogResult Cancel in the designer, which would close the form on
        ' click; resetting it to None keeps the dialog open.
        DialogResult = Windows.Forms.DialogResult.None
        ' With the default HideSelection, selected items are only highlighted while the list has
        ' focus.
        uiRemoveBlockList.Focus()
        For i As Integer = 0 To uiRemoveBlockList.Items.Count - 1
            uiRemoveBlockList.Items(i).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Aborts the removal
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click1(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
