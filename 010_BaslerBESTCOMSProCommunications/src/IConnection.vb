Imports System.IO.Ports
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports Modbus.Device
Imports Modbus.Message

''' <summary>
''' A connection to one device: memory reads and writes through function 65, register access,
''' the device's tables and its slave, port and file-transfer commands. ModbusConnection is the
''' implementation.
''' </summary>
Public Interface IConnection
    Inherits IDisposable

    ''' <summary>
    ''' Receives a byte count from a ReadDevice call that was given a callback.
    ''' </summary>
    Delegate Sub ReadDeviceProgressDelegate(ByVal byteCount As Integer)

    ReadOnly Property ConnectionParms As IConnectionParms
    ''' <summary>
    ''' Unlike Valid, this is read-only and cannot be set from outside.
    ''' </summary>
    ReadOnly Property ConnectionState As ConnectionState
    Property Valid As Boolean
    Property Owner As Form
    ReadOnly Property ControllerType As String
    ReadOnly Property Metrics As CommMetrics
    ReadOnly Property GetMaxDataSize As Integer
    ReadOnly Property TableOfTables As TableOfTables
    ReadOnly Property TableOfTableSize As Integer
    ReadOnly Property BridgeTableAddress As UInt32
    ReadOnly Property IsBridgeConnect As Boolean

    Sub ToggleCommunications(ByVal enable As Boolean)
    Function Connect() As Boolean
    Sub Disconnect()
    ''' <summary>
    ''' Verification is on by default and alternate paths are allowed unless disableAlternatePaths
    ''' is True.
    ''' </summary>
    Function WriteMemory(ByVal startAddress As UInt32, ByVal deviceData As DeviceWriteData, Optional ByVal verify As Boolean = True, Optional ByVal disableAlternatePaths As Boolean = False) As Boolean
    ''' <summary>
    ''' The two shorter overloads take no readHostMemory flag.
    ''' </summary>
    Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer) As DeviceReadData
    Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer, ByVal progressCallback As ReadDeviceProgressDelegate) As DeviceReadData
    ''' <summary>
    ''' TableOfTables calls this with readHostMemory = True to read the directly attached device's
    ''' memory.
    ''' </summary>
    Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer, ByVal readHostMemory As Boolean, Optional ByVal disableAlternatePaths As Boolean = False, Optional ByVal progressCallback As ReadDeviceProgressDelegate = Nothing) As DeviceReadData
    Function ReadHoldingRegister(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of UInt16)
    ''' <summary>
    ''' Each register and coil read also has an overload that names a ControllerSelection.
    ''' </summary>
    Function ReadHoldingRegister(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, ByVal controllerID As ControllerSelection) As IEnumerable(Of UInt16)
    ''' <summary>
    ''' Writes registers from startAddress onward and reports the outcome as a Boolean.
    ''' </summary>
    Function WriteHoldingRegister(ByVal startAddress As UInt16, ByVal dataList As IEnumerable(Of UInt16)) As Boolean
    Function ReadInputRegisters(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of UInt16)
    Function ReadInputRegisters(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, ByVal controllerID As ControllerSelection) As IEnumerable(Of UInt16)
    Function ReadCoils(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of Boolean)
    Function ReadCoils(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, ByVal controllerID As ControllerSelection) As IEnumerable(Of Boolean)
    ''' <summary>
    ''' TableOfTables.GetEntry compares a trimmed entry name with tableName, so names are matched
    ''' without their padding.
    ''' </summary>
    Function GetDeviceTable(ByVal tableName As String) As IDeviceTable
    Function GetTableOfTablesInfo() As TableOfTablesInfo
    Function BridgeConnectSupported() As Boolean
    ''' <summary>
    ''' Each slave command below takes a command byte chosen by the caller, and each returns typed
    ''' configuration data.
    ''' </summary>
    Function ReadSlaveInfo(ByVal slaveCommand As Byte) As List(Of Byte)
    Function GetEthernetConfiguration(ByVal slaveCommand As Byte) As EthernetConfiguration
    Function SetEthernetConfiguration(ByVal slaveCommand As Byte, ByVal config As EthernetConfiguration) As Boolean
    Function GetComPortConfiguration(ByVal slaveCommand As Byte) As ComPortConfiguration
    Function SetComPortConfiguration(ByVal slaveCommand As Byte, ByVal config As ComPortConfiguration) As Boolean
    Function GetSlaveAddressConfiguration(ByVal slaveCommand As Byte) As SlaveAddressConfiguration
    Function SetSlaveAddressConfiguration(ByVal slaveCommand As Byte, ByVal config As SlaveAddressConfiguration) As Boolean
    ''' <summary>
    ''' The same IFileOperationsPayload type carries both the request and the reply.
    ''' </summary>
    Function FileOperationsCommand(ByVal command As FileOperationCommands, ByVal payload As IFileOperationsPayload) As IFileOperationsPayload
    Function Logon(ByVal password As String) As Boolean
    Sub Logout()
End Interface

''' <summary>
''' The physical link one or more ModbusConnections share (see ModbusConnection.GetMaster).
''' </summary>
Friend Interface IDeviceConnection
    Inherits IDisposable

    ''' <summary>
    ''' True while a Modbus master exists. In DeviceConnection this stays True after a link error,
    ''' while IsOpen turns False.
    ''' </summary>
    ReadOnly Property IsValid As Boolean
    ReadOnly Property IsOpen As Boolean
    ReadOnly Property Name As String
    ''' <summary>
    ''' Counts the ModbusConnections that share one link.
    ''' </summary>
    Property ConnectionCount As Integer
    ''' <summary>
    ''' The byte order of the device, which IDeviceValue.GetBytes also takes as a parameter.
    ''' </summary>
    Property IsLittleEndian As Boolean
    Property IsLogonRequired As Boolean
    Property IsConnectionEnabled As Boolean
    Property Metrics As CommMetrics
    ReadOnly Property Transport As ModbusTransport

    ''' <summary>
    ''' The New constraint lets the Modbus library construct the typed response.
    ''' </summary>
    Function ExecuteCustomMessage(Of T As {IModbusMessage, New})(ByVal request As IModbusMessage) As T
    ''' <summary>
    ''' The slave address is passed on each call because one link may serve several devices.
    ''' </summary>
    Function ReadHoldingRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As UShort()
    Function ReadInputRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As UShort()
    Function ReadCoils(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As Boolean()
    Sub WriteMultipleRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal data As UShort())
