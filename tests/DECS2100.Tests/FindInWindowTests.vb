Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Find in Window of the diagram (Block > Find in Window > Execution (File)) opens the window it names by controller
''' and suffix, as the DECS-2100 settings tree lists it.
''' </summary>
Public Class FindInWindowTests

    <Fact>
    Public Sub TheExecutionViewOfTheFileOpensByTheNameFindInWindowGives()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Application.DoEvents()

        ' As BaseDomain.FindInWindow opens the window of "ExecutionController;File" before it finds the block there.
        Dim windows As IMainMDIViewController = CType(app, IApplication).MainMDIViewController
        windows.OpenNewView("ExecutionController", TreeViewCollection.TreeViewLoadType.Settings, "File")
        Dim controller As BaseController = windows.GetController("ExecutionController", TreeViewCollection.TreeViewLoadType.Settings, "File")
        Assert.NotNull(controller)
        Assert.IsType(Of Basler.BESTCOMSPro.ScreenLibrary.ExecutionView)(controller.View)
        app.ClosePlugin()
        shell.Close()
    End Sub

    <Fact>
    Public Sub FindInAnOpenDiagramPansItToTheBlock()
        Dim shell As New Form With {.IsMdiContainer = True, .Size = New Drawing.Size(1000, 800)}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Dim windows As IMainMDIViewController = CType(app, IApplication).MainMDIViewController
        windows.OpenNewView("DiagramViewController", TreeViewCollection.TreeViewLoadType.Settings, "File")
        Application.DoEvents()

        ' As Tools > Find > Diagram (File) hands on a block chosen in the find dialog, with its diagram already open.
        app.FindInWindow(New IFindInWindowApp.FindInfo With {.ControllerNameAndType = "DiagramViewController;File", .BlockName = "RTC"})
        Dim controller As BaseController = windows.GetController("DiagramViewController", TreeViewCollection.TreeViewLoadType.Settings, "File")
        Dim area As Control = controller.View.Controls.Find("uiDrawArea", True).Single()
        Dim diagram As Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper = CType(controller.GetType().GetProperty("DiagramView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controller), Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper)
        Assert.Equal("RTC", diagram.GetObjectAtPosition(area.ClientSize.Width \ 2, area.ClientSize.Height \ 2).Block.BlockName)
        app.ClosePlugin()
        shell.Close()
    End Sub

End Class
