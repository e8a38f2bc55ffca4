''' <summary>
''' General Settings > Monitor View Setup of the DECS-2100 window of the stand-in's settings file: a monitor made there is
''' saved, and its view (System Views > Monitor Views) opens with the entry defined.
''' </summary>
Public Class MonitorSetupTests

    <Fact>
    Public Sub AMonitorMadeInMonitorViewSetupIsSavedAndItsViewOpens()
        Dim shell As New Windows.Forms.Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Basler.BESTCOMSPro.DECS_2100.Domain = FileWindow.Open(shell)
        Dim windows As Basler.BESTCOMSPro.MainLibrary.IMainMDIViewController = CType(app, Basler.BESTCOMSPro.MainLibrary.IApplication).MainMDIViewController
        Dim settings As Basler.BESTCOMSPro.MainLibrary.TreeViewCollection.TreeViewLoadType = Basler.BESTCOMSPro.MainLibrary.TreeViewCollection.TreeViewLoadType.Settings
        windows.OpenNewView("MonitorSettingsController", settings)
        Dim setup As Windows.Forms.Control = windows.GetController("MonitorSettingsController", settings).View
        Dim click As Action(Of String) = Sub(name) CType(setup.Controls.Find(name, True).Single(), Windows.Forms.Button).PerformClick()
        Dim monitors As Windows.Forms.ListBox = CType(setup.Controls.Find("uiMonitorList", True).Single(), Windows.Forms.ListBox)

        ' Add Monitor, Add, a name, Apply (the Register tab's coils as offered), Save.
        click("uiAddMonitor")
        Dim id As String = CStr(monitors.SelectedValue)
        click("uiAdd")
        setup.Controls.Find("uiName", True).Single().Text = "Coils"
        click("uiApply")
        click("uiSave")

        ' The tree names the monitor by its id, the suffix its view opens under.
        windows.OpenNewView("MonitorViewController", settings, id)
        Dim view As Windows.Forms.Control = windows.GetController("MonitorViewController", settings, id).View
        ' The 32 coils from coil 0 that the Register tab offers, named by the entry and its controller.
        Dim grid As Windows.Forms.DataGridView = CType(view.Controls.Find("uiDataGrid", True).Single(), Windows.Forms.DataGridView)
        Assert.Equal(32, grid.Rows.Count)
        Assert.Equal("Coils (Ctrlr 1)", grid.Rows(0).Cells(0).FormattedValue)

        monitors.SelectedValue = id
        click("uiRemoveMonitor")
        app.ClosePlugin()
        shell.Close()
    End Sub

End Class
