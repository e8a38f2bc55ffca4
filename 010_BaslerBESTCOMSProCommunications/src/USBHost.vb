Imports System.Threading
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
Imports Modbus.Device
Imports Basler.BESTCOMSPro.PhysicalLayer
Imports Basler.TracerX

''' <summary>
''' BaseHost implementation for devices reached over USB. Each host owns at most one Usb stream,
''' which is wrapped as a Modbus RTU master.
''' </summary>
Friend Class USBHost
    Inherits BaseHost

#Region "Private Class Var's"
    ''' <summary>
    ''' This lock is shared by CreateConnection and GetConnectedDevices across all instances.
    ''' Monitor locks are re-entrant, so the enumerating thread can enter CreateConnection
    ''' without blocking itself.
    ''' </summary>
    Private Shared ReadOnly _syncObject As New Object
    Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Communications.UsbHost")
    ''' <summary>
    ''' Replaced on each CreateConnection. It is Nothing whenever the last connect attempt
    ''' failed.
    ''' </summary>
    Private usbport As Usb = Nothing
#End Region

#Region "Private Class"
    ''' <summary>
    ''' Represents a connected usb device.
    ''' </summary>
    Private Class UsbDevice
        Public Property HostGuid As String
        Public Property DeviceGuid As String
        Public Property ModuleType As String
        Public Property Name As String
        Public Property SerialNumber As String
        ''' <summary>
        ''' Slave addresses joined with commas, for example "1,247", or empty when they could
        ''' not be read.
        ''' </summary>
        Public Property ModBusAddrs As String
        Public Property Valid As Boolean
    End Class
#End Region

#Region "Public Class Properties"
    Public Sub New()
        Description = "USB"
    End Sub

    Public Overrides Property Description As String

    Public Property HostGuid As String

    Public Property DeviceGuid As String

    Public Property SerialNumber As String

    Public Property ModBusAddresses As String

    Public Property ModuleType As String

    Public Property Name As String

    Friend Overrides Property LastSelectedModbusEntry As String

    Friend Overrides Property ReceiveTimeout As TimeSpan
        Get
            If usbport IsNot Nothing AndAlso usbport.IsOpen Then
                Return TimeSpan.FromMilliseconds(usbport.ReadTimeout)
            End If
            ' When no port is open, the getter reports a fixed 5 s and the setter discards the
            ' value, because nothing stores it.
            Return TimeSpan.FromSeconds(5)
        End Get
        Set(value As TimeSpan)
            If usbport IsNot Nothing AndAlso usbport.IsOpen Then
                ' Convert.ToInt32 rounds to the nearest millisecond and throws
                ' OverflowException above Int32.MaxValue ms, which is about 24.8 days.
                usbport.ReadTimeout = Convert.ToInt32(value.TotalMilliseconds)
            End If
        End Set
    End Property

#End Region

#Region "Public Class Methods"

    ''' <summary>
    ''' This returns Nothing when the device cannot be opened, so callers must check for Nothing
    ''' before using the master.
    ''' </summary>
    Friend Overrides Function CreateConnection(receiveTimeout As Integer) As ModbusMaster
        Using log.VerboseCall()
            SyncLock _syncObject
                log.Verbose("Create USB Connection")
                Try
                    usbport = New Usb(receiveTimeOut:=receiveTimeout) With {.DeviceGuid = DeviceGuid}
                    usbport.Connect()
                    ' An unconnected stream is disposed here so that no half-open port is
                    ' handed to the Modbus master.
                    If Not usbport.IsOpen() Then
                        usbport.Dispose()
                        usbport = Nothing
                    End If
                Catch ex As Exception
                    If usbport IsNot Nothing Then
                        usbport.Dispose()
                    End If
                    usbport = Nothing
                    log.Error(ex)
                End Try
                If usbport IsNot Nothing Then
                    ' The master uses this Usb object as its IStreamResource with RTU framing.
                    Return ModbusSerialMaster.CreateRtu(usbport)
                Else
                    Return Nothing
                End If
            End SyncLock
        End Using
    End Function

    Friend Overrides Function Delete() As Boolean
        ' This should actually just delete the usb device.
        Using Database As New AppDatabase
            Database.ExecuteQuery("Delete From USBHostDevices")
        End Using
    End Function

    ''' <summary>
    ''' Disconnect the host.
    ''' </summary>
    Friend Overrides Sub Disconnect()
        ' The Usb object is kept, but after its Disconnect it reports IsOpen = False until the
        ' next Read or Write reconnects it.
        If usbport IsNot Nothing Then
            usbport.Disconnect()
        End If
    End Sub

    ''' <summary>
    ''' Return the instance type of the host.
    ''' </summary>
    Public Overrides ReadOnly Property HostType As HostType
        Get
            Return Communications.HostType.USB
        End Get
    End Property

    Protected Friend Overrides Sub InsertNewEntry(mainDatabase As AppDatabase)
        ' Does nothing
    End Sub

    Protected Friend Overrides Sub UpdateEntry(mainDatabase As AppDatabase)
        ' Does nothing
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If usbport IsNot Nothing Then
            usbport.Dispose()
            usbport = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Enumeration uses this to keep hosts with a live connection marked valid.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Dim isOpen As Boolean = False
        If usbport IsNot Nothing Then
            isOpen = usbport.IsOpen
        End If
        Return isOpen
    End Function