End Interface

''' <summary>
''' Connection parameters (ConnectionParameters): method, Modbus address, host and the settings
''' of each transport.
''' </summary>
Public Interface IConnectionParms
    Inherits ICloneable

    Property ConnectionMethod As ConnectionMethod
    Property ConnectionCommand As ConnectionCommand
    Property DeviceName As String
    Property EnableLogon As Boolean
    Property Valid As Boolean
    ''' <summary>
    ''' A TimeSpan here, while DeviceConnection's constructor takes the receive timeout as an
    ''' Integer.
    ''' </summary>
    Property ReceiveTimeout As TimeSpan
    Property AllowRetries As Boolean
    Property ModBusAddress As Integer
    Property ModBusModuleDescription As String
    Property ViewMemoryOnly As Boolean
    Property FileName As String
    Property IsBridgeConnect As Boolean
    Property BridgeNumber As Integer
    Property BridgeTableAddress As UInt32
    Property ModbusRetries As Integer
    ''' <summary>
    ''' Read-only reference, so callers change the list's contents rather than replace it.
    ''' </summary>
    ReadOnly Property AlternatePaths As List(Of Integer)
    Property ConnectionHost As IHost
    ''' <summary>
    ''' Each transport has its own settings object, and these properties only read them.
    ''' </summary>
    ReadOnly Property EthernetConnection As IEthernetConnection
    ReadOnly Property SerialConnection As ISerialConnection
    ReadOnly Property RemoteConnection As IRemoteConnection
    ReadOnly Property USBConnection As IUSBConnection
End Interface

Public Interface IEthernetConnection
    Property EthernetProtocol As EthernetProtocol
    Property Host As String
    Property Port As Integer
    Property HostName As String
    Property IPAddress As String
End Interface

Public Interface ISerialConnection
    Property ComPort As String
    Property BaudRate As Integer
    Property DataBits As Integer
    Property Parity As Parity
    Property StopBits As StopBits
End Interface

''' <summary>
''' The modem transport adds no settings of its own.
''' </summary>
Public Interface IRemoteConnection
End Interface

Public Interface IUSBConnection
    Property DeviceGUID As String
End Interface

''' <summary>
''' Something a device is reached through: an Ethernet address, a serial port, a modem
''' (remote) or a USB device, with the Modbus addresses stored for it.
''' </summary>
Public Interface IHost
    Inherits IDisposable

    ''' <summary>
    ''' DeviceConnection.Name combines this with Description.
    ''' </summary>
    ReadOnly Property HostType As HostType
    Property Description As String
    Property LastSelectedModbusEntry As String
    Property NumberModBusAddress As Integer
    ''' <summary>
    ''' The list reference cannot be replaced, but its entries can be changed.
    ''' </summary>
    ReadOnly Property ModBusList As List(Of ModBusAddressEntry)
    Property Valid As Boolean
    Function Save() As Boolean
    Function Delete() As Boolean
    Sub Disconnect()
End Interface

''' <summary>A device table located through the table of tables.</summary>
Public Interface IDeviceTable
    Inherits IDisposable

    Property StartAddress As UInteger
    Property EndAddress As UInteger
    Property TableName As String
    ''' <summary>
    ''' TableOfTables sets this to EndAddress - StartAddress for each entry.
    ''' </summary>
    Property ByteCount As Integer
    Sub Initialize(comm As IConnection)
    ''' <summary>
    ''' TableOfTables.Parse calls this overload with each record's start address and byte count.
    ''' </summary>
    Sub Initialize(comm As IConnection, startAddress As UInteger, byteCount As Integer)
    Sub Load()
    Sub Load(startAddress As UInteger)
    ''' <summary>
    ''' TableOfTables.Load reads ByteCount bytes from StartAddress, sets the buffer's byte order,
    ''' then calls Parse.
    ''' </summary>
    Sub Load(startAddress As UInteger, byteCount As Integer)
    ''' <summary>
    ''' The concrete tables shown read a field only when the buffer is long enough for it; otherwise
    ''' they keep the previous value.
    ''' </summary>
    Sub Parse(buffer As DeviceReadData)
    Function GetRawTableData() As List(Of Byte)
    Function Write(ByVal deviceData As DeviceWriteData) As Boolean
End Interface

''' <summary>One value queued in a DeviceWriteData.</summary>
Public Interface IDeviceValue
    ''' <summary>
    ''' The device's byte order decides how the value is laid out in bytes.
    ''' </summary>
    Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
End Interface

''' <summary>Payload of a file-transfer ('F') request or reply.</summary>
Public Interface IFileOperationsPayload
    ReadOnly Property Payload As List(Of Byte)
    ReadOnly Property PayloadByteCount As Integer
    ''' <summary>
    ''' Callers check this before they use Payload.
    ''' </summary>
    ReadOnly Property Valid As Boolean
End Interface
