''' <summary>
''' Links a status view to its controller and looks up the name of the block the view shows, which
''' the help button passes on to open that block's help; until Initialize runs, the controller is
''' Nothing and the lookup returns an empty string.
''' </summary>
Public Class BridgeStatusView
    Implements BridgeStatusController.IBridgeStatusView

    Private _controller As BridgeStatusController

#Region " Base view "
    ''' <summary>
    ''' Initializes the view with a reference to the controller that's using it.
    ''' </summary>
    ''' <param name="controller">The controller managing this view.</param>
    Public Overloads Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        ' TryCast yields Nothing for any other controller type, and the later null checks guard
        ' against that.
        _controller = TryCast(controller, BridgeStatusController)
    End Sub

    Friend Function GetViewBlockName() As String
        Dim blockName As String = String.Empty

        If _controller IsNot Nothing Then
            Dim blockNum As Integer = _controller.GetViewBlockNumber(Me.Name)
            ' The view's Name picks the block number; if the block list returns no block, the name
            ' stays empty.
            Dim blk As ccTool.App.IBlock = _controller.App.BlockList.GetBlock(blockNum)
            If blk IsNot Nothing Then
                blockName = blk.BlockName
            End If
        End If

        Return blockName

    End Function

    Private Function IBridgeStatusView_GetViewBlockName() As String Implements BridgeStatusController.IBridgeStatusView.GetViewBlockName
        Return GetViewBlockName()
    End Function

#End Region

#Region " Help "

    Private Sub uiHelp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelp.ItemClick
        If _controller IsNot Nothing Then
            _controller.ShowBlockHelp(GetViewBlockName)
        End If
    End Sub

#End Region

End Class