#End Region

#Region "Public Shared Methods"
    ''' <summary>
    ''' Enumerates all of the connected usb devices.
    ''' </summary>
    ''' <param name="hostList">Collection of BESTCOMSPro hosts which are updated using the information
    ''' contained in the usb device.</param>
    ''' <remarks>
    ''' Enumeration is performed on a locked thread, as we cannot allow multiple emunerations of
    ''' usb devices to be run in parallel. We should, eventually move this to a separate thread
    ''' responsible for maintaining a dynamic "registry" of connected hosts. The most obvious
    ''' candidate for this task is <see cref="RegisterAllHostThread"/> In any case, it is 
    ''' important that regardless of where we call this function, there needs to be a separate
    ''' code or thread that will be be responsible for auto-detecting active hosts. There are other
    ''' circumstances where detection of new hosts will be necessary.
    ''' </remarks>
    Public Shared Sub GetConnectedDevices(hostList As IList(Of IHost))
        Using log.VerboseCall()
            SyncLock _syncObject
                ' The lock is held for this full second, so any concurrent enumeration or
                ' CreateConnection waits at least that long. The two passes below then leave a
                ' USB host valid only if its port is currently open.
                Thread.Sleep(1000)

                ' Mark all USB host as invalid. They'll be marked as valid if they are found.
                Array.ForEach(Of IHost)( _
                    (From host As IHost In hostList Where host.HostType = Communications.HostType.USB Select host).ToArray(), _
                    Sub(x) x.Valid = False)

                ' Mark the USB hosts that are still connected as valid.
                Array.ForEach(Of IHost)( _
                    (From host As IHost In hostList Where host.HostType = Communications.HostType.USB AndAlso DirectCast(host, USBHost).IsConnected() Select host).ToArray(), _
                    Sub(x) x.Valid = True)

                ' enumerate usb com ports.
                Dim usbDevices = PhysicalLayer.Usb.GetAllDevices()
                ' A device is probed only when no valid host already has its DEVICE_GUID.
                ' Hosts with a live connection are therefore never reopened here.
                For i As Integer = 0 To usbDevices.Length - 1

                    ' found a device.  get or add a host for it
                    Dim usbDevice = usbDevices(i)

                    ' make sure this host is not already marked as invalid beacuse of some error.
                    If usbDevice.Valid Then

                        ' make sure the connection doesn't already exist
                        If Not TypeOf ( _
                            From host As IHost In hostList _
                            Where host.HostType = Communications.HostType.USB AndAlso DirectCast(host, USBHost).DeviceGuid = usbDevice.DEVICE_GUID _
                                AndAlso host.Valid _
                            Select host).FirstOrDefault() Is USBHost Then

                            ' host does not already exist, attempt to establish a connection to the device
                            Try

                                ' Create the connection parameters
                                Dim connectionParms As New ConnectionParameters With { _
                                                        .ConnectionMethod = ConnectionMethod.USB, _
                                                        .ModBusAddress = 255, _
                                                        .ReceiveTimeout = TimeSpan.FromMilliseconds(10000), _
                                                        .ModbusRetries = 0, _
                                                        .AllowRetries = False}
                                connectionParms.USBConnection.DeviceGUID = usbDevice.DEVICE_GUID


                                ' Create a new usbHost
                                Using tempHost As BaseHost = New USBHost With {.DeviceGuid = usbDevice.DEVICE_GUID}
                                    ' The temporary host exists only to probe the device and
                                    ' is never added to hostList. Disposing it at the end of
                                    ' the Using also disposes its port.
                                    connectionParms.ConnectionHost = tempHost

                                    ' Retries are disabled, so a device that does not answer
                                    ' within the 10 s receive timeout fails on the first try
                                    ' and is skipped through the Catch below.
                                    Using connection As New ModbusConnection(DirectCast(connectionParms, IConnectionParms))

                                        ' Connection for a USB device is a little more involved.
                                        Dim deviceData As UsbDevice

                                        ' add the ICommunicationChannel and is-connected flag.
                                        connection.Connect()

                                        ' This stays empty when the config entry is invalid,
                                        ' and then no ModBusList entries are created.
                                        Dim modBusAddress As String = String.Empty

                                        ' Read SlaveAddressConfiguration register
                                        log.Verbose("Load ConfigTable")
                                        Using configTbl = DirectCast( _
                                                DeviceTableFactory.GetConcreteTable(connection.TableOfTables, "CONFIG"), _
                                                ConfigTable)
                                            configTbl.Load()

                                            Dim configEntry As New ModbusConfigTableEntry(configTbl.ConfigList)
                                            If configEntry.Valid Then
                                                ' CByte throws OverflowException for a command code
                                                ' outside 0..255; the outer Catch then skips this
                                                ' device.
                                                Dim slaveConfig As SlaveAddressConfiguration = connection.GetSlaveAddressConfiguration(CByte(configEntry.CommandCode))
                                                ' For example, current addresses 1 and 247 give
                                                ' "1,247".
                                                modBusAddress = String.Join(",", slaveConfig.SlaveAddress1.currentAddress, slaveConfig.SlaveAddress2.currentAddress)
                                            End If
                                        End Using

                                        ' setup the returned data to add the table of tables,
                                        deviceData = New UsbDevice With {
                                                         .DeviceGuid = usbDevice.DEVICE_GUID,
                                                         .ModuleType = connection.ProductInfoTable.ControllerType,
                                                         .Name = connection.ExciterName,
                                                         .SerialNumber = connection.SerialNumber,
                                                         .ModBusAddrs = modBusAddress}

                                        ' that's it close the connection
                                        connection.Disconnect()

                                        ' Now create the new host for this com port.

                                        ' Now make sure this is a really unique host.
                                        ' If it is unique then add our new hostInfo object to the currentHostList.
                                        If hostList.Any(Function(x) x.HostType = Communications.HostType.USB _
                                                                AndAlso DirectCast(x, USBHost).DeviceGuid = deviceData.DeviceGuid _
                                                                AndAlso DirectCast(x, USBHost).SerialNumber = deviceData.SerialNumber _
                                                                AndAlso DirectCast(x, USBHost).ModuleType = deviceData.ModuleType) Then

                                            ' Yes, this is an existing distributed host that has probably moved to a different
                                            ' com port. Update the existing connection info in that entry.
                                            Dim usbHostEntry = (From existingHost As IHost In hostList _
                                                                        Where existingHost.HostType = Communications.HostType.USB _
                                                                            AndAlso DirectCast(existingHost, USBHost).DeviceGuid = deviceData.DeviceGuid _
                                                                            AndAlso DirectCast(existingHost, USBHost).SerialNumber = deviceData.SerialNumber _
                                                                            AndAlso DirectCast(existingHost, USBHost).ModuleType = deviceData.ModuleType _
                                                                    Select existingHost)
                                            ' Valid hosts with this GUID were excluded earlier,
                                            ' so a match here is normally an invalid host, which
                                            ' is revived instead of duplicated. The Any check
                                            ' guarantees a match, and only the first one is
                                            ' updated.
                                            Dim udpHost As USBHost = DirectCast(usbHostEntry.FirstOrDefault(), USBHost)
                                            ' Only the address string, name and validity are
                                            ' refreshed. The existing ModBusList is not rebuilt,
                                            ' so new addresses appear in ModBusAddresses but not
                                            ' in ModBusList.
                                            udpHost.ModBusAddresses = deviceData.ModBusAddrs
                                            udpHost.Name = deviceData.Name
                                            udpHost.Valid = True
                                        Else

                                            ' Yes, this is a brand new usb device.
                                            Dim hostEntry As New USBHost With { _
                                                .HostGuid = Guid.NewGuid.ToString(),
                                                .DirtyFlag = False,
                                                .DeviceGuid = deviceData.DeviceGuid,
                                                .SerialNumber = deviceData.SerialNumber,
                                                .ModBusAddresses = deviceData.ModBusAddrs,
                                                .ModuleType = deviceData.ModuleType,
                                                .Name = deviceData.Name,
                                                .Valid = True}

                                            ' add all of the nonAlternated mobdbusEntries. These are the ones the come from eth ProdInfo Table.
                                            ' This is so the user can switch between all of these with respect to the
                                            ' selected modbus address.
                                            If Not String.IsNullOrWhiteSpace(deviceData.ModBusAddrs) Then
                                                ' "1,247" yields entries 1 and 247. A non-numeric
                                                ' part makes CInt throw, and the device is then not
                                                ' added.
                                                For Each tempAddr As String In deviceData.ModBusAddrs.Split(","c)
                                                    hostEntry.ModBusList.Add(New ModBusAddressEntry() With { _
                                                                             .Address = CInt(tempAddr), _
                                                                             .Description = deviceData.ModuleType, _
                                                                             .SelectedAsAlternatePath = False})

                                                Next
                                            End If

                                            ' Add this entry to the host list.
                                            hostList.Add(hostEntry)
                                        End If
                                    End Using

                                End Using

                            Catch ex As Exception
                                ' A failure affects only this device. Enumeration continues
                                ' with the rest, and an existing host for this device stays
                                ' invalid.
                                log.Error(ex)
                            End Try
                        End If
                    End If
                Next
            End SyncLock
        End Using
    End Sub

#End Region

End Class
