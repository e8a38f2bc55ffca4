Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>Viewing an attention (Attentions view, View) opens the logger's data view the device names for it.</summary>
Public Class AttentionViewTests

    <Fact>
    Public Sub ViewingTheDataLoggersAttentionOpensItsGraphView()
        ' An MDI container shown on screen to host the plug-in's windows.
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)

        ' As AttentionsViewController does when the records of the block it views are read.
        CType(app, IApplication).OpenAttentionView("DATA_LOGGER", app.Attentions.GetDocument("DATA_LOGGER"))
        ' Single fails if no open form, or more than one, is titled DATA_LOGGER.
        Dim view As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "DATA_LOGGER")
        ' The view's class is checked by its type name.
        Assert.Equal("EventView", view.GetType().Name)
        ' The view, the plug-in and the shell are closed in that order.
        view.Close()
        app.ClosePlugin()
        shell.Close()
    End Sub

    <Fact>
    Public Sub EachAttentionShowsItsViewLink()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Dim windows As IMainMDIViewController = CType(app, IApplication).MainMDIViewController
        ' Opens the Attentions view; the same three arguments look up its controller on the next
        ' line.
        windows.OpenNewView("AttentionsViewController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty)
        Dim view As BaseView = windows.GetController("AttentionsViewController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty).View
        ' uiData is searched for through all nested child controls, and its main view is cast to a
        ' GridView.
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = CType(CType(view.Controls.Find("uiData", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Pumps messages for up to 10 seconds until the grid has rows, since the assertion below
        ' reads row 0.
        Dim until As Date = Date.Now.AddSeconds(10)
        While grid.RowCount = 0 AndAlso Date.Now < until
            Application.DoEvents()
        End While

        ' The action column is found by its Name.
        Dim viewLink As DevExpress.XtraGrid.Columns.GridColumn = grid.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Single(Function(c) c.Name = "grdViewAction")
        Assert.Equal("View", grid.GetRowCellDisplayText(0, viewLink))
        app.ClosePlugin()
        shell.Close()
    End Sub

End Class
