Imports System.Text
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Holds one logic block's fixed description (name, number, version, date, type byte, timing and
''' code addresses) and its input and output port lists. It also keeps separate File, RAM and Flash
''' state in BlockContext objects. A block is filled either from device memory through Parse or from
''' a project archive through Serialize. The parameterless properties read and write whichever
''' configuration the block's Context currently selects.
''' </summary>
Friend Class Block
    Implements IBlock
    Implements ArchiveSerialization.IArchiveSerialization

    ''' <summary>
    ''' Legacy-format devices write this version number. Version 6 data carries every field except
    ''' the group byte, which Serialize writes and reads only from version 7 on.
    ''' </summary>
    Private Const LEGACY_CCTOOL_BLOCK_VERSION_NUM As Short = 6
    Private Const CURRENT_BLOCK_VERSION_NUM As Short = 7

    ''' <summary>
    ''' Builds a multi-line text dump in this order: the shared header from GetBaseReport, purchase
    ''' and user-definition lines, one section per configuration, and then each port's own detail
    ''' report.
    ''' </summary>
    Public Function GetDetailReport() As String
        Dim sb As New Text.StringBuilder

        sb.Append(GetBaseReport())

        sb.AppendFormat("Purchased: {0}", IsPurchased())
        sb.AppendLine()

        ' The stored positions are turned into text by the device's user definitions, not by this
        ' class.
        sb.AppendFormat("User Definitions: {0}", _device.UserDefinitions.ToString(_userDefinitions))
        sb.AppendLine()

        Dim configs() As ConfigType = {ConfigType.File, ConfigType.RAM, ConfigType.Flash}
        For Each config In configs
            ' This assignment is not restored afterwards. When the report returns, the block's
            ' Context is left at Flash, so the parameterless properties and the port lists then
            ' follow Flash.
            Context.ConfigurationType = config
            Dim configName = "File"
            If config = ConfigType.Flash Then
                configName = "Flash"
            ElseIf config = ConfigType.RAM Then
                configName = "RAM"
            End If
            Dim assigned = IsAssigned(config)
            sb.AppendFormat("{0}:{1}Assigned: {2}", configName, vbTab, assigned)
            sb.AppendLine()

            If (assigned AndAlso IsMainline = False) Then 'Ensure strategy is assigned to a main line
                sb.AppendFormat("{0}Execution Strategy: 0x{1:X}", vbTab, ExecutionStrategy(config))
                sb.AppendLine()

                sb.AppendFormat("{0}Execution Strategy Index: {1}", vbTab, GetConfigData(config).ExecutionOrder)
                sb.AppendLine()
            End If

            sb.AppendFormat("{0}Origin: ({1}, {2})", vbTab, GetConfigData(config).DiagramInfo.Origin.X, GetConfigData(config).DiagramInfo.Origin.Y)
            sb.AppendLine()

            sb.AppendFormat("{0}Visible: {1}", vbTab, GetConfigData(config).DiagramInfo.IsVisible)
            sb.AppendLine()

            sb.AppendFormat("{0}User Description: {1}", vbTab, GetConfigData(config).UserDescription.Description)
            sb.AppendLine()

            ' The File configuration has no device user-area addresses. For RAM and Flash,
            ' UInt32.MaxValue is the default meaning no address has been recorded, so those lines
            ' stay out until UpdateBlockPosition or UpdateBlockInfo sets one.
            If config <> ConfigType.File Then
                Dim userAreaAddr = GetConfigData(config).DiagramInfo.UserAreaAddress
                If userAreaAddr <> UInt32.MaxValue Then
                    sb.AppendFormat("{0}User Area Block Address: 0x{1:X}", vbTab, userAreaAddr)
                    sb.AppendLine()
                End If

                userAreaAddr = GetConfigData(config).UserDescription.UserAreaAddress
                If userAreaAddr <> UInt32.MaxValue Then
                    sb.AppendFormat("{0}User Area Block Info Address: 0x{1:X}", vbTab, userAreaAddr)
                    sb.AppendLine()
                End If

            End If

        Next

        sb.AppendLine()

        ' Reading BlockInputs pushes this block's Context into the list before it is iterated.
        For Each input As BlockInput In BlockInputs
            sb.AppendLine(input.GetDetailReport())
        Next

        For Each OutputPort As BlockOutput In BlockOutputs
            sb.AppendLine(OutputPort.GetDetailReport)
        Next

        Return sb.ToString
    End Function

    Public Overridable Function GetPropertiesString() As String
        Dim sb As New Text.StringBuilder

        sb.Append(GetBaseReport())
        sb.AppendLine()

        ' Each port's properties string is requested at level 0.
        For Each input As BlockInput In BlockInputs
            sb.AppendLine(input.GetPropertiesString(0))
        Next

        For Each OutputPort As BlockOutput In BlockOutputs
            sb.AppendLine(OutputPort.GetPropertiesString(0))
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Shared header used by both reports: identity, version, date, type text, timing, code
    ''' addresses and the port counts.
    ''' </summary>
    Private Function GetBaseReport() As String
        Dim sb As New StringBuilder

        sb.AppendFormat("Name: {0}", Me.BlockName)
        sb.AppendLine()

        ' The same argument is formatted twice, so block 26 prints as "26 (0x1A)".
        sb.AppendFormat("Block Number: {0} (0x{0:X})", Me.BlockNumber)
        sb.AppendLine()

        sb.AppendFormat("Group Number: {0}", Me.BlockGroup)
        sb.AppendLine()

        sb.AppendFormat("Version: {0}.{1}", Me.BlockVersion, Me.BlockRevision)
        sb.AppendLine()

        sb.AppendFormat("Date: {0}", Me.BlockDate.ToShortDateString())
        sb.AppendLine()

        sb.AppendFormat("Block Type: {0}", Me.BlockTypeString)
        sb.AppendLine()

        sb.AppendFormat("Execution Time: {0}", Me.ExecutionTime)
        sb.AppendLine()

        ' Fixed, non-mainline blocks show MaxExecutions as four hex digits, so 8 becomes "x0008".
        ' All other blocks show it in decimal.
        If IsFixed AndAlso IsMainline = False Then
            sb.AppendFormat("Max Executions: x{0:X4}", Me.MaxExecutions)
        Else
            sb.AppendFormat("Max Executions: {0}", Me.MaxExecutions)
        End If
        sb.AppendLine()

        sb.AppendFormat("Block Code Address: 0x{0:X}", Me.CodeAddress)
        sb.AppendLine()

        sb.AppendFormat("Init Code Address: 0x{0:X}", Me.InitCodeAddress)
        sb.AppendLine()

        ' The special-function text is printed only when the numeric code is non-zero.
        If SpecialFunction <> 0 Then
            sb.AppendLine(_specialFunctionString.Trim())
        End If

        sb.AppendFormat("Number of Inputs: {0}", BlockInputs.Count)
        sb.AppendLine()

        sb.AppendFormat("Number of Outputs: {0}", BlockOutputs.Count)
        sb.AppendLine()

        Return sb.ToString
    End Function

