Imports System.IO.Ports
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.PhysicalLayer
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports Modbus.Device

''' <summary>
''' Base of the hosts a device is reached through (EthernetHost, SerialHost, RemoteHost,
''' USBHost). Each host keeps its Modbus address list and saves itself to the application
''' database; HostList holds every host the database knows plus the USB devices found.
''' </summary>
Public MustInherit Class BaseHost
    Implements IHost

    Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.BaseHost")
    Private Shared ReadOnly _hostListLock As New Object
    Private Shared _hostList As List(Of IHost)

#Region "Host list"

    ''' <summary>
    ''' Every saved Ethernet and remote host, the serial host and the USB hosts found so far;
    ''' loaded from the database on first use.
    ''' </summary>
    Public Shared ReadOnly Property HostList As IList(Of IHost)
        Get
            SyncLock _hostListLock
                If _hostList Is Nothing Then
                    _hostList = LoadHosts()
                End If
                Return _hostList
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Starts watching for USB devices being plugged in or out; each change refreshes the USB
    ''' hosts of HostList.
    ''' </summary>
    Public Shared Sub InitializePortWatcher()
        AddHandler UsbPortWatcher.DeviceChanged, AddressOf UsbDevicesChanged
        UsbPortWatcher.Initialize()
    End Sub

    ''' <summary>Stops the USB watcher and releases every host.</summary>
    Public Shared Sub Close()
        RemoveHandler UsbPortWatcher.DeviceChanged, AddressOf UsbDevicesChanged
        UsbPortWatcher.Close()
        SyncLock _hostListLock
            If _hostList IsNot Nothing Then
                For Each host As IHost In _hostList
                    host.Dispose()
                Next
                _hostList = Nothing
            End If
        End SyncLock
    End Sub

    Private Shared Sub UsbDevicesChanged()
        Try
            USBHost.GetConnectedDevices(HostList)
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Private Shared Function LoadHosts() As List(Of IHost)
        Dim hosts As New List(Of IHost)
        Try
            Using db As New AppDatabase()
                Dim ethernetDevices As Dictionary(Of Integer, List(Of ModBusAddressEntry)) = ReadDevices(db, "select EthernetHostID, ModBus_Address, Description, AltPath from EthernetHostDevices")
                Using reader As IDataReader = db.ReadData("select EthernetHostID, IP_Address, Protocol, Description, LastSelectedMobusAddress, NumberModBusDevices from EthernetHosts")
                    While reader.Read()
                        Dim host As New EthernetHost With {.IPAddressText = reader("IP_Address").ToString(),
                                                           .Protocol = CType([Enum].Parse(GetType(EthernetProtocol), reader("Protocol").ToString()), EthernetProtocol),
                                                           .Description = reader("Description").ToString(),
                                                           .LastSelectedModbusEntry = reader("LastSelectedMobusAddress").ToString()}
                        hosts.Add(Loaded(host, CInt(reader("EthernetHostID")), ethernetDevices))
                    End While
                End Using

                Dim remoteDevices As Dictionary(Of Integer, List(Of ModBusAddressEntry)) = ReadDevices(db, "select RemoteHostID, ModBus_Address, Description, AltPath from RemoteHostDevices")
                Using reader As IDataReader = db.ReadData("select RemoteHostID, PhoneNumber, AreaCode, CountryCode, Description, LastSelectedMobusAddress from RemoteHosts")
                    While reader.Read()
                        Dim host As New RemoteHost With {.PhoneNumber = reader("PhoneNumber").ToString(),
                                                         .AreaCode = reader("AreaCode").ToString(),
                                                         .CountryCode = reader("CountryCode").ToString(),
                                                         .Description = reader("Description").ToString(),
                                                         .LastSelectedModbusEntry = reader("LastSelectedMobusAddress").ToString()}
                        hosts.Add(Loaded(host, CInt(reader("RemoteHostID")), remoteDevices))
                    End While
                End Using

                ' The one serial host keeps its port settings in AppSettings.
                Dim serialDevices As Dictionary(Of Integer, List(Of ModBusAddressEntry)) = ReadDevices(db, "select 0, ModBus_Address, Description, AltPath from SerialHostDevices")
                Dim serial As New SerialHost With {.ComPort = db.ReadSetting(AppSettingsEnum.LastUsedComPort, "COM1"),
                                                   .BaudRate = db.ReadSetting(AppSettingsEnum.BaudRate, 9600),
                                                   .DataBits = db.ReadSetting(AppSettingsEnum.DataBits, 8),
                                                   .Parity = CType([Enum].Parse(GetType(Parity), db.ReadSetting(AppSettingsEnum.Parity, Parity.None.ToString())), Parity),
                                                   .StopBits = CType([Enum].Parse(GetType(StopBits), db.ReadSetting(AppSettingsEnum.StopBits, StopBits.One.ToString())), StopBits),
                                                   .LastSelectedModbusEntry = db.ReadSetting(AppSettingsEnum.LastSelectedModBusAddress, "1")}
                hosts.Add(Loaded(serial, 0, serialDevices))
            End Using
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return hosts
    End Function

    ''' <summary>Device rows grouped by host ID (first column).</summary>
    Private Shared Function ReadDevices(db As AppDatabase, query As String) As Dictionary(Of Integer, List(Of ModBusAddressEntry))
        Dim devices As New Dictionary(Of Integer, List(Of ModBusAddressEntry))
        Using reader As IDataReader = db.ReadData(query)
            While reader.Read()
                Dim hostID As Integer = CInt(reader(0))
                If Not devices.ContainsKey(hostID) Then devices.Add(hostID, New List(Of ModBusAddressEntry))
                devices(hostID).Add(New ModBusAddressEntry With {.Address = CInt(reader("ModBus_Address")),
                                                                  .Description = reader("Description").ToString(),
                                                                  .SelectedAsAlternatePath = CInt(reader("AltPath")) <> 0})
            End While
        End Using
        Return devices
    End Function

    Private Shared Function Loaded(host As BaseHost, hostIndex As Integer, devices As Dictionary(Of Integer, List(Of ModBusAddressEntry))) As BaseHost
        host.HostIndex = hostIndex
        If devices.ContainsKey(hostIndex) Then host.ModBusList.AddRange(devices(hostIndex))
        host.NumberModBusAddress = host.ModBusList.Count
        host.DirtyFlag = False
        Return host
    End Function

#End Region

#Region "Host"

    Public MustOverride ReadOnly Property HostType As HostType Implements IHost.HostType
    Public MustOverride Property Description As String Implements IHost.Description
    Friend MustOverride Property LastSelectedModbusEntry As String Implements IHost.LastSelectedModbusEntry
    Friend MustOverride Property ReceiveTimeout As TimeSpan

    ''' <summary>Opens the link and returns the Modbus master on it (Nothing when it cannot).</summary>
    Friend MustOverride Function CreateConnection(receiveTimeout As Integer) As ModbusMaster
    Friend MustOverride Function Delete() As Boolean Implements IHost.Delete
    Protected Friend MustOverride Sub InsertNewEntry(mainDatabase As AppDatabase)
    Protected Friend MustOverride Sub UpdateEntry(mainDatabase As AppDatabase)

    ''' <summary>Called after the shared connection on this host was disposed.</summary>
    Friend Overridable Sub Disconnect() Implements IHost.Disconnect
    End Sub

    ''' <summary>Set by the property setters; Save writes only a changed host.</summary>
    Public Property DirtyFlag As Boolean

    ''' <summary>Row ID in the host's table; 0 until the host is first saved.</summary>
    Public Property HostIndex As Integer

    Public Property NumberModBusAddress As Integer Implements IHost.NumberModBusAddress

    Public ReadOnly Property ModBusList As New List(Of ModBusAddressEntry) Implements IHost.ModBusList

    Public Property Valid As Boolean = True Implements IHost.Valid

    ''' <summary>
    ''' Inserts a new host (HostIndex 0), otherwise updates it with its address list. False when
    ''' the database write failed.
    ''' </summary>
    Public Function Save() As Boolean Implements IHost.Save
        Try
            Using db As New AppDatabase()
                If HostIndex = 0 Then
                    InsertNewEntry(db)
                Else
                    UpdateEntry(db)
                End If
            End Using
            DirtyFlag = False
            Return True
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
            Return False
        End Try
    End Function

#End Region

#Region "IDisposable"

    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
