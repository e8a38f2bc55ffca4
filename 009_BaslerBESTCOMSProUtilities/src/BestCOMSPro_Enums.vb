Imports System

Public Enum PageOrientation
    Portrait = 0
    Landscape
End Enum

''' <summary>
''' The scheduler runs only jobs whose State is Active; all other states are skipped.
''' </summary>
Public Enum JobState
    InActive = 0
    Active
    Paused
    Finished
    Canceled
    Executing
    ' The states the ccTool jobs (001) go through: running (run by the scheduler), not polled (idle),
    ' settings being changed, a pass executing, paused, stopped, ended.
    Run = Active
    Running = Active
    Idle = InActive
    Modified = Paused
    Processing = Executing
    Pause = Paused
    Halt = Canceled
    Halted = Canceled
    Stopping = Canceled
    Dead = Finished
End Enum

Public Enum DependencyType
    StopWorker2WhenComplete
    KillWorker2WhenComplete_Async = StopWorker2WhenComplete
    StartWorker2WhenComplete_Async
    StartWhenAllJobsComplete_Async
End Enum

Public Enum DeviceTypes
    UnknownDevice = 0
    ECS2100
    DECS2100
    SFC
    CTS
    ' Used by Device (005): ECM2 family controllers, legacy (ECM/FCIM/BCM) and MxD controllers.
    ECM2 = 5
    Legacy = 6
    MxD = 7
    ' The function generator of ccTool's alarm log (001).
    PF_FGEN = 8
    ' MainLibrary (002).
    DECS = DECS2100
    BE1 = 9
End Enum

Public Enum ConfigType
    ''' <summary>
    ''' NA is -1, so it never collides with the real configurations that start at 0.
    ''' </summary>
    NA = -1
    FileConfiguration = 0
    RAMConfiguration
    FlashConfiguration
    ROMConfiguration
    File = FileConfiguration
    FileConfig = FileConfiguration
    FileCfg = FileConfiguration
    RAM = RAMConfiguration
    RamConfig = RAMConfiguration
    RamCfg = RAMConfiguration
    FLASH = FlashConfiguration
    FlashConfig = FlashConfiguration
    FlashCfg = FlashConfiguration
    ' Names used by Device (005) for its three configurations: File, RAM and Flash. None means
    ' no configuration filter.
    Source = FileConfiguration
    Raw = FileConfiguration
    Target = FileConfiguration
    SCL = FileConfiguration
    NotSet = FileConfiguration
    SourceUnconfigured = RAMConfiguration
    PRB1 = RAMConfiguration
    Logic = RAMConfiguration
    SourceSelected = FlashConfiguration
    Communication = FlashConfiguration
    None = NA
    ' File, running and default configurations as 014 and ccTool name them.
    Settings = FileConfiguration
    Running = RAMConfiguration
    RunningConfig = RAMConfiguration
    [Default] = FlashConfiguration
    ' ccTool (001): the file (setup) configuration, the running (online) one, the Flash one, and
    ' every block whatever its configuration.
    SetupCfg0 = FileConfiguration
    Normal_Configuration = FileConfiguration
    Active = FileConfiguration
    Base = FileConfiguration
    PROTECT = FileConfiguration
    Temporary = FileConfiguration
    OnlineCfg1 = RAMConfiguration
    Inactive = RAMConfiguration
    Online = RAMConfiguration
    Read = RAMConfiguration
    Actual = RAMConfiguration
    Current = RAMConfiguration
    Test = RAMConfiguration
    Config2 = FlashConfiguration
    LoadFromFile = NA
    Any = NA
    ' DeviceLibrary (008): a side read from a device (its RAM configuration) and a file whose
    ' configuration is not known yet.
    Device = RAMConfiguration
    Expanded = RAMConfiguration
    Unknown = NA
    ' ECM2 (011): the factory (ROM) configuration; the file the Modbus map reads (OP); the live
    ' values of a connected device that the SSE tests (white noise, frequency and time response),
    ' the Modbus map and the sync panel use (ProjectSettings, Edit, Gen6, ConfigActive, Boot);
    ' configurations the clock and PSS screens test for but none of them sets (BasicSettings, SettingGroup).
    ConfigFactory = ROMConfiguration
    OP = FileConfiguration
    ProjectSettings = RAMConfiguration
    Edit = RAMConfiguration
    Gen6 = RAMConfiguration
    ConfigActive = RAMConfiguration
    Boot = RAMConfiguration
    BasicSettings = 10
    SettingGroup = 11
    ' DECS-2100 (016) simulation panel: the connected device's values (Hardware, DECS2100), the
    ' file (FileRamFlash), and recorder-format data that is never edited (FilerecorderFormat).
    Hardware = RAMConfiguration
    DECS2100 = RAMConfiguration
    FileRamFlash = FileConfiguration
    FilerecorderFormat = 12
    ' ScreenLibrary (014): Setup/Curr (running values), Offline/Connected (settings vs. device),
    ' the File/RAM/Flash grids of the block settings view, I/O (device configurations), and
    ' BestConfiguration/Metering, which no caller passes.
    Setup = RAMConfiguration
    Curr = RAMConfiguration
    Offline = FileConfiguration
    Connected = RAMConfiguration
    FromDisk = FlashConfiguration
    FileInUtilBlock = FileConfiguration
    RamInUtilBlock = RAMConfiguration
    FlashInUtilBlock = FlashConfiguration
    I = RAMConfiguration
    O = FlashConfiguration
    BestConfiguration = 14
    Metering = 15
    ' ECS-2100 (017): the configuration blocks are added to, configured in and removed from.
    Setpoint = FileConfiguration
    ' MainLibrary (002): the live values of a connected device (Runtime, OnlineMode, Working, A,
    ' ActiveConfiguration), the settings file (OfflineMode, STANDARD, StandardConfiguration), the
    ' Flash configuration (B, NewConfiguration) and no configuration (Undefined).
    Runtime = RAMConfiguration
    OnlineMode = RAMConfiguration
    Working = RAMConfiguration
    OfflineMode = FileConfiguration
    Undefined = NA
    STANDARD = FileConfiguration
    A = RAMConfiguration
    B = FlashConfiguration
    StandardConfiguration = FileConfiguration
    ActiveConfiguration = RAMConfiguration
    NewConfiguration = FlashConfiguration
