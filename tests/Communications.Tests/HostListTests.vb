Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Hosts saved to BestcomsPro.dat come back in BaseHost.HostList: an Ethernet host with its
''' Modbus addresses, and the serial host's port settings kept in AppSettings.
''' </summary>
Public Class HostListTests

    ''' <summary>
    ''' The host and settings tables of the test host's BestcomsPro.dat, with no Ethernet hosts.
    ''' </summary>
    Friend Shared Sub EmptyHostTables()
        ' The Data folder sits next to the running test host's executable; CreateDirectory does
        ' nothing when it already exists.
        Dim dataFolder As String = Path.GetDirectoryName(Application.ExecutablePath) & "\Data"
        Directory.CreateDirectory(dataFolder)
        ' The file may be shared with other test runs: created only when missing.
        Try
            ' Dispose closes the handle at once, so this method does not keep the file open.
            File.Open(dataFolder & "\BestcomsPro.dat", FileMode.CreateNew).Dispose()
        Catch ex As IOException
        End Try
        AppDatabase.Cleanup()
        Using db As New AppDatabase()
            ' IF NOT EXISTS keeps tables and rows from earlier runs. Only the Ethernet tables are
            ' emptied below, so AppSettings, remote-host and serial-device rows carry over between
            ' tests.
            For Each create As String In {"CREATE TABLE IF NOT EXISTS AppSettings (SettingName nvarchar(100) PRIMARY KEY, Value ntext)",
                                          "CREATE TABLE IF NOT EXISTS EthernetHosts (EthernetHostID int, IP_Address nvarchar(50), Protocol nvarchar(10), Description nvarchar(100), LastSelectedMobusAddress nvarchar(100), NumberModBusDevices int, CreateDate datetime, LastModified datetime)",
                                          "CREATE TABLE IF NOT EXISTS EthernetHostDevices (EthernetHostID int, ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime)",
                                          "CREATE TABLE IF NOT EXISTS RemoteHosts (RemoteHostID int, PhoneNumber nvarchar(50), AreaCode nvarchar(10), CountryCode nvarchar(10), Description nvarchar(100), LastSelectedMobusAddress nvarchar(100), NumberModBusDevices int, CreateDate datetime, LastModified datetime)",
                                          "CREATE TABLE IF NOT EXISTS RemoteHostDevices (RemoteHostID int, ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime)",
                                          "CREATE TABLE IF NOT EXISTS SerialHostDevices (ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime)"}
                db.ExecuteQuery(create)
            Next
            ' With no Ethernet host left behind, the tests' Single() finds just the one they save.
            db.ExecuteQuery("DELETE FROM EthernetHosts")
            db.ExecuteQuery("DELETE FROM EthernetHostDevices")
        End Using
    End Sub

    <Fact>
    Public Sub SavedHostsAreLoadedIntoHostList()
        EmptyHostTables()
        ' The quotes in the description must come back unchanged, as asserted after loading.
        Dim ethernet As New EthernetHost With {.Description = "Bay 'A'", .IPAddressText = "127.0.0.1", .Protocol = EthernetProtocol.TCP}
        ' Saved once with no devices, then again after a device is added, so the second Save runs
        ' on a host that has already been saved.
        Assert.True(ethernet.Save())
        ethernet.ModBusList.Add(New ModBusAddressEntry With {.Address = 7, .Description = "Exciter", .SelectedAsAlternatePath = True})
        ' Matches the one entry added to ModBusList.
        ethernet.NumberModBusAddress = 1
        Assert.True(ethernet.Save())
        Dim serial As New SerialHost With {.ComPort = "COM7", .BaudRate = 19200, .DataBits = 7, .Parity = IO.Ports.Parity.Even,
                                           .StopBits = IO.Ports.StopBits.Two, .LastSelectedModbusEntry = "7"}
        Assert.True(serial.Save())
        AppDatabase.Cleanup()

        ' OfType picks Ethernet hosts out of the mixed list; Single fails if any other Ethernet
        ' host survived the clearing.
        Dim loadedEthernet As EthernetHost = BaseHost.HostList.OfType(Of EthernetHost)().Single()
        Assert.Equal("Bay 'A'", loadedEthernet.Description)
        Assert.Equal(EthernetProtocol.TCP, loadedEthernet.Protocol)
        Dim entry As ModBusAddressEntry = loadedEthernet.ModBusList.Single()
        Assert.Equal(7, entry.Address)
        Assert.True(entry.SelectedAsAlternatePath)
        Dim loadedSerial As SerialHost = BaseHost.HostList.OfType(Of SerialHost)().Single()
        ' Compared as strings so one assertion covers five values of different types; Parity and
        ' StopBits compare by enum name.
        Assert.Equal({"COM7", "19200", "7", "Even", "Two"},
                     {loadedSerial.ComPort, loadedSerial.BaudRate.ToString(), loadedSerial.DataBits.ToString(), loadedSerial.Parity.ToString(), loadedSerial.StopBits.ToString()})
    End Sub

    ''' <summary>A new Ethernet host whose description was never set is saved and saved again.</summary>
    <Fact>
    Public Sub NewHostWithoutDescriptionIsSaved()
        EmptyHostTables()
        ' Description is never set.
        Dim ethernet As New EthernetHost With {.IPAddressText = "127.0.0.1", .Protocol = EthernetProtocol.TCP}
        Assert.True(ethernet.Save())
        ' Changing a field and saving the same object a second time must also succeed.
        ethernet.NumberModBusAddress = 1
        Assert.True(ethernet.Save())
    End Sub

End Class
