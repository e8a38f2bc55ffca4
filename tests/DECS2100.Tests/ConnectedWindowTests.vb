Imports System.Reflection
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The DECS-2100 window of a connected device (the stand-in), as the shell opens it.</summary>
Public Class ConnectedWindowTests

    <Fact>
    Public Sub AssociateFileNamesTheFileTheUserChooses()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Using device As New StandIn("DECS-2100")
            Dim connection As Basler.BESTCOMSPro.Communications.IConnection = device.Connect()
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell, connection)
            app.ProcessShellCommand(ShellCommands.Command.InitApplication)
            Application.DoEvents()
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
            Dim item As DevExpress.XtraBars.BarItem = CType(GetType(MainMDIView).GetProperty("uiConfigurationsAssociateFile", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app.MainView), DevExpress.XtraBars.BarItem)
            ChoosingFile(file, AddressOf item.PerformClick)
            Assert.Equal(file, app.FileConfigNamenPath)
            connection.Disconnect()
        End Using
        shell.Close()
    End Sub

    ''' <summary>Connect with "View memory only" opens the memory view of the device once.</summary>
    <Fact>
    Public Sub ViewMemoryOnlyOpensTheMemoryView()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Using device As New StandIn("DECS-2100")
            Dim connection As Basler.BESTCOMSPro.Communications.IConnection = device.Connect()
            connection.ConnectionParms.ViewMemoryOnly = True
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell, connection)
            app.ProcessShellCommand(ShellCommands.Command.InitApplication)
            Assert.IsType(Of Basler.BESTCOMSPro.ScreenLibrary.StandaloneMemoryView)(shell.MdiChildren.Single())
            connection.Disconnect()
        End Using
        shell.Close()
    End Sub
End Class
