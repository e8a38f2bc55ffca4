Imports System.Diagnostics
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The device stand-in (stubs/DeviceStandIn), set to a DECS-2100 or ECS-2100, on a free port of
''' 127.0.0.1. Its configuration, read by ccTool and saved to a settings file, is what the tests open.
''' </summary>
Friend NotInheritable Class StandIn
    Implements IDisposable

    Private ReadOnly _process As Process
    Private ReadOnly _port As Integer

    ''' <summary>A stand-in that ends by itself after two minutes, if not disposed before.</summary>
    Friend Sub New(ByVal device As String)
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        _port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()

        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "out", "DeviceStandIn.exe"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        _process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --device {1} --port {2} --seconds 120", Path.Combine(dir, "out", "DeviceStandIn.exe"), device, _port)) With {.UseShellExecute = False, .RedirectStandardInput = True})
        For i As Integer = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", _port)
                    Return
                End Using
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A settings file (.bpf) holding the stand-in's configuration, made once per device, block and setting in a test run. The
    ''' stand-in's logic places none of its blocks; the file's places the given block, one input set:
    ''' by default a DECS-2100's AVR block with a setpoint of 123.
    ''' </summary>
    Friend Shared ReadOnly Property SettingsFile(Optional ByVal device As String = "DECS-2100", Optional ByVal block As String = "AVR", Optional ByVal input As String = "SETPOINT", Optional ByVal setting As String = "123") As String
        Get
            Dim key As String = String.Join("|", device, block, input, setting)
            SyncLock _settingsFiles
                If Not _settingsFiles.ContainsKey(key) Then _settingsFiles(key) = SaveDeviceSettings(device, block, input, setting)
                Return _settingsFiles(key)
            End SyncLock
        End Get
    End Property
    Private Shared ReadOnly _settingsFiles As New Dictionary(Of String, String)

    Private Shared Function SaveDeviceSettings(ByVal deviceName As String, ByVal blockName As String, ByVal inputName As String, ByVal value As String) As String
        Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        Using device As New StandIn(deviceName)
            Dim domain As Domain = New Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture).createDomain()
            domain.Connection = device.Connect()
            Using manager As New AsyncManager(Of LoaderProgress, LoaderProgress)("load", New TableOfTablesLoader(domain))
                manager.StartWorker(False)
            End Using
            domain.CopyRamToFile()
            Dim block As IBlock = domain.BlockList.GetBlock(blockName)
            block.set_IsAssigned(ConfigType.File, True)
            Dim input As IBlockIO = block.FindInput(inputName)
            input.UpdateAssignment(New Assignment(value, input.DataType, NumberBaseType.Decimal), ConfigType.File)
            domain.AssociateFile(fileName)
            domain.SaveConfigFile()
            ' The program keeps one connection per IP address; this one goes with its stand-in.
            domain.Connection.Disconnect()
        End Using
        Return fileName
    End Function

    ''' <summary>
    ''' A Modbus TCP connection to the stand-in, valid as the connect dialog hands it on. The host class
    ''' is internal to Communications, so it is made by reflection and its public members are set late bound. With a
    ''' bridge number, it is a bridge connection to the device on that bridge, as the Device Library's Bridge button makes it.
    ''' </summary>
    Friend Function Connect(Optional ByVal bridgeNumber As Integer = -1) As IConnection
        Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Ethernet, .ModBusAddress = 1, .Valid = True,
            .IsBridgeConnect = bridgeNumber >= 0, .BridgeNumber = Math.Max(0, bridgeNumber)}
        Dim host As Object = Activator.CreateInstance(GetType(ConnectionParameters).Assembly.GetType("Basler.BESTCOMSPro.Communications.EthernetHost"), True)
        host.Description = "stand-in"
        host.IPAddressText = "127.0.0.1"
        host.Port = _port
        host.Protocol = EthernetProtocol.TCP
        DirectCast(parms, IConnectionParms).ConnectionHost = DirectCast(host, IHost)
        Dim connection As New ModbusConnection(parms)
        If Not connection.Connect() Then Throw New InvalidOperationException("no connection to the stand-in")
        Return connection
    End Function

    ''' <summary>
    ''' A USB connection to the stand-in, as Connect > USB > Discover finds it: the USBIO driver stand-in presents the device
    ''' USBIO_STANDIN names (this stand-in's, read by the driver stand-in at each call); its host is the one the discovery lists.
    ''' </summary>
    Friend Function ConnectUsb() As IConnection
        Environment.SetEnvironmentVariable("USBIO_STANDIN", "127.0.0.1:" & _port)
        Dim hosts As New List(Of IHost)
        GetType(ConnectionParameters).Assembly.GetType("Basler.BESTCOMSPro.Communications.USBHost").GetMethod("GetConnectedDevices").Invoke(Nothing, {hosts})
        Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.USB, .ModBusAddress = 1, .Valid = True}
        parms.USBConnection.DeviceGUID = CObj(hosts.Single()).DeviceGuid
        DirectCast(parms, IConnectionParms).ConnectionHost = hosts.Single()
        Dim connection As New ModbusConnection(parms)
        If Not connection.Connect() Then Throw New InvalidOperationException("no USB connection to the stand-in")
        Return connection
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _process.HasExited Then _process.Kill()
        _process.Dispose()
    End Sub
End Class
