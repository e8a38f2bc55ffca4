Imports System.Data
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.TreeViewCollection
Imports Basler.BESTCOMSPro.ScreenLibrary

''' <summary>
''' The screens the device plug-ins open, each over the stand-in's settings file as a plug-in's
''' domain holds it, opened through the controller the plug-in names.
''' </summary>
Public Class ScreenTests

    ''' <summary>Opens a screen the way the main view opens a tree node: controller, then view.</summary>
    Private Shared Function OpenScreen(Of T As BaseDataController)(app As DeviceAppDomain, viewName As String) As T
        Dim controller As T = CType(app.CreateController(GetType(T).Name), T)
        controller.Initialize(app, New TreeViewItem With {.ControllerName = GetType(T).Name, .ViewName = viewName,
                                                          .TreeNodeName = viewName, .ViewNameSuffix = String.Empty})
        Return controller
    End Function

    ''' <summary>
    ''' Runs the action on the first idle moment the (modal) form whose class has the given name is
    ''' showing.
    ''' </summary>
    Private Shared Sub WhenShown(formClass As String, act As Action(Of Form))
        Dim handler As EventHandler = Nothing
        handler = Sub()
                      Dim form As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = formClass AndAlso f.Visible)
                      If form IsNot Nothing Then
                          RemoveHandler Application.Idle, handler
                          act(form)
                      End If
                  End Sub
        AddHandler Application.Idle, handler
    End Sub

    <Fact>
    Public Sub SettingsReportListsThePortsOfTheSettingsFile()
        Dim app As New DeviceAppDomain()
        Dim controller As SettingsReportController = OpenScreen(Of SettingsReportController)(app, "SettingsReportView")

        Dim grid As DevExpress.XtraGrid.GridControl = CType(controller.View.Controls.Find("uiReport", True).Single(), DevExpress.XtraGrid.GridControl)
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim ports = Enumerable.Range(0, view.RowCount).Select(Function(i) CStr(view.GetRowCellValue(i, "BlockName")) & "." & CStr(view.GetRowCellValue(i, "PortName")))
        Assert.Contains("AVR.SETPOINT", ports)
    End Sub

    <Fact>
    Public Sub PurchaseRefusesAKeyTheDeviceDidNotIssue()
        Dim app As New DeviceAppDomain()
        Dim message As String = Nothing
        WhenShown("PurchaseBlockDialog",
            Sub(dialog)
                WhenShown("CustomMessageBox",
                    Sub(box)
                        message = String.Join(" ", box.Controls.Find("uiMessage", True).Select(Function(c) c.Text))
                        box.Close()
                    End Sub)
                dialog.Controls.Find("uiActivationKey", True).Single().Text = "AAAAAAAAAAAAAAAA"
                CType(dialog.Controls.Find("uiPurchase", True).Single(), Button).PerformClick()
                dialog.Close()
            End Sub)

        Using dialog As New PurchaseBlockDialog()
            dialog.ShowDialog(app)
        End Using

        Assert.Empty(app.Purchased)
        Assert.Contains("Unable to purchase block", message)
    End Sub
End Class
