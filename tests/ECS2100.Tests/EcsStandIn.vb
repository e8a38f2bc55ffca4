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
''' The device stand-in (stubs/DeviceStandIn) set to ECS-2100, on a free port of 127.0.0.1; its
''' configuration read by ccTool and saved to a settings file.
''' </summary>
Friend NotInheritable Class EcsStandIn

    Private Shared _settingsFile As String

    ''' <summary>A settings file (.bpf) holding the stand-in's configuration, made once per test run.</summary>
    Friend Shared ReadOnly Property SettingsFile As String
        Get
            SyncLock GetType(EcsStandIn)
                If _settingsFile Is Nothing Then _settingsFile = SaveDeviceSettings()
                Return _settingsFile
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' A Modbus TCP connection to a stand-in started for it; the stand-in ends by itself after a minute.
    ''' </summary>
    Friend Shared Function Connect() As IConnection
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "out", "DeviceStandIn.exe"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --device ECS-2100 --port {1} --seconds 60", Path.Combine(dir, "out", "DeviceStandIn.exe"), port)) With {.UseShellExecute = False, .RedirectStandardInput = True}).Dispose()
        ' Valid, as the connect dialog leaves the parameters it hands on.
        Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Ethernet, .ModBusAddress = 1, .Valid = True}
        Dim host As Object = Activator.CreateInstance(GetType(ConnectionParameters).Assembly.GetType("Basler.BESTCOMSPro.Communications.EthernetHost"), True)
        host.IPAddressText = "127.0.0.1"
        host.Port = port
        host.Protocol = EthernetProtocol.TCP
        DirectCast(parms, IConnectionParms).ConnectionHost = DirectCast(host, IHost)
        Dim connection As New ModbusConnection(parms)
        For i As Integer = 1 To 50
            If connection.Connect() Then Exit For
            Thread.Sleep(100)
        Next
        Return connection
    End Function

    Private Shared Function SaveDeviceSettings() As String
        Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        Dim domain As Domain = New Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture).createDomain()
        domain.Connection = Connect()
        Using manager As New AsyncManager(Of LoaderProgress, LoaderProgress)("load", New TableOfTablesLoader(domain))
            manager.StartWorker(False)
        End Using
        domain.CopyRamToFile()
        ' The stand-in's logic places none of its blocks; the file's places the PSS block, its washout
        ' time constant TW1 set to 5.
        Dim pss As IBlock = domain.BlockList.GetBlock("PSSTYPE2")
        pss.set_IsAssigned(ConfigType.File, True)
        Dim tw1 As IBlockIO = pss.FindInput("TW1")
        tw1.UpdateAssignment(New Assignment("5", tw1.DataType, NumberBaseType.Decimal), ConfigType.File)
        domain.AssociateFile(fileName)
        domain.SaveConfigFile()
        Return fileName
    End Function

End Class
