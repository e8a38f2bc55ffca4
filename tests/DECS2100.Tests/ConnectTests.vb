Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' File > Connect as the shell hands the connection to the DECS-2100 plug-in, on an application
''' database that holds none of the settings the device's jobs store on their first read.
''' </summary>
Public Class ConnectTests

    <Fact>
    Public Sub FirstConnectOnAFreshDatabaseOpensTheWindow()
        Using db As New AppDatabase()
            db.ExecuteQuery("DELETE FROM AppSettings WHERE SettingName IN ('SseHeaderRefreshMS', 'SseDataUpdateMS', 'ControllerUpdateInterval', 'ControllerUpdateEnabled')")
        End Using
        AppDatabase.Cleanup()
        Using device As New ConnectedDevice(withShell:=True)
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), device.Shell, device.Connection)
            Dim result As Boolean? = Nothing
            AddHandler app.DomainInitialized, Sub(cancel) result = Not cancel
            app.ProcessShellCommand(ShellCommands.Command.Initialize)
            Dim until As Date = Date.Now.AddSeconds(60)
            Do While result Is Nothing AndAlso Date.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop

            Assert.True(result)
            Assert.Contains("DECS-2100", device.Shell.MdiChildren.Single().Text)
        End Using
    End Sub

    ''' <summary>
    ''' File > Close of a device's window lets go of its link (the program keeps one per IP address), so a
    ''' Connect after the device restarted opens the window again.
    ''' </summary>
    <Fact>
    Public Sub ConnectAfterTheDeviceRestartedOpensTheWindow()
        Using device As New StandIn("DECS-2100"), shell As New Form With {.IsMdiContainer = True, .Visible = True}
            Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell, device.Connect())
            app.ProcessShellCommand(ShellCommands.Command.Initialize)
            Application.DoEvents()
            app.ProcessShellCommand(ShellCommands.Command.ClosePlugin)
        End Using
        Using restarted As New ConnectedDevice(withShell:=True)
            restarted.Open()
            Assert.Contains("DECS-2100", restarted.Shell.MdiChildren.Single().Text)
        End Using
    End Sub

End Class