End Enum

Public Enum LoggerType
    NA = -1
    DataLogger = 0
    EventRecorder
    ''' <summary>
    ''' SSE is fixed at 99, apart from the sequential 0 and 1, so later additions here would
    ''' continue from 100.
    ''' </summary>
    SSE = 99
    DLOG = DataLogger
    DataLogging = DataLogger
    ERECORD = EventRecorder
    EventRecord = EventRecorder
    ' ScreenLibrary (014): multi-sample data loggers and single-shot (triggered) event recorders.
    Multi = DataLogger
    [Single] = EventRecorder
End Enum

Public Enum DebugLevel
    Minimal = 0
    Detailed
End Enum

Public Enum PortType As Short
    Input = 0
    Output
    Parameter
    PORT_INPUT = Input
    PORT_OUTPUT = Output
    PORT_PARAMETER = Parameter
    Param = Parameter
    ' Used by Device (005). Any and AllInputs select a block's inputs; OutputEnabled is an input
    ' that is a parameter.
    UNDEFINED = -1
    OutputEnabled = 3
    AllInputs = 4
    Any = AllInputs
    PACKAGED_PARAMETER = Parameter
    ' ccTool (001): a settable input is a parameter; the real-time monitor's analog and digital
    ' inputs, site inputs and plain ports are kinds of their own.
    Settable = Parameter
    Setpoint = Parameter
    AnalogInput = 5
    DigitalInput = 6
    SiteInputPort = 7
    Port = 8
    ' DeviceLibrary (008) difference report: ip an input port, serial the output port an input
    ' is assigned to, DP a parameter (the Device's type of an input that is a parameter), disabled a
    ' port of no type.
    ip = Input
    serial = Output
    DP = OutputEnabled
    disabled = UNDEFINED
    ' ECM2 (011): the logic settings of a block's parameter list (Logic, Bit), a test output
    ' (AnalogOutput), an output port (op) and a port that is not connected (OPEN).
    Logic = Parameter
    Bit = Parameter
    AnalogOutput = Output
    op = Output
    OPEN = UNDEFINED
    ' ScreenLibrary (014): binary/block ports, constants (parameters), and the device-specific
    ' Command and Status inputs.
    BinaryInput = Input
    BinaryOutput = Output
    BlockInput = Input
    [_Input] = Input
    [_Output] = Output
    InputString = Input
    Constant = Parameter
    None = UNDEFINED
    Command = 9
    Status = 10
    ' MainLibrary (002): an input that carries an assignment (Slave); special, switch and
    ' user-defined ports are kinds of their own.
    Slave = Input
    Special = 11
    Switch = 12
    USER_DEFINED = 13
End Enum