#Region "Constructors"
    'NOTE: All constructors should call Initialize() so that they are always the same.
    Friend Sub New(device As IDevice)
        ' _device must be set before Initialize, because the port lists are created with it.
        _device = device
        Initialize()
    End Sub

    Public Sub New(device As IDevice, number As Integer, name As String)
        _device = device
        _blockName = name
        ' CShort throws OverflowException for numbers outside the Int16 range.
        _blockNumber = CShort(number)
        Initialize()
    End Sub

    ''' <summary>
    ''' Each block owns its own Context object. The port lists are bound to it every time
    ''' BlockInputs or BlockOutputs is read.
    ''' </summary>
    Private ReadOnly _context As IContext = New Context()
    Private log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Device.Block")
#End Region

#Region "IArchiveSerialization Implementation"
    ''' <summary>
    ''' The fixed block header read from device memory is &amp;H2A (42) bytes, and the port records
    ''' follow it.
    ''' </summary>
    Private Const BLOCK_INFO_LENGTH As Integer = &H2A
    ''' <summary>
    ''' Bytes reserved for a port name in each port record; each record is this value plus 6 bytes.
    ''' </summary>
    Private _portNameSize As Integer = 12        'Default / latest value

    Private Const INITIAL_PORTS_COUNT As Integer = 6
    ''' <summary>
    ''' Field initializers run before the constructor body, so this uses the default name size of
    ''' 12: 6 * (12 + 6) = 108 bytes of port data fetched together with the header.
    ''' </summary>
    Private ReadOnly INITIAL_PORTS_READ_SIZE As Integer = INITIAL_PORTS_COUNT * (_portNameSize + 6)
    ''' <summary>
    ''' Stores or loads the block in the archive format named CProgramBlock. The load side must read
    ''' fields in exactly the order the store side writes them. Storing writes every field except
    ''' the group byte unconditionally, while loading gates the later fields on the version number
    ''' it reads.
    ''' </summary>
    Public Sub Serialize(ar As ArchiveSerialization.Archive) Implements ArchiveSerialization.IArchiveSerialization.Serialize
        If ar.IsStoring() Then
            ' Current devices write version 7 and legacy-format devices write version 6. Because
            ' of this, the group byte at the end is written, and later read, only for version 7.
            Dim Version As Int16 = CURRENT_BLOCK_VERSION_NUM
            If DirectCast(_device, BaseBaslerDevice).DeviceInfo.IsLegacyFormat = True Then
                Version = LEGACY_CCTOOL_BLOCK_VERSION_NUM
            End If

            ar.WriteClassDefinition("CProgramBlock")      'write the legacy class name
            ar.Write(Version)
            ' The assignment state is stored as an Int32 (1 or 0) and only for the File
            ' configuration; RAM and Flash state is not archived.
            ar.Write(Convert.ToInt32(IsAssigned(ConfigType.File)))
            ar.Write(Me.BlockName)
            ar.Write(Me.BlockNumber)
            ar.Write(Me.BlockVersion)
            ar.Write(Me.BlockRevision)
            ' The date is stored as three bytes: month, day and a year offset.
            ar.Write(CType(Me.BlockDate.Month, Byte))
            ar.Write(CType(Me.BlockDate.Day, Byte))

            'MxD
            Select Case _device.ProductInfo.DeviceType
                Case DeviceTypes.MxD
                    ' MxD keeps a two-digit year: 2005 is stored as 5 and 1995 as 95, which the
                    ' loader's below-90 test maps back. Other devices always store the year minus
                    ' 2000.
                    If Me.BlockDate.Year > 2000 Then
                        ar.Write(CType(Me.BlockDate.Year - 2000, Byte))
                    Else
                        ar.Write(CType(Me.BlockDate.Year - 1900, Byte))
                    End If
                Case Else
                    ar.Write(CType(Me.BlockDate.Year - 2000, Byte))
            End Select

            ar.Write(_typeByte)
            ar.Write(Me.ExecutionTime)
            ar.Write(Me.MaxExecutions)
            ar.Write(Me.SpecialFunction)

            ar.Write(Me.CodeAddress)
            ar.Write(Me.InitCodeAddress)
            ar.Write(Me.RomStrategy)
            ar.Write(Me.RomStrategyIndex)

            ' The port lists write themselves between the fixed fields and the diagram data, and
            ' the loader reads them back at the same point.
            _blockInputs.Serialize(ar)
            _blockOutputs.Serialize(ar)

            'Save Execution Strategy and Origin (ie location) and visibility
            ar.Write(GetConfigData(ConfigType.File).ExecutionStrategy)
            ar.Write(GetConfigData(ConfigType.File).ExecutionOrder)
            ar.Write(GetConfigData(ConfigType.File).DiagramInfo.Origin.X)
            ar.Write(GetConfigData(ConfigType.File).DiagramInfo.Origin.Y)
            ar.Write(Visible)

            ar.Write(Initials)
            ' The value written is computed by IsPurchased, so on a non-legacy device any
            ' non-premium block is archived as purchased.
            ar.Write(Convert.ToInt32(IsPurchased()))

            'Save User Description
            ar.Write(Me.UserDescription(ConfigType.File))

            'Save User Definitions
            ar.Write(_userDefinitions.Count)
            ' After the count, each user-definition position is written as an Int16; the loader
            ' reads the count and then that many Int16 values.
            _userDefinitions.ForEach(AddressOf ar.Write)

            'Save the block group number (ie for mainline blocks)
            If Version >= CURRENT_BLOCK_VERSION_NUM Then
                ar.Write(Me.BlockGroup)
            End If

        Else  'Loading
            Dim Version As Int16
            Dim Assigned As Integer
            Dim theDevice As DeviceTypes

            ar.ReadClassDefinition("CProgramBlock")
            ar.Read(Version)
            ar.Read(Assigned)
            ' Any non-zero Int32 counts as assigned.
            GetConfigData(ConfigType.File).IsAssigned = (Assigned <> 0)

            ar.Read(_blockName)
            ar.Read(_blockNumber)
            ar.Read(_blockVersion)
            ar.Read(_blockRevision)

            ' Number validation runs only when the device has a non-empty block index table. In
            ' that case, an archived block whose number is not listed aborts the load with an
            ' exception.
            If DirectCast(_device, BaseBaslerDevice).DeviceInfo.BlockIndexTable.Count > 0 Then
                If Not DirectCast(_device, BaseBaslerDevice).DeviceInfo.BlockIndexTable.Exists(_blockNumber) Then
                    Throw New Exception(String.Format("Block {0} - {1} is not a valid block.", BlockNumber, BlockName))
                End If
            End If

            Dim mon, day, year As Byte
            ' Invalid stored dates, such as a month byte of 0 or day 31 in a 30-day month, make
            ' the Date constructor throw. The catch then uses DateTime.MinValue instead of failing
            ' the whole load.
            Try
                ar.Read(mon)
                ar.Read(day)
                ar.Read(year)

                theDevice = _device.ProductInfo.DeviceType

                'MxD
                Select Case theDevice
                    Case DeviceTypes.MxD
                        ' Year bytes below 90 are taken as the 2000s and all others as the 1900s:
                        ' 5 gives 2005 and 95 gives 1995.
                        If year < 90 Then
                            Me._blockDate = New Date(year + 2000, mon, day)
                        Else
                            Me._blockDate = New Date(year + 1900, mon, day)
                        End If
                    Case Else
                        Me._blockDate = New Date(year + 2000, mon, day)
                End Select

            Catch ex As Exception
                Me._blockDate = DateTime.MinValue
            End Try

            ar.Read(_typeByte)
            ar.Read(Me._executionTime)
            ar.Read(Me._maxExecutions)

            ' Version 1 stored an Int32 that is read and discarded. The code is then built from
            ' the first two characters of the name, with the first in the high byte, so a name
            ' starting "AB" gives &H4142.
            If Version = 1 Then
                Dim tmp As Integer
                ar.Read(tmp)
                _specialFunction = CShort(CShort(Asc(Me.BlockName(0)) << 8) + Asc(Me.BlockName(1)))
            Else
                ar.Read(Me._specialFunction)
                ' From version 2 on the code itself is stored. Its two bytes, in machine byte
                ' order, are turned into display text up to the first null.
                _specialFunctionString = StringUtils.ConvertNullTerminatedStringToVB(BinaryUtils.Int16ToByteArray(SpecialFunction, BitConverter.IsLittleEndian))
            End If

            ' Data older than version 4 leaves the four legacy address and ROM strategy properties
            ' at their default of zero.
            If Version >= 4 Then
                ar.Read(CodeAddress)
                ar.Read(InitCodeAddress)
                ar.Read(RomStrategy)
                ar.Read(RomStrategyIndex)
            End If

            ' Set the block number on the inputs and outputs (avoids storing this twice in the file ... whoops ...)
            ' When loading into the project, other block numbers are handled in BlockHandler.
            _blockInputs.BlockNumber = Me.BlockNumber
            _blockOutputs.BlockNumber = Me.BlockNumber

            _blockInputs.Serialize(ar)
            _blockOutputs.Serialize(ar)

            ' The strategy is a UInt16 bit pattern, and it is applied to the File configuration
            ' only.
            Dim strategy As UInt16
            ar.Read(strategy)
            SetExecutionStrategy(ConfigType.File, strategy)

            ' A zero stored strategy with a non-zero MaxExecutions is rebuilt as a slot-0 pattern.
            ' SetExecutionsPerCycle does nothing for mainline or fixed blocks, or for counts other
            ' than 1, 2, 4, 8 and 16, so in those cases the strategy stays zero.
            If strategy = 0 AndAlso MaxExecutions <> 0 Then
                ' MxD: Reconstitute "executes once per N cycles" strategy
                SetExecutionsPerCycle(ConfigType.File, slotNumber:=0, executionsPerCycle:=MaxExecutions)
            End If

            ' The same Int32 variable is reused to read the execution order and then the X and Y
            ' of the origin.
            Dim order As Integer
            ar.Read(order)
            SetExecutionStrategyOrder(ConfigType.File, order)

            ar.Read(order)
            GetConfigData(ConfigType.File).DiagramInfo.Origin.X = order
            ar.Read(order)
            GetConfigData(ConfigType.File).DiagramInfo.Origin.Y = order

            Dim visibleFlag As Boolean
            ar.Read(visibleFlag)
            GetConfigData(ConfigType.File).DiagramInfo.IsVisible = visibleFlag

            ar.Read(Initials)

            If Version > 2 Then
                'Save if the block has been purchased.  The Premium blocks will need this to be saved on only
                'if the project was locked with the premium key and the user has purchased the unlock password
                'for the premium blocks.

                ar.Read(Assigned)
                ' Assigned is reused here to hold the purchase flag.
                _isPurchased = (Assigned <> 0)
            End If

            If Version >= 5 Then
                Dim desc As String = String.Empty
                ar.Read(desc)
                ' Descriptions are trimmed on load, so padding stored in the archive is dropped.
                UserDescription(ConfigType.File) = desc.Trim()
            End If

            If Version >= 6 Then
                Dim userDefCnt As Integer
                Dim userDef As Int16
                ar.Read(userDefCnt)
                ' A count of zero or less skips the loop. Positions are appended to whatever the
                ' list already holds rather than replacing it.
                For index As Integer = 1 To userDefCnt
                    ar.Read(userDef)
                    _userDefinitions.Add(userDef)                       'just add the user definitions
                Next
            End If

            If Version >= CURRENT_BLOCK_VERSION_NUM Then
                ar.Read(_blockGroup)
            End If

            'Fix for CCTOOL-198
            If Not IsAssigned(ConfigType.File) Then
                ' A block that loads as unassigned in File is hidden and its origin reset to (0,
                ' 0), whatever position was stored.
                GetConfigData(ConfigType.File).DiagramInfo.IsVisible = False
                GetConfigData(ConfigType.File).DiagramInfo.Origin = New Drawing.Point(0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds a block from device memory. The port name size must be set before LoadBlock, because
    ''' Parse sizes each port record with it.
    ''' </summary>
    Friend Sub New(ByVal entry As BlockIndexTable.BlockIndexEntry, ByVal device As IDevice, ByVal portNameSize As Integer)
        _device = device
        _portNameSize = portNameSize
        Initialize()
        LoadBlock(entry, device)
    End Sub

    Private Sub LoadBlock(ByVal entry As BlockIndexTable.BlockIndexEntry, ByVal device As IDevice)
        Dim portsData As Communications.DeviceReadData

        ' Without a device or a connection, the block is left empty: no name, no ports and default
        ' configuration data.
        If device Is Nothing OrElse device.Connection Is Nothing Then
            Return
        End If

        ' One read fetches the 42-byte header plus the first 108 bytes of port records. Parse
        ' reads more only when the ports need it.
        portsData = device.Connection.ReadDevice(entry.Address, BLOCK_INFO_LENGTH + INITIAL_PORTS_READ_SIZE)

        Parse(entry, portsData)
    End Sub

#Region "Fields"
    ''' <summary>
    ''' Byte offsets of the header fields in device memory; each LENGTH constant is that field's
    ''' size in bytes.
    ''' </summary>
    Private Const BLOCK_NAME_OFFSET As Integer = &H0
    Private Const BLOCK_NAME_LENGTH As Integer = &HC

    Private Const BLOCK_NUMBER_OFFSET As Integer = &HC
    Private Const BLOCK_NUMBER_LENGTH As Integer = &H2

    Private Const VERSION_OFFSET As Integer = &HE
    Private Const VERSION_LENGTH As Integer = &H1

    Private Const REVISION_OFFSET As Integer = &HF
    Private Const REVISION_LENGTH As Integer = &H1

    Private Const MONTH_OFFSET As Integer = &H10
    Private Const MONTH_LENGTH As Integer = &H1

    Private Const DAY_OFFSET As Integer = &H11
    Private Const DAY_LENGTH As Integer = &H1

    Private Const YEAR_OFFSET As Integer = &H12
    Private Const YEAR_LENGTH As Integer = &H1

    Private Const BLOCK_TYPE_OFFSET As Integer = &H13
    Private Const BLOCK_TYPE_LENGTH As Integer = &H1

    Private Const MAX_EXECUTION_TIME_OFFSET As Integer = &H14
    Private Const MAX_EXECUTION_TIME_LENGTH As Integer = &H2

    Private Const STRATEGY_RESTRICTION_OFFSET As Integer = &H16
    Private Const STRATEGY_RESTRICTION_LENGTH As Integer = &H2

    Private Const CODE_START_ADDRESS_OFFSET As Integer = &H18
    Private Const CODE_START_ADDRESS_LENGTH As Integer = 4

    Private Const INITIALIZATION_START_ADDRESS_OFFSET As Integer = &H1C
    Private Const INITIALIZATION_START_ADDRESS_LENGTH As Integer = 4

    Private Const NUMBER_INPUTS_OFFSET As Integer = &H20
    Private Const NUMBER_INPUTS_LENGTH As Integer = &H1

    Private Const NUMBER_PARMETERS_OFFSET As Integer = &H21
    Private Const NUMBER_PARMETERS_LENGTH As Integer = &H1

    Private Const NUMBER_OUTPUTS_OFFSET As Integer = &H22
    Private Const NUMBER_OUTPUTS_LENGTH As Integer = &H1

    ''' <summary>
    ''' The group field has no length constant; it is read as one byte into _blockGroup.
    ''' </summary>
    Private Const GROUP_OFFSET As Integer = &H23

    Private Const SPECIAL_INFO_OFFSET As Integer = &H24
    Private Const SPECIAL_INFO_LENGTH As Integer = &H2

