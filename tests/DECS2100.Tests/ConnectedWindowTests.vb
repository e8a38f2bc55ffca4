Imports System.Reflection
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The DECS-2100 window of a connected device (the stand-in), as the shell opens it.</summary>
Public Class ConnectedWindowTests

    <Fact>
    Public Sub AssociateFileNamesTheFileTheUserChooses()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open()
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
            Dim item As DevExpress.XtraBars.BarItem = CType(GetType(MainMDIView).GetProperty("uiConfigurationsAssociateFile", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), DevExpress.XtraBars.BarItem)
            ChoosingFile(file, AddressOf item.PerformClick)
            Assert.Equal(file, app.FileConfigNamenPath)
        End Using
    End Sub

    ''' <summary>Connect with "View memory only" opens the memory view of the device once.</summary>
    <Fact>
    Public Sub ViewMemoryOnlyOpensTheMemoryView()
        Using device As New ConnectedDevice(withShell:=True)
            device.Connection.ConnectionParms.ViewMemoryOnly = True
            device.Open()
            Assert.IsType(Of Basler.BESTCOMSPro.ScreenLibrary.StandaloneMemoryView)(device.Shell.MdiChildren.Single())
        End Using
    End Sub

    ''' <summary>
    ''' Real Time Monitor chosen in the View Explorer again after another screen, as the tree reports a click: the
    ''' open monitor is brought forward and no second one is made.
    ''' </summary>
    <Fact>
    Public Sub RealTimeMonitorChosenAgainIsBroughtForward()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As Domain = device.Open()
            Dim explorer As MainMDITreeView = CType(GetType(MainMDIView).GetProperty("MeteringExplorer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), MainMDITreeView)
            For Each name As String In {"Real Time Monitor", "Metrics", "Real Time Monitor"}
                GetType(MainMDITreeView).GetField("_node", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(explorer, explorer.uiTreeView.Nodes.Cast(Of TreeNode)().Single(Function(node) node.Text = name))
                GetType(MainMDITreeView).GetMethod("clickTimer_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(explorer, {explorer, EventArgs.Empty})
                ' The screen refreshes its settings from the device before the next choice.
                Dim until As Date = Now.AddSeconds(3)
                While Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
            Next
            Dim monitors As BaseView() = app.MeterControllers.Controllers.Cast(Of BaseController)().Select(Function(c) c.View).Where(Function(v) v.Name = "RTView").ToArray()
            Assert.Same(monitors.Single(), app.MainView.uiMeteringDockPanel.ActiveDocument)
        End Using
    End Sub
End Class
