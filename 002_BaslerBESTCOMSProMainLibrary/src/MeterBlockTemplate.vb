Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' Base blank meter block control class that all meter block classes start from.
''' </summary>    
Public Class MeterBlockTemplate
    Inherits BaseMeterView
    Dim _app As IApplication
    Dim _controller As BaseController

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        ' ShowBlockHelp uses these, so Initialize must run before the help button is clicked.
        _app = controller.App
        _controller = controller
        ' Only BaseEZMeterController can map a view to a block, so other controllers get no help
        ' button.
        If TypeOf controller IsNot BaseEZMeterController Then
            ShowHelpControl = False
        End If
    End Sub

    ''' <summary>
    ''' Get or set whether the "Help" control is visible.
    ''' </summary>
    Public Property ShowHelpControl As Boolean
        Get
            Return uiMenuBar.Visible
        End Get
        Set(value As Boolean)
            uiMenuBar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Display block help based on the block.
    ''' </summary>
    Protected Sub ShowBlockHelp()
        If TypeOf Controller IsNot BaseEZMeterController Then
            Return
        End If

        ' The block number is looked up from the control's Name, so renaming a view changes which
        ' block's help opens.
        Dim blockNumber As Integer = DirectCast(_controller, BaseEZMeterController).GetViewBlockNumber(Name)

        Dim blk = _app.BlockList.GetBlock(blockNumber)
        ' A number missing from the block list shows no help rather than failing.
        If blk Is Nothing Then
            Return
        End If

        Dim blockHelpView As New BlockHelpView
        blockHelpView.Show(Me, _app, blk.BlockName)
    End Sub


    ''' <summary>
    ''' Event handler for the help button click on this control.
    ''' </summary>
    ''' <param name="sender">Standard event handler info.</param>
    ''' <param name="e">Standard event handler info.</param>
    Private Sub uiHelp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelp.ItemClick
        ShowBlockHelp()
    End Sub

End Class