#End Region

    Private _blockName As String                'Name of the block
    Private _blockNumber As Short                 'Block number
    Private _blockVersion As Byte               'Version number of the block - BlockVer
    Private _blockRevision As Byte              'Revision number of the block - BlockRev
    Private _blockDate As DateTime              'Build date from the year/month/day of the block
    Private _typeByte As Byte                   ' Block type byte from device - BlockType
    Private _executionTime As Short             ' Maximum execution time - MaxExTime
    ''' <summary>
    ''' Read from the header's strategy-restriction field. It serves as executions per cycle when
    ''' default strategies are built, and Merge uses it as the RAM or Flash strategy of fixed
    ''' interrupt blocks.
    ''' </summary>
    Private _maxExecutions As Short
    Private _specialFunction As Short           ' Is this block a special function type ????
    ''' <summary>
    ''' Display text of the special function, taken from the same two bytes as the numeric code.
    ''' </summary>
    Private _specialFunctionString As String
    Private _blockInputs As BlockInputList          'Block inputs fot this block - Inputs
    Private _blockOutputs As BlockOutputList        'Block outputs for this block
    ''' <summary>
    ''' Positions into the device's user definitions, rendered to text by the device's
    ''' UserDefinitions.ToString.
    ''' </summary>
    Private _userDefinitions As New List(Of Int16)  'Holds the BESTlogic user definitions
    Private _device As IDevice                  'Reference to the device
    ''' <summary>
    ''' Per-configuration state. GetConfigData creates each entry lazily, so File, RAM and Flash are
    ''' each available on first use.
    ''' </summary>
    Private ReadOnly _configData As New System.Collections.Generic.Dictionary(Of ConfigType, BlockContext)

    Private _blockGroup As Byte

    ''' <summary>
    ''' Creates empty port lists bound to _device. Every constructor calls this before any port is
    ''' parsed or loaded.
    ''' </summary>
    Private Sub Initialize()
        _blockInputs = New BlockInputList(Me._device)
        _blockOutputs = New BlockOutputList(Me._device)
    End Sub
