Imports System.ComponentModel

''' <summary>
''' How a device is reached. Bit values, so a caller can pass a set of methods (Or) to
''' ConnectDialog.ShowDialog; each ConnectDialog tab's Tag holds one value ("2", "4", "8", "16").
''' The second names are the ones other parts use for the same methods.
''' </summary>
Public Enum ConnectionMethod
    None = 0
    OpenFile = 1
    Ethernet = 2
    Serial = 4
    Remote = 8
    USB = 16
    Simulation = 32
    Offline = 64
    Idle = None
    File = OpenFile
    EthernetDevice = Ethernet
    EthernetSerialModem = Ethernet
    DirectSerial = Serial
    DialupModem = Remote
    ModemDirect = Remote
    USBDirect = USB
    Simulator = Simulation
    Basler = Ethernet Or Serial Or Remote Or USB
    DECS2100 = Ethernet Or Serial Or USB
End Enum

''' <summary>What the shell is to do with a set of connection parameters.</summary>
Public Enum ConnectionCommand
    None = 0
    Connect
    Open
    ' The shell opens a settings file with Open; the plug-ins read it as FromFile (016) and
    ' OpenOfflineFile (017).
    FromFile = Open
    OpenOfflineFile = Open
    OpenViewInCfc = Open + 1
    ShowConfigurationFileDialog
End Enum

Public Enum HostType
    Ethernet
    Serial
    Remote
    USB
End Enum

Public Enum EthernetProtocol
    TCP
    UDP
End Enum

''' <summary>Outcome of a device transfer, carried by DeviceReadData.Status.</summary>
Public Enum ConnectStatus
    CONNECT_STATUS_SUCCESS = 0
    CONNECT_STATUS_ERROR
    CONNECT_STATUS_TIMEOUT
    CONNECT_STATUS_DEVICE_LOCKED
    CONNECT_DGM_ERROR_1
    CONNECT_DGM_ERROR_2
    CONNECT_DGM_ERROR_3
    CONNECT_DGM_ERROR_NOT_RECIEVED
    CONNECT_DGM_NO_REPLY_DATA
    CONNECT_DGM_TIMEOUT
    CONNECT_INVALID_DGM_REPLY
    CONNECT_DPM_ERROR_1
    CONNECT_DPM_ERROR_2
    CONNECT_DPM_ERROR_3
    CONNECT_DPM_ERROR_4
    CONNECT_DPM_ERROR_5
    CONNECT_DPM_ERROR_6
    CONNECT_DPM_TIMEOUT
    Success = CONNECT_STATUS_SUCCESS
    ' ccTool (001): a read that succeeded, one that failed, and no connection yet.
    Connected = CONNECT_STATUS_SUCCESS
    Failed = CONNECT_STATUS_ERROR
    NO_CONNECTION = CONNECT_STATUS_ERROR
End Enum

Public Enum ConnectionState
    NotConnected = 0
    Connected = 1
    Disconnected = NotConnected
End Enum

''' <summary>Which controller's Modbus address a register read goes to (MAIN STATES table).</summary>
Public Enum ControllerSelection
    [Default] = 0
    Controller1
    Controller2
    Controller3
End Enum

''' <summary>Command byte of a file-transfer ('F') message.</summary>
Public Enum FileOperationCommands As Byte
    Initiate = 10
    SendPacket = 20
    InitiateProgramming = 30
    IsReady = 40
    CancelOperation = 50
End Enum

''' <summary>Phase bits (0x7F) of the first byte of a file-transfer status reply.</summary>
Public Enum OperationPhase As Byte
    Idle = 0
    SendingFlashData = 1
    WritingFlash = 2
    Complete = 3
    Cancelling = 4
End Enum

''' <summary>Second byte of a file-transfer status reply.</summary>
Public Enum FirmwareUploadErrorCode As Byte
    NoError = 0
    OperationCancelled = 1
    UserDefined = &HFE
    NoResponse = &HFF
End Enum

Public Enum ApplicationProtocol As Byte
    RTU = 0
    ASCII = 1
End Enum

''' <summary>Baud rate code of a device COM port configuration (byte 0).</summary>
Public Enum BaudRate As Byte
    <Description("1200")> Baud1200 = 0
    <Description("2400")> Baud2400 = 1
    <Description("4800")> Baud4800 = 2
    <Description("9600")> Baud9600 = 3
    <Description("19200")> Baud19200 = 4
    <Description("38400")> Baud38400 = 5
    <Description("57600")> Baud57600 = 6
    <Description("115200")> Baud115200 = 7
End Enum

Public Enum DataBits As Byte
    <Description("7")> Seven = 7
    <Description("8")> Eight = 8
End Enum

Public Enum ValidStopBits As Byte
    <Description("1")> One = 1
    <Description("2")> Two = 2
End Enum

Public Enum CommMode As Byte
    <Description("RS-232")> RS232 = 0
    <Description("RS-485")> RS485 = 1
End Enum

Public Enum EthernetMediaType As Short
    Auto = 0
    Copper = 1
    Fiber = 2
End Enum

Public Enum EthernetMode As Short
    Auto = 0
    HalfDuplex10 = 1
    FullDuplex10 = 2
    HalfDuplex100 = 3
    FullDuplex100 = 4
End Enum

Public Enum IPAddressMethod As Short
    StaticAddress = 0
    DHCP = 1
End Enum

Public Enum SearchThreadState
    Initializing
    Connecting
    Searching
End Enum
