' Shows a grid listing each application block with its execution strategy index for the File, RAM
' and Flash configurations. The rows are built when the screen is initialized and rebuilt whenever
' the refresh button is clicked.
Imports Basler.BESTCOMSPro.ccTool.App
Public Class BlockExecutionOrder
#Region "Private Classes"
    ''' <summary>
    ''' One grid row, holding a block name and its index for each configuration type.
    ''' </summary>
    Private Class BlockData
        Public Property Name As String
        Public Property FileExecutionIndex As Integer
        Public Property RAMExecutionIndex As Integer
        Public Property FlashExecutionIndex As Integer
    End Class
#End Region
#Region "Private Members"
    Private _app As MainLibrary.IApplication
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' _app is assigned before LoadBlocks runs, because LoadBlocks reads the block list through it.
    ''' </summary>
    Public Overrides Sub Initialize(controller As MainLibrary.BaseController)
        _app = controller.App
        MyBase.Initialize(controller)
        LoadBlocks()
    End Sub
#End Region

#Region "Private Methods"
    Private Sub LoadBlocks()
        ' Each block is cast to Block to read its index per configuration, and the new data source
        ' replaces the previous rows.
        uiBlockList.DataSource = _app.BlockList.Select(Function(blk) New BlockData() With {.Name = blk.BlockName,
                                                                                            .FileExecutionIndex = CType(blk, Block).get_ExecutionStrategyIndex(Utilities.ConfigType.File),
                                                                                            .RAMExecutionIndex = CType(blk, Block).get_ExecutionStrategyIndex(Utilities.ConfigType.RAM),
                                                                                            .FlashExecutionIndex = CType(blk, Block).get_ExecutionStrategyIndex(Utilities.ConfigType.Flash)})
    End Sub

    ''' <summary>
    ''' Reads the indexes again, so the grid shows changes made since the last load.
    ''' </summary>
    Private Sub uiRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiRefresh.ItemClick
        LoadBlocks()
    End Sub
#End Region
End Class
