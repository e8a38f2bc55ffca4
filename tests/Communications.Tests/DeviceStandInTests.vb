Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications

' The connections of this assembly's tests share the communications settings: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ModbusConnection over an Ethernet TCP host against the device stand-in (stubs/DeviceStandIn),
''' started as the README starts it.
''' </summary>
Public Class DeviceStandInTests

    <Fact>
    Public Sub ConnectsReadsTablesAndProductInfoAndVerifiesAWrite()
        ' Binding to port 0 lets the system pick a free loopback port. The listener is stopped at
        ' once so the child process can bind that port itself.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test's base directory until a folder holds out/DeviceStandIn.exe. The
        ' trailing slash is trimmed so that GetDirectoryName drops the last folder rather than
        ' only the slash.
        Do Until File.Exists(Path.Combine(dir, "out", "DeviceStandIn.exe"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        ' Runs the executable under mono with the chosen port and --seconds 60. Standard output is
        ' redirected so the test can read from it.
        Using standIn As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --device DECS-2100 --port {1} --seconds 60", Path.Combine(dir, "out", "DeviceStandIn.exe"), port)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
            Try
                ' Blocks until the child writes its first line, which is taken as the sign that it
                ' is ready to accept the connection. The text of that line is not checked.
                standIn.StandardOutput.ReadLine()
                Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Ethernet, .ModBusAddress = 1}
                DirectCast(parms, IConnectionParms).ConnectionHost = New EthernetHost With {.Description = "stand-in", .IPAddressText = "127.0.0.1", .Port = port, .Protocol = EthernetProtocol.TCP}
                Using connection As New ModbusConnection(parms)
                    Assert.True(connection.Connect())
                    Assert.Equal("ECM2", connection.ControllerType)
                    Dim names = connection.TableOfTables.TableList.Select(Function(t) t.TableName).ToList()
                    Assert.Contains("PRODUCT INFO", names)
                    Assert.Contains("LOGIN RAM", names)

                    ' Four bytes written at the start of the STATE CTRL table must read back
                    ' unchanged. xUnit compares the two arrays element by element.
                    Dim address As UInteger = connection.TableOfTables.GetEntry("STATE CTRL").StartAddress
                    Dim data As New DeviceWriteData()
                    data.AddByteArray(New Byte() {1, 2, 3, 4})
                    Assert.True(connection.WriteMemory(address, data))
                    Assert.Equal(New Byte() {1, 2, 3, 4}, connection.ReadDevice(address, 4).Buffer.ToArray())
                End Using
            Finally
                ' The child is killed only while it is still running, because Process.Kill on an
                ' exited process throws. The Using block then disposes the process handle.
                If Not standIn.HasExited Then standIn.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' ModbusConnection over a COM port host against the stand-in answering Modbus RTU on the other end of a
    ''' socat pty pair, as the README connects them; the program's end is named as its port list shows it.
    ''' </summary>
    <Fact>
    Public Sub ConnectsOverASerialLine()
        ' Mod binds before +, so the number falls in 100 to 899. For example, a process id of
        ' 12345 gives 12345 Mod 800 = 345 and the name /dev/ttyUSB445.
        Dim comPort As String = "/dev/ttyUSB" & (100 + Process.GetCurrentProcess().Id Mod 800)
        ' The child's end of the pair is a unique file name in the temp folder: a GUID written as
        ' 32 hex digits without hyphens.
        Dim standInEnd As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "out", "DeviceStandIn.exe"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        ' socat creates two connected pseudo-terminals and makes the two paths links to them. The
        ' raw and echo=0 options pass bytes unchanged and without echo.
        Using socat As Process = Process.Start(New ProcessStartInfo("socat", String.Format("pty,link={0},raw,echo=0 pty,link={1},raw,echo=0", comPort, standInEnd)) With {.UseShellExecute = False})
            ' Polls every 50 ms until both links exist; no time limit is set here.
            Do Until File.Exists(comPort) AndAlso File.Exists(standInEnd)
                Thread.Sleep(50)
            Loop
            ' --port 0 together with --serial points the child at its end of the pty pair.
            Using standIn As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --device DECS-2100 --port 0 --serial {1} --seconds 60", Path.Combine(dir, "out", "DeviceStandIn.exe"), standInEnd)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
                Try
                    standIn.StandardOutput.ReadLine()
                    Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Serial, .ModBusAddress = 1}
                    DirectCast(parms, IConnectionParms).ConnectionHost = New SerialHost With {.ComPort = comPort, .BaudRate = 9600, .DataBits = 8, .StopBits = IO.Ports.StopBits.One, .Parity = IO.Ports.Parity.None}
                    Using connection As New ModbusConnection(parms)
                        Assert.True(connection.Connect())
                        Assert.Equal("ECM2", connection.ControllerType)
                        Assert.Contains("PRODUCT INFO", connection.TableOfTables.TableList.Select(Function(t) t.TableName))
                    End Using
                Finally
                    If Not standIn.HasExited Then standIn.Kill()
                    ' socat is killed without checking whether it is still running, and both link
                    ' paths are then deleted. File.Delete does nothing if a path is already gone.
                    socat.Kill()
                    File.Delete(comPort)
                    File.Delete(standInEnd)
                End Try
            End Using
        End Using
    End Sub

End Class