Public Enum NumberBaseType As Short
    SignedDecimal = 0
    [Decimal]
    Hexadecimal
    Binary
    [Boolean]
    [EngUnits]
    UndefinedBase
    UnsignedDecimal = [Decimal]
    Hex = Hexadecimal
    Bool = [Boolean]
    EngineeringUnits = EngUnits
    EngineeringUnit = EngUnits
    Engineering_Units = EngUnits
    HexBase = Hexadecimal
    DecimalBase = [Decimal]
    LogicConstant = [Boolean]
    Unit = EngUnits
    cnEngineeringUnits = EngUnits
    ' Used by Device (005).
    FloatingPoint = [Decimal]
    Units = EngUnits
    ' ScreenLibrary (014): memory view octal display, monitor register display, the default
    ' display of engineering units (fractional, integer, scientific).
    Octal = 7
    UnsignedInteger = [Decimal]
    [Integer] = 8
    ScientificNotation = 9
    Fractional = 10
    ' MainLibrary (002).
    Unknown = UndefinedBase
End Enum

''' <summary>
''' Aliases share values with their partners, so turning a value back into a name yields only
''' one name of each pair.
''' </summary>
Public Enum IODataType As Short
    Logic_16 = 0
    Logic_32 = 1

    [Short] = 2
    ''' <summary>
    ''' Int_16 and Short both equal 2, so Select Case treats the two names as one case.
    ''' </summary>
    [Int_16] = [Short]

    [Word] = 3
    UInt_16 = [Word]

    [Long] = 4
    Int_32 = [Long]

    [Dword] = 5
    UInt_32 = [Dword]

    [Float] = 6
    Float32 = [Float]
    SingleFloat = [Float]
    Floating = [Float]
    FloatingPoint = [Float]
    Int16 = [Short]
    Int32 = [Long]
    UInt32 = [Dword]
    SignedLong = [Long]
    UnsignedLong = [Dword]

    NoType = 7
    ' Used by Device (005), which takes the data type from the low nibble of a port's type byte.
    SignedWord = [Short]
    UnSignedWord = [Word]
    Setting = NoType
    [String] = 8
    ArrayBool = 9
    ' ccTool (001): 16-bit logic, status and unsigned values, 32-bit discrete, action and analog
    ' status values, and the INT16 register kinds.
    [Boolean] = Logic_16
    Discrete = Logic_32
    Status = [Short]
    Unsigned = [Word]
    ActionStatus = [Long]
    AnalogStatus = [Dword]
    Int = [Long]
    UnsignedInteger = [Dword]
    INT16X = Logic_16
    INT16I = [Short]
    INT16O = [Word]
    ' ScreenLibrary (014): range check integer/float types, virtual (logic) meter ports.
    signedShort = [Short]
    unsignedShort = [Word]
    floatType = [Float]
    UnsignedByte = 10
    Virtual = 11
    ' DataLoggers (012): input types recorded with an event: an input instance (shown as a logic
    ' constant), an edge (recorded as 0 or 1), and the radius and reactance settings (shown in
    ' decimal).
    InputInstance = 12
    Edge = 13
    Radius = 14
    Reactance = 15
    ' ECM2 (011): discrete (switch) values and boolean ports.
    DIS = Discrete
    IODigital = Discrete
    IOBool = [Boolean]
    ' MainLibrary (002): 32-bit float and unsigned values, 16-bit logic, analog and binary ports;
    ' digital ports (read as booleans), ASCII characters, DNP range scaling factors and the small
    ' integer kinds of the hex value control are kinds of their own.
    f32bit = [Float]
    ui32bit = [Dword]
    LOGIC = Logic_16
    AnalogInput = [Float]
    BinaryInput = [Word]
    BinaryOutput = [Word]
    DigitalInput = 16
    DigitalOutput = 17
    AsciiCharacter = 18
    DNPRangeScalingFactor = 19
    [SByte] = 20
    [Byte] = 21
    [Integer] = 22
    Ascii = 23
End Enum

Public Enum ScalingOption
    Automatic = 0
    Manual
End Enum

#Region " Socket Error Enums "

' Summary:
'     Error Codes
Public Enum WinSockErrorCodes
    ' Summary:
    '     No Error
    ERROR_SUCCESS = 0
    [WSAEINTR] = 10004     ' Summary:
    '     Interrupted system call.
    [WSAEWOULDBLOCK] = 10035     ' Summary:
    '     Resource temporarily unavailable

    [WSAETIMEDOUT] = 10060 ' Summary:
    '     A connection attempt failed because the connected party did not properly respond after a period of time, or
    '     established connection failed because connected host has failed to respond.
End Enum

#End Region

#Region " Zedgraph Options Enums "

Public Enum ZGphOptionsEnum
    None = 0
    ''' <summary>
    ''' XAxisMaxSize is 1000, so the members after it take 1001 through 1005.
    ''' </summary>
    XAxisMaxSize = 1000
    BackgroundColor
    ShowGridLines
    ShowDataPoints
    ConnectingLineType
    ShowDataPointsOnMouseOver
    LineShowSymbols = ShowDataPoints
    LineType = ConnectingLineType
    LineMouseOverShowData = ShowDataPointsOnMouseOver
End Enum

#End Region