#End Region

#Region "Legacy Properties"
    ''' <summary>
    ''' These values come from the header or the archive and are written back to the archive. Merge
    ''' uses RomStrategy and RomStrategyIndex for the File strategy of mainline blocks.
    ''' </summary>
    Private Property CodeAddress As UInt32

    Private Property InitCodeAddress As UInt32

    Private Property RomStrategy As Short

    Private Property RomStrategyIndex As Integer

    Private Property Initials As String

#End Region

#Region "Members"
    Public ReadOnly Property BlockDate() As DateTime Implements IBlock.BlockDate
        Get
            Return _blockDate
        End Get
    End Property

    Public ReadOnly Property BlockGroup As Byte Implements IBlock.BlockGroup
        Get
            Return _blockGroup
        End Get
    End Property

    Public ReadOnly Property BlockName() As String Implements IBlock.BlockName
        Get
            Return Me._blockName
        End Get
    End Property

    Public ReadOnly Property BlockNumber() As Short Implements IBlock.BlockNumber
        Get
            Return _blockNumber
        End Get
    End Property

    ''' <summary>
    ''' Each read rebinds the list to this block's Context, so port values follow the configuration
    ''' the block currently selects.
    ''' </summary>
    Public ReadOnly Property BlockInputs() As IBlockInputCollection Implements IBlock.BlockInputs
        Get
            _blockinputs.Context.SetContext(Me.Context)
            Return _blockinputs
        End Get
    End Property

    Public ReadOnly Property BlockOutputs() As IBlockOutputCollection Implements IBlock.BlockOutputs
        Get
            _blockoutputs.Context.SetContext(Me.Context)
            Return _blockoutputs
        End Get
    End Property

    Public ReadOnly Property BlockType() As BlockType Implements IBlock.BlockType
        Get
            Return CType(_typeByte, BlockType)
        End Get
    End Property

    ''' <summary>
    ''' Only the Interrupt and Mainline bits decide the base text, and a masked value matching none
    ''' of the three cases leaves it empty. The Fixed and Premium texts are each appended after
    ''' three spaces, so a fixed mainline block gives the main line text, three spaces, then the
    ''' fixed text.
    ''' </summary>
    Public ReadOnly Property BlockTypeString() As String Implements IBlock.BlockTypeString
        Get
            Dim retVal As String = String.Empty

            'Determine the block type
            Select Case BlockType And (Basler.BESTCOMSPro.Device.BlockType.Interrupt Or Basler.BESTCOMSPro.Device.BlockType.Mainline)
                Case Basler.BESTCOMSPro.Device.BlockType.Undefined
                    retVal = ml_string(&H11, "Unknown")
                Case Basler.BESTCOMSPro.Device.BlockType.Interrupt
                    retVal = ml_string(&H12, "Interrupt")
                Case Basler.BESTCOMSPro.Device.BlockType.Mainline
                    retVal = ml_string(&H13, "Main Line")
            End Select

            'Is it execute once or execute x times
            If (Me.BlockType And Basler.BESTCOMSPro.Device.BlockType.Fixed_Execution) <> 0 Then
                retVal &= "   "
                retVal &= ml_string(&H14, "Fixed")
            End If

            If ((Me.BlockType And Basler.BESTCOMSPro.Device.BlockType.Premium) <> 0) Then
                retVal &= "   "
                retVal &= ml_string(&H15, "Premium")
            End If

            Return retVal

        End Get
    End Property

    Public ReadOnly Property BlockVersion() As Byte Implements IBlock.BlockVersion
        Get
            Return _blockVersion
        End Get
    End Property

    Public ReadOnly Property BlockRevision() As Byte Implements IBlock.BlockRevision
        Get
            Return _blockRevision
        End Get
    End Property

    Public ReadOnly Property Context As IContext Implements IBlock.Context
        Get
            Return _context
        End Get
    End Property

    ''' <summary>
    ''' Get/Set the execution number for a block.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExecutionOrder As Integer Implements IBlock.ExecutionOrder
        Get
            ' The parameterless forms delegate to the indexed forms using
            ' Context.ConfigurationType.
            Return Me.ExecutionOrder(Me.Context.ConfigurationType)
        End Get
        Set(ByVal value As Integer)
            Me.ExecutionOrder(Me.Context.ConfigurationType) = value
        End Set
    End Property

    ''' <summary>
    ''' A configuration that was never set returns -1, the BlockContext default. This indexed form
    ''' is also the default Item, so block(config) returns it.
    ''' </summary>
    Public Property ExecutionOrder(config As ConfigType) As Integer Implements IBlock.ExecutionOrder, IBlock.Item
        Get
            Return GetConfigData(config).ExecutionOrder
        End Get
        Set(value As Integer)
            Me.GetConfigData(config).ExecutionOrder = value
        End Set
    End Property

    Public ReadOnly Property ExecutionStrategy As UInt16 Implements IBlock.ExecutionStrategy
        Get
            Return Me.ExecutionStrategy(Me.Context.ConfigurationType)
        End Get
    End Property

    Public ReadOnly Property ExecutionStrategy(config As ConfigType) As UInt16 Implements IBlock.ExecutionStrategy
        Get
            Return Me.GetConfigData(config).ExecutionStrategy
        End Get
    End Property

    Public ReadOnly Property ExecutionTime() As Short Implements IBlock.ExecutionTime
        Get
            Return Me._executionTime
        End Get
    End Property

    Public ReadOnly Property IsAssigned As Boolean Implements IBlock.IsAssigned
        Get
            Return Me.IsAssigned(Me.Context.ConfigurationType)
        End Get
    End Property

    ''' <summary>
    ''' False for any configuration never assigned, since a fresh BlockContext starts unassigned.
    ''' </summary>
    Public ReadOnly Property IsAssigned(config As ConfigType) As Boolean Implements IBlock.IsAssigned
        Get
            Return GetConfigData(config).IsAssigned
        End Get
    End Property

    'Friend is is fixed and isMainline
    'MainlineOnce / MainlineNtimes - not NTimes and isMainline
    'FixedOnce / FixedNTimes - Fixed
    'ReualarOnce / RegularNTImes - not fixed and not mainline
    Friend ReadOnly Property IsFixed As Boolean
        Get
            Return (BlockType And Basler.BESTCOMSPro.Device.BlockType.Fixed_Execution) <> 0
        End Get
    End Property

    Friend ReadOnly Property IsMainline As Boolean
        Get
            Return (BlockType And Basler.BESTCOMSPro.Device.BlockType.Mainline) <> 0
        End Get
    End Property

    Friend ReadOnly Property IsPremium As Boolean
        Get
            Return (BlockType And Basler.BESTCOMSPro.Device.BlockType.Premium) <> 0
        End Get
    End Property

    Public ReadOnly Property MaxExecutions() As Short Implements IBlock.MaxExecutions
        Get
            Return Me._maxExecutions
        End Get
    End Property

    Public Property Origin As Drawing.Point Implements IBlock.Origin
        Get
            Return Me.Origin(Me.Context.ConfigurationType)
        End Get
        Set(value As Drawing.Point)
            Me.Origin(Me.Context.ConfigurationType) = value
        End Set
    End Property

    Public Property Origin(config As ConfigType) As Drawing.Point Implements IBlock.Origin
        Get
            Return GetConfigData(config).DiagramInfo.Origin
        End Get
        Set(value As Drawing.Point)
            GetConfigData(config).DiagramInfo.Origin = value
        End Set
    End Property

    Public ReadOnly Property SpecialFunction() As Short Implements IBlock.SpecialFunction
        Get
            Return Me._specialFunction
        End Get
    End Property

    ''' <summary>The positions in the device's user definitions of those chosen for this block.</summary>
    Friend ReadOnly Property UserDefinitionPositions As List(Of Int16)
        Get
            ' Returns the internal list itself, so changes made by callers alter this block's
            ' definitions.
            Return _userDefinitions
        End Get
    End Property

    Public ReadOnly Property UserDefinitions() As String Implements IBlock.UserDefinitions
        Get
            Return _device.UserDefinitions.ToString(Me._userDefinitions)
        End Get
    End Property

    Public Property UserDescription() As String Implements IBlock.UserDescription
        Get
            Return Me.UserDescription(Me.Context.ConfigurationType)
        End Get
        Set(ByVal value As String)
            Me.UserDescription(Me.Context.ConfigurationType) = value
        End Set
    End Property

    Public Property UserDescription(config As ConfigType) As String Implements IBlock.UserDescription
        Get
            Return Me.GetConfigData(config).UserDescription.Description
        End Get
        Set(value As String)
            Me.GetConfigData(config).UserDescription.Description = value
        End Set
    End Property

    Public Property Visible As Boolean Implements IBlock.Visible
        Get
            Return Me.Visible(Me.Context.ConfigurationType)
        End Get
        Set(value As Boolean)
            Me.Visible(Me.Context.ConfigurationType) = value
        End Set
    End Property

    Public Property Visible(config As ConfigType) As Boolean Implements IBlock.Visible
        Get
            Return Me.GetConfigData(config).DiagramInfo.IsVisible
        End Get
        Set(value As Boolean)
            Me.GetConfigData(config).DiagramInfo.isVisible = value
        End Set
    End Property

    ''' <summary>
    ''' AllInputs is searched the same way as Input. Any other port type returns Nothing, with an
    ''' assertion in debug builds only.
    ''' </summary>
    Public Function GetPort(portName As String, portType As PortType) As IBlockIO Implements IBlock.GetPort
        Select Case portType
            Case PortType.Input, PortType.AllInputs
                Return BlockInputs.GetPort(portName)
            Case PortType.Output
                Return BlockOutputs.GetPort(portName)
            Case Else
                Debug.Assert(False) 'Should never get here
                Return Nothing
        End Select
    End Function

    Public Function GetPort(portNumber As Integer, portType As PortType) As IBlockIO Implements IBlock.GetPort
        Select Case portType
            Case PortType.Input, PortType.AllInputs
                Return BlockInputs.GetPort(portNumber)
            Case PortType.Output
                Return BlockOutputs.GetPort(portNumber)
            Case Else
                Debug.Assert(False) 'Should never get here
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Stored purchase state. IsPurchased can report True even while this is False.
    ''' </summary>
    Private _isPurchased As Boolean  'Set this for all blocks when written with the purchased password.

    ''' <summary>
    ''' On non-legacy devices every non-premium block counts as purchased. Premium blocks, and all
    ''' blocks on legacy devices, use the stored flag.
    ''' </summary>
    Public Function IsPurchased() As Boolean Implements IBlock.IsPurchased
        Dim retVal As Boolean = _isPurchased

        If _device.ProductInfo.IsLegacyDevice = False AndAlso IsPremium = False Then
            retVal = True  'define that all non premium blocks are purchased in non-legacy devices
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Assigning to RAM or Flash also marks the block purchased. Unassigning, or assigning to File,
    ''' leaves the flag as it was.
    ''' </summary>
    Public Sub SetAssigned(config As ConfigType, assigned As Boolean) Implements IBlock.SetAssigned
        GetConfigData(config).IsAssigned = assigned

        If assigned Then
            If config = ConfigType.RAM OrElse config = ConfigType.Flash Then
                _isPurchased = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' For example, strategy &amp;H101 moved to slot 0 becomes &amp;H8080, which is stored and
    ''' returned.
    ''' </summary>
    Public Function SetExecutionSlot(configType As ConfigType, slotNumber As Integer) As UInt16 Implements IBlock.SetExecutionSlot
        ' Move the execution strategy to the specified slot, store it and return it.
        Dim strategy = ExecutionStrategy(configType)
        strategy = SetExecutionSlot(strategy, slotNumber)
        Me.SetExecutionStrategy(configType, strategy)
        Return strategy
    End Function

    ''' <summary>
    ''' Only ordinary blocks (neither mainline nor fixed) get a pattern; others are left untouched.
    ''' Each pattern has as many set bits as executions: 1 has one, &amp;H101 two, &amp;H1111 four,
    ''' &amp;H5555 eight and &amp;HFFFF sixteen. Counts not listed, including 0 and 3, leave the
    ''' existing strategy unchanged.
    ''' </summary>
    Public Sub SetExecutionsPerCycle(configType As ConfigType, slotNumber As Integer, executionsPerCycle As Integer) Implements IBlock.SetExecutionsPerCycle
        Dim allAndError = False

        If Not IsMainline AndAlso Not IsFixed Then
            Dim strategy As UInt16 = 0
            Select Case executionsPerCycle
                Case 1
                    strategy = 1
                Case 2
                    strategy = &H101
                Case 4
                    strategy = &H1111
                Case 8
                    strategy = &H5555
                Case 16
                    strategy = &HFFFF
                Case Else
                    allAndError = True
            End Select

            If Not allAndError Then
                strategy = SetExecutionSlot(strategy, slotNumber)
                Me.SetExecutionStrategy(configType, strategy)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Looks up the context for a configuration and adds a fresh one on first use. Callers
    ''' therefore never get Nothing, and they may change the returned object in place.
    ''' </summary>
    Private Function GetConfigData(configType As ConfigType) As BlockContext
        Dim retVal As BlockContext = Nothing
        _configData.TryGetValue(configType, retVal)

        If retVal Is Nothing Then
            retVal = New BlockContext() With {.ConfigurationType = configType}
            _configData.Add(configType, retVal)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Rotates the pattern one bit left at a time until bit (15 - slotNumber) is set, so slot 0
    ''' targets bit 15 and slot 15 targets bit 0. For &amp;H101 and slot 0, seven rotations carry
    ''' bit 8 to bit 15, giving &amp;H8080. A zero pattern returns zero at once, so the loop cannot
    ''' spin.
    ''' </summary>
    Private Shared Function SetExecutionSlot(strategy As UInt16, slotNumber As Integer) As UInt16
        ' Or evaluates both sides; a slot outside 0 to 15 throws before any rotation.
        If slotNumber < 0 Or slotNumber > 15 Then
            Throw New ArgumentOutOfRangeException("slotNumber", "value should be in range 0-15")
        End If

        Dim NewStrategy As UInt16 = strategy
        While NewStrategy <> 0 AndAlso Not NewStrategy.TestBit(15 - slotNumber)
            NewStrategy = NewStrategy.RotateLeft(1)
        End While

        Return NewStrategy
    End Function

#End Region

#Region "Internal interfaces"
    ''' <summary>
    ''' Returns True for any fromBlock and config; neither argument is examined.
    ''' </summary>
    Friend Shared Function AreBlockTypesCompatible(fromBlock As IBlock, Optional config As ConfigType = ConfigType.File) As Boolean
        Return True   'Make true until proven not so

    End Function

    Friend Function GetBlockOrigin(config As ConfigType) As Drawing.Point
        Return GetConfigData(config).DiagramInfo.Origin
    End Function

    ''' <summary>
    ''' Copies one configuration's state from fromBlock into this block. fromBlock must be a Block,
    ''' because its origin and user definitions are read through DirectCast.
    ''' </summary>
    Friend Sub Merge(fromBlock As IBlock, Optional config As ConfigType = ConfigType.File)
        ' Cycle through inputs and outputs to ensure objects are not
        '  removed if a block is copied from device 1 to device 2 where one
        '  device has fewer ports of the same data type as the other.

        Dim filledPortList As New List(Of Integer)

        For Each Input As IBlockInput In fromBlock.BlockInputs
            'Find an input with the same port number
            Dim ExistingPort As IBlockInput = GetPort((Input.PortNumber), PortType.Input)
            'If that doesn't work, see if there is an input with the same name
            If ExistingPort Is Nothing OrElse String.Compare(Input.PortName, ExistingPort.PortName, True) <> 0 Then
                ExistingPort = GetPort(Input.PortName, PortType.Input)
            End If
            If ExistingPort IsNot Nothing Then  'Clear if the data types are different
                ' The port is recorded before the type check, so a port cleared for a type clash
                ' is not cleared again below.
                filledPortList.Add(CInt(ExistingPort.PortNumber))
                Dim fromType As IODataType = Input.DataType
                Dim existingType As IODataType = ExistingPort.DataType
                ' Differing types force a clear only when one type is 16-bit and the other is not,
                ' or when either is a boolean array. Otherwise the source data is merged despite
                ' the type change.
                If fromType <> existingType AndAlso ((BlockIO.Is16BitDataType(fromType) <> BlockIO.Is16BitDataType(existingType)) OrElse (fromType = IODataType.ArrayBool) OrElse (existingType = IODataType.ArrayBool)) Then
                    DirectCast(ExistingPort, BlockInput).Clear(config)
                    ExistingPort = Nothing
                End If
            End If
            If ExistingPort IsNot Nothing Then DirectCast(ExistingPort, BlockInput).Merge(Input, config)
        Next

        ' When every port was matched the counts are equal, and the clearing pass is skipped.
        If filledPortList.Count <> BlockInputs.Count Then  'Clear input ports which didn't have corresponding input ports in the other block
            For Each Input As BlockInput In BlockInputs
                If Not filledPortList.Contains(CInt(Input.PortNumber)) Then
                    Input.Clear(config)
                End If
            Next
        End If

        filledPortList.Clear()

        For Each Output As IBlockOutput In fromBlock.BlockOutputs
            'Find an output with the same port number
            Dim ExistingPort As IBlockOutput = GetPort((Output.PortNumber), PortType.Output)
            'If that doesn't work, see if there is an output with the same name
            If ExistingPort Is Nothing OrElse String.Compare(Output.PortName, ExistingPort.PortName, True) <> 0 Then
                ExistingPort = GetPort(Output.PortName, PortType.Output)
            End If
            If ExistingPort IsNot Nothing Then  'Clear if the data types are different
                ' Outputs follow the same number-then-name matching and clearing rules as the
                ' inputs above.
                filledPortList.Add(CInt(ExistingPort.PortNumber))
                Dim fromType As IODataType = Output.DataType
                Dim existingType As IODataType = ExistingPort.DataType
                If fromType <> existingType AndAlso ((BlockIO.Is16BitDataType(fromType) <> BlockIO.Is16BitDataType(existingType)) OrElse (fromType = IODataType.ArrayBool) OrElse (existingType = IODataType.ArrayBool)) Then
                    DirectCast(ExistingPort, BlockOutput).Clear(config)
                    ExistingPort = Nothing
                End If
            End If
            If ExistingPort IsNot Nothing Then DirectCast(ExistingPort, BlockOutput).Merge(Output, config)
        Next

        If filledPortList.Count <> BlockOutputs.Count Then  'Clear output ports which didn't have corresponding output ports in the other block
            For Each Output As BlockOutput In BlockOutputs
                If filledPortList.Contains(CInt(Output.PortNumber)) = False Then
                    Output.Clear(config)
                End If
            Next
        End If

        'copy the user description name
        UserDescription(config) = fromBlock.UserDescription(config)

        GetConfigData(config).IsAssigned = fromBlock.IsAssigned(config)
        Visible(config) = fromBlock.Visible(config)
        GetConfigData(config).ExecutionStrategy = fromBlock.ExecutionStrategy(config)
        ' fromBlock(config) goes through the default Item property, which is
        ' ExecutionOrder(config).
        GetConfigData(config).ExecutionOrder = fromBlock(config) 'copy the execution order
        With DirectCast(fromBlock, Block).GetBlockOrigin(config)
            GetConfigData(config).DiagramInfo.Origin = New Drawing.Point(.X, .Y)
        End With

        If _userDefinitions Is Nothing Then
            _userDefinitions = New List(Of Int16)
        End If
        ' User definitions are replaced wholesale rather than merged.
        _userDefinitions.Clear()
        _userDefinitions.AddRange(DirectCast(fromBlock, Block)._userDefinitions)

        If config = ConfigType.File Then
            ' For File, a mainline block keeps the low 7 bits of the copied strategy and takes bit
            ' 7 from RomStrategy; its order comes from RomStrategyIndex. A copied &H3 with
            ' RomStrategy &H80 gives &H83.
            If IsMainline Then
                Dim strat As Short = (ExecutionStrategy(ConfigType.File) And &H7F)
                GetConfigData(config).ExecutionStrategy = CUShort(strat Or (RomStrategy And &H80))
                GetConfigData(config).ExecutionOrder = RomStrategyIndex
            End If
        Else
            ' For RAM or Flash, a block whose type has every FixedInterruptMask bit set uses
            ' MaxExecutions as its strategy, overriding the copied value.
            If (MyClass.BlockType And Basler.BESTCOMSPro.Device.BlockType.FixedInterruptMask) = Basler.BESTCOMSPro.Device.BlockType.FixedInterruptMask Then
                GetConfigData(config).ExecutionStrategy = CUShort(MaxExecutions)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the ExecutionStrategy in global, probably incorrect way.
    ''' </summary>
    ''' <param name="config"></param>
    ''' <param name="strategy"></param>
    ''' <Remarks></Remarks>
    Friend Sub SetExecutionStrategy(config As ConfigType, strategy As UInt16)
        ' Any exception is tagged with the block name and strategy in its Data dictionary and then
        ' rethrown with its original stack.
        Try
            GetConfigData(config).ExecutionStrategy = strategy
        Catch ex As Exception
            ex.Data.Add("Block", Me.BlockName)
            ex.Data.Add("Execution Strategy", strategy)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Set the execution order
    ''' </summary>
    ''' <param name="config"></param>
    ''' <param name="order"></param>
    ''' <Remarks></Remarks>
    Friend Sub SetExecutionStrategyOrder(config As ConfigType, order As Integer)
        GetConfigData(config).ExecutionOrder = order
    End Sub

    Friend Sub SetIsPurchased(purchased As Boolean)  'Set this for all blocks when written with the purchased password.
        _isPurchased = purchased
    End Sub

    ''' <summary>
    ''' Applies a position record from the device's user area. The address must not be the
    ''' UInt32.MaxValue sentinel, a rule checked only by the debug assertion.
    ''' </summary>
    Friend Sub UpdateBlockPosition(configType As ConfigType, position As BlockPosition)
        Dim configData = GetConfigData(configType)
        configData.DiagramInfo.Origin = position.Coordinate
        configData.DiagramInfo.IsVisible = position.IsVisible()
        configData.DiagramInfo.UserAreaAddress = position.TableAddress

        Debug.Assert(configData.DiagramInfo.UserAreaAddress <> UInt32.MaxValue)
    End Sub

    ''' <summary>
    ''' The description is trimmed, and the record size is kept as the current buffer size.
    ''' </summary>
    Friend Sub UpdateBlockInfo(configType As ConfigType, info As BlockInfo)
        Dim descriptionInfo As BlockContext.UserDescriptionInfo = GetConfigData(configType).UserDescription
        descriptionInfo.Description = info.Description.Trim
        descriptionInfo.UserAreaAddress = info.TableAddress
        descriptionInfo.CurrentBufferSize = info.RecordSize

        Debug.Assert(descriptionInfo.UserAreaAddress <> UInt32.MaxValue)
    End Sub

    ''' <summary>
    ''' A port number not found in this block is ignored silently, whereas UpdateBlockConnectionInfo
    ''' logs a warning in that case.
    ''' </summary>
    Friend Sub UpdateBlockConnection(configType As ConfigType, info As BlockConnection)
        Dim port As IBlockIO = Nothing
        If info.IsInput Then
            port = GetPort(CInt(info.PortNumber), PortType.Input)
        Else
            port = GetPort(CInt(info.PortNumber), PortType.Output)
        End If

        If port IsNot Nothing Then
            DirectCast(port, BlockIO).UpdateConnectionInfo(configType, info)
        End If

    End Sub

    Friend Sub UpdateBlockConnectionInfo(configType As ConfigType, info As ConnectionInfo)
        Dim port As IBlockIO = Nothing
        If info.IsInputInfo Then
            port = GetPort(CInt(info.PortNumber), PortType.Input)
        Else
            port = GetPort(CInt(info.PortNumber), PortType.Output)
        End If

        If port IsNot Nothing Then
            DirectCast(port, BlockIO).UpdatePortInfo(configType, info)
        Else
            log.WarnFormat("UpdateBlockConnectionInfo: Unable to find port {0} for block {1}", info.PortNumber, Me.BlockName)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Decodes the header fields by their offsets and sets default strategies. It then fetches any
    ''' port records beyond the first read and builds the inputs followed by the outputs.
    ''' </summary>
    Private Sub Parse(ByVal entry As BlockIndexTable.BlockIndexEntry, ByVal deviceData As Communications.DeviceReadData)
        Dim BlockMonth As Byte
        Dim BlockDay As Byte
        Dim BlockYear As Byte

        Dim NumInputs As Byte
        Dim NumOutputs As Byte

        'Extract the fields from the data we read from the device

        deviceData.Read(_blockName, BLOCK_NAME_OFFSET, BLOCK_NAME_LENGTH)
        deviceData.Read(_blockNumber, BLOCK_NUMBER_OFFSET)
        deviceData.Read(Me._blockVersion, VERSION_OFFSET)
        deviceData.Read(Me._blockRevision, REVISION_OFFSET)
        deviceData.Read(BlockMonth, MONTH_OFFSET)
        deviceData.Read(BlockDay, DAY_OFFSET)
        deviceData.Read(BlockYear, YEAR_OFFSET)

        'MxD
        If _device.ProductInfo.IsLegacyDevice Then
            If BlockYear < 90 Then
                Me._blockDate = New Date(BlockYear + 2000, BlockMonth, BlockDay)
            Else
                Me._blockDate = New Date(BlockYear + 1900, BlockMonth, BlockDay)
            End If
        Else
            Me._blockDate = New Date(BlockYear + 2000, BlockMonth, BlockDay)
        End If

        deviceData.Read(_typeByte, BLOCK_TYPE_OFFSET)
        deviceData.Read(_executionTime, MAX_EXECUTION_TIME_OFFSET)
        ' The strategy-restriction field becomes MaxExecutions, the executions per cycle used just
        ' below.
        deviceData.Read(_maxExecutions, STRATEGY_RESTRICTION_OFFSET)

        deviceData.Read(CodeAddress, CODE_START_ADDRESS_OFFSET)
        deviceData.Read(InitCodeAddress, INITIALIZATION_START_ADDRESS_OFFSET)
        deviceData.Read(Me._blockGroup, GROUP_OFFSET)

        deviceData.Read(NumInputs, NUMBER_INPUTS_OFFSET)
        deviceData.Read(NumOutputs, NUMBER_OUTPUTS_OFFSET)

        ' The same two bytes are read both as a number and as text.
        Me._specialFunction = deviceData.ReadInt16(SPECIAL_INFO_OFFSET, False)
        deviceData.Read(Me._specialFunctionString, SPECIAL_INFO_OFFSET, SPECIAL_INFO_LENGTH)

        ' Every configuration starts with MaxExecutions per cycle at slot 0. Mainline, fixed and
        ' unsupported counts leave the strategy at zero.
        SetExecutionsPerCycle(ConfigType.File, slotNumber:=0, executionsPerCycle:=_maxExecutions)
        SetExecutionsPerCycle(ConfigType.RAM, slotNumber:=0, executionsPerCycle:=_maxExecutions)
        SetExecutionsPerCycle(ConfigType.Flash, slotNumber:=0, executionsPerCycle:=_maxExecutions)

        'Start reading and parsing the port data.
        Dim totalPortsDataLength As Integer = (CInt(NumInputs) + NumOutputs) * (6 + _portNameSize)

        ' With the default 12-byte name each port takes 18 bytes. For example, 4 inputs and 3
        ' outputs need 126 bytes, so the remaining 18 are read from the entry address plus 42 plus
        ' 108 and appended to the first buffer.
        If totalPortsDataLength > INITIAL_PORTS_READ_SIZE Then
            'Read whatever remains
            Dim portReadAddress = CUInt(entry.Address + BLOCK_INFO_LENGTH + INITIAL_PORTS_READ_SIZE)
            Dim portDataSize = totalPortsDataLength - INITIAL_PORTS_READ_SIZE

            totalPortsDataLength -= INITIAL_PORTS_READ_SIZE

            Dim portsData As Communications.DeviceReadData
            portsData = _device.Connection.ReadDevice(portReadAddress, portDataSize)

            deviceData.Append(portsData)
        End If

        ' Port records start right after the 42-byte header, all inputs first and then all
        ' outputs, each 6 + _portNameSize bytes long.
        Dim offset = BLOCK_INFO_LENGTH
        If NumInputs > 0 Then
            For index As Integer = 1 To NumInputs
                ' Each port parses its own slice of the buffer, and the running offset then moves
                ' past that record.
                Dim input As New BlockInput(_device, BlockNumber, _portNameSize, deviceData.Subset(offset, 6 + _portNameSize))
                DirectCast(BlockInputs, BlockInputList).Add(input)
                offset += (6 + _portNameSize)
            Next
        End If

        If NumOutputs > 0 Then
            For index As Integer = 1 To NumOutputs
                Dim OutputPort As New BlockOutput(_device, BlockNumber, _portNameSize, deviceData.Subset(offset, 6 + _portNameSize))
                DirectCast(BlockOutputs, BlockOutputList).Add(OutputPort)
                offset += (6 + _portNameSize)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Per-configuration state: diagram placement, user description, execution order and strategy,
    ''' and assignment. Defaults are order -1, strategy 0, unassigned, origin (0, 0) and hidden,
    ''' with UInt32.MaxValue addresses meaning none recorded.
    ''' </summary>
    Private Class BlockContext

        Public Class BlockDiagramInfo
            Public Origin As New Drawing.Point(0, 0)
            Public IsVisible As Boolean = False
            Public UserAreaAddress As UInt32 = UInt32.MaxValue
        End Class

        Public Class UserDescriptionInfo
            Public Description As String = String.Empty
            Public UserAreaAddress As UInt32 = UInt32.MaxValue
            ''' <summary>
            ''' Size of the description record, set by UpdateBlockInfo.
            ''' </summary>
            Public CurrentBufferSize As Integer
        End Class

        Public Property ConfigurationType As ConfigType

        Private _diagramInfo As BlockDiagramInfo
        Public ReadOnly Property DiagramInfo As BlockDiagramInfo
            Get
                ' Created on first access, so DiagramInfo is never Nothing; UserDescription below
                ' follows the same rule.
                If _diagramInfo Is Nothing Then _diagramInfo = New BlockDiagramInfo
                Return _diagramInfo
            End Get
        End Property

        Private _userDescInfo As UserDescriptionInfo
        Public ReadOnly Property UserDescription As UserDescriptionInfo
            Get
                If _userDescInfo Is Nothing Then _userDescInfo = New UserDescriptionInfo
                Return _userDescInfo
            End Get
        End Property

        Public Property ExecutionOrder As Integer = -1

        Public Property ExecutionStrategy As UInt16

        Public Property IsAssigned As Boolean

    End Class

End Class
