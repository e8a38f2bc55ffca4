' Lists the blocks of a BlockList that are not yet purchased and passes the names the user selects
' to the device app's PurchaseBlocks. ShowDialog must be used. It rejects apps that are not
' IDeviceApp, fills the list, then shows the dialog modally over the main view. When nothing is
' left to buy, the list shows a red message row and OK and Select All are disabled, so that row
' cannot be submitted.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Partial Public Class PurchaseBlocksDialogAdmin
    Private _app As IApplication
    Private _plugin As IDeviceApp
    Private _blockList As BlockList
    Private _selectList As New List(Of String)

    Private removeThis As String

    Public Overloads Function ShowDialog(app As IApplication, blockList As BlockList) As DialogResult
        _app = app
        If TypeOf _app Is IDeviceApp Then
            _plugin = TryCast(_app, IDeviceApp)
        Else
            Throw New Exception("Operation not valid for this device.")
        End If
        _blockList = blockList
        InitializeDisplay()
        Return Me.ShowDialog(_app.MainView)
    End Function

    Private Sub InitializeDisplay()
        ' Nothing entries and purchased blocks are skipped. Each remaining row shows the block
        ' name and carries the Block in its Tag.
        For Each b As Block In _blockList
            If b IsNot Nothing Then
                If Not b.IsPurchased Then
                    Dim lvi As New ListViewItem
                    lvi.Text = b.BlockName
                    lvi.Tag = b
                    uiBlockList.Items.Add(lvi)
                End If
            End If
        Next

        If uiBlockList.Items.Count = 0 Then
            uiOK.Enabled = False
            uiSelectAll.Enabled = False
            uiBlockList.ForeColor = Color.Red
            uiBlockList.Items.Add(MLString.ml_string(1057, "All Blocks have been purchased."))
        End If

    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles uiOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Only the text of selected rows, which is the block names, is sent to PurchaseBlocks.
        For i As Int32 = 0 To uiBlockList.Items.Count - 1
            If uiBlockList.Items(i).Selected Then
                ' Add to the list
                _selectList.Add(uiBlockList.Items(i).Text)
            End If
        Next

        _plugin.PurchaseBlocks(_selectList)
        Me.Close()
    End Sub

    Private Sub Select_Button_Click(sender As Object, e As EventArgs) Handles uiSelectAll.Click
        ' Resetting to None keeps the modal dialog open after this click.
        Me.DialogResult = DialogResult.None

        uiBlockList.Focus()      ' Force focus on the ListView
        For i As Int32 = 0 To uiBlockList.Items.Count - 1
            uiBlockList.Items(i).Selected = True
        Next
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
