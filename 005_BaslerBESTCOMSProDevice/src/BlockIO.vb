Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX
Imports System.Drawing

''' <summary>
''' Defines the package points base I/O properties and functions
''' </summary>
''' <remarks>Package points are digital, analog, remote bit, and remote analog</remarks>
Friend MustInherit Class BlockIO
	Implements IBlockIO
	Implements IArchiveSerialization

	#Region "Member and variables"

	''' <summary>
	''' Every archive starts with this number. When a field is added to Serialize, raise this
	''' number and guard the matching read with the new value so older archives still load.
	''' </summary>
	Private Const CURRENT_BLOCKIO_VERSION_NUM As Short = 8
	Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockIO")

	Private ReadOnly _blockName As String
	Private ReadOnly _blockNumber As Integer
	Private ReadOnly _context As Context = New Context
	Private _dataType As IODataType
	Private _defaultBase As NumberBaseType
	Private ReadOnly _device As IDevice
	Private _isConstant As Boolean
	Private _isParameter As Boolean
	Private _portNumber As Byte
	Private _portName As String
	Protected _portType As PortType
	Private _shortName As String

	Private _typeByte As Byte
	Private _userDefinitions As List(Of Short) = New List(Of Short)

	Private ReadOnly _configData As Dictionary(Of ConfigType, BlockIOContext) = New Dictionary(Of ConfigType, BlockIOContext)

	''' <summary>ram table address. type byte and rtd type are the first byte</summary>
	Private _RamTableAddress As UInt32 = UInt32.MaxValue

	Friend Const PARAMETER_LENGTH As Integer = 6

	''' <summary>Port Type bitmask for the type byte </summary>
	<Flags()>
	Protected Enum PortTypes
		Invisible = &H10

		''' <summary>
		''' Used to identify the port type in the configuration 
		''' files.  The vast majority of ports in the configuration files
		''' are either monitor or control ports, because a setpoint in the
		''' configuration file is actually represented by a constant.
		''' </summary>
		PTR_TYPE_CONSTANT = &H20

		''' <summary>this bit tells us how the port value is defaulted to be viewed (decimal is default)</summary>
		DEFAULT_DPLY_HEX = &H40

		PTR_TYPE_PARAM = &H80
	End Enum
#End Region

#Region "Constructors"

	Public Sub New(device As IDevice, blockNumber As Integer)
		_blockNumber = blockNumber
		_device = device
	End Sub

	Private Sub New()

	End Sub

#End Region

#Region "Members"

	Protected ReadOnly Property App() As IDevice
		Get
			Return _device
		End Get
	End Property

	''' <summary>Block's Name</summary>
	Public ReadOnly Property BlockName() As String Implements IBlockIO.BlockName
		Get
			Return _blockName
		End Get
	End Property

	''' <summary>The device block number</summary>
	Public ReadOnly Property BlockNumber() As Integer Implements IBlockIO.BlockNumber
		Get
			Return _blockNumber
		End Get
	End Property

	''' <summary>
	''' The context to run data against
	''' </summary>
	Public ReadOnly Property Context() As IContext Implements IBlockIO.Context
		Get
			Return _context
		End Get
	End Property

	''' <summary>
	''' Data type (Floating point, 16 bit integer, etc.)
	''' </summary>
	Public ReadOnly Property DataType() As IODataType Implements IBlockIO.DataType
		Get
			Return _dataType
		End Get
	End Property

	''' <summary> Text representation of inheriting class type (logic output, Control Input, Packaged Point, etc.) </summary>
	Public ReadOnly Property DataTypeString() As String Implements IBlockIO.DataTypeString
		Get
			Dim retval As String = [Types].GetDescription(DataType)
			' Each flag appends its word after two spaces, in the order parameter, invisible,
			' constant.
			If (Me.IsParameter()) Then
				retval += "  " & MLString.ml_string(26, "Parameter")
			End If
			If (Not IsVisible) Then
				retval += "  " & MLString.ml_string(27, "Invisible")
			End If
			If (_isConstant) Then
				retval += "  " & MLString.ml_string(28, "Constant")
			End If
			Return retval
		End Get
	End Property

	''' <summary>The default number base for this I/O block</summary>
	Public ReadOnly Property DefaultBase() As NumberBaseType Implements IBlockIO.DefaultBase
		Get
			Return _defaultBase
		End Get
	End Property

	''' <summary>
	''' Local variable to help keep from having to cast every time
	''' </summary>
	Protected ReadOnly Property Device As IDevice
		Get
			Return _device
		End Get
	End Property

	''' <summary>
	''' Local Display base discerns whether the data is shown in scientific, decimal, binary.....
	''' </summary>
	Public Overridable Property DisplayBase As NumberBaseType Implements IBlockIO.DisplayBase
		Get
			Return DisplayBase(Context.ConfigurationType)
		End Get
		Set(ByVal value As NumberBaseType)
			DisplayBase(Context.ConfigurationType) = value
		End Set
	End Property

	Public Overridable Property DisplayBase(config as ConfigType) As NumberBaseType Implements IBlockIO.DisplayBase
		Get
			Return GetDisplayBase(config)
		End Get
		Set(value As NumberBaseType)
			GetConfigData(config).DisplayBase = value
		End Set
	End Property

	Public ReadOnly Property EngineerUnits(config as ConfigType) As IEngineerUnits Implements IBlockIO.EngineerUnits
		Get
			Return GetConfigData(config).EngineerUnits
		End Get
	End Property

	''' <summary> The port's initials.  Initials group ports.</summary>
	Public ReadOnly Property Initials() As String Implements IBlockIO.Initials
		Get
			Return Initials(Context.ConfigurationType)
		End Get
	End Property

	Public ReadOnly Property Initials(config as ConfigType) As String Implements IBlockIO.Initials
		Get
			Return GetConfigData(config).Initials
		End Get
	End Property

	''' <summary>Returns whether the PBIO is in a table or not.</summary>
	Public ReadOnly Property IsParameter() As Boolean Implements IBlockIO.IsParameter
		Get
			Return _isParameter
		End Get
	End Property

	''' <summary>
	''' Returns a boolean value indicating whether the PB is visible or invisible
	''' </summary>
	Public ReadOnly Property IsVisible() As Boolean Implements IBlockIO.IsVisible
		Get
			' Visibility depends only on bit &H10. A type byte of 0 counts as visible.
			Return (Me._typeByte And PortTypes.Invisible) = 0
		End Get
	End Property

	''' <summary>The port number as defined in the configuration</summary>
	Public ReadOnly Property PortNumber() As Byte Implements IBlockIO.PortNumber
		Get
			Return _portNumber
		End Get
	End Property

	''' <summary>The name of the port as {blockName}_{signalName}</summary>
	Public ReadOnly Property PortName() As String Implements IBlockIO.PortName
		Get
			Return _portName
		End Get
	End Property

	''' <summary>The type of block (control, monitor, ...)</summary>
	Public ReadOnly Property PortType() As PortType Implements IBlockIO.PortType
		Get
			Return _portType
		End Get
	End Property

	''' <summary>Address of the RAM pointer</summary>
	Protected Property RamTableAddress As UInt32
		Get
			Return _RamTableAddress
		End Get
		Set(ByVal value As UInt32)
			_RamTableAddress = value
		End Set
	End Property

	''' <summary>
	''' Address of the RAM value
	''' </summary>
	Public ReadOnly Property RamValueAddress() As UInt32 Implements IBlockIO.RamValueAddress
		Get
			Return RamValueAddress(ConfigType.RAM) ' default to RAM location
		End Get
	End Property

	Public ReadOnly Property RamValueAddress(config as ConfigType) As UInt32 Implements IBlockIO.RamValueAddress
		Get
			Return GetConfigData(config).RamValueAddress
		End Get
	End Property

	''' <summary>Returns the portion of the port name after the first "_", or the port name if there is no "_"</summary>
	Public ReadOnly Property ShortName() As String Implements IBlockIO.ShortName
		Get
			' Once a short name is stored, it is returned as is, even if _portName is later
			' replaced.
			If String.IsNullOrWhiteSpace(_shortName) AndAlso (Not String.IsNullOrWhiteSpace(PortName)) Then
				Dim index As Integer = PortName.IndexOf("_")
				' The check is index > 0 rather than >= 0, so a name beginning with "_" is
				' returned whole. For example, "BLK_SIG" gives "SIG", while "_SIG" stays
				' "_SIG".
				If index > 0 Then
					_shortName = PortName.Substring(index + 1)
				Else
					_shortName = PortName
				End If
			End If
			Return _shortName
		End Get
	End Property

	Public Property SymbolType As DisplaySymbolType Implements IBlockIO.SymbolType
		Get
			Return SymbolType(Context.ConfigurationType)
		End Get
		Set(ByVal value As DisplaySymbolType)
			SymbolType(Context.ConfigurationType) = value
		End Set
	End Property

	Public Property SymbolType(config as ConfigType) As DisplaySymbolType Implements IBlockIO.SymbolType
		Get
			Return GetConfigData(config).SymbolType
		End Get
		Set(value As DisplaySymbolType)
			GetConfigData(config).SymbolType = value
		End Set
	End Property

	''' <summary>The port's type byte value</summary>
	Friend ReadOnly Property TypeByte() As Byte
		Get
			Return _typeByte
		End Get
	End Property

	''' <summary>The positions in the device's user definitions of those chosen for this IO.</summary>
	Friend ReadOnly Property UserDefinitionPositions As List(Of Short)
		Get
			Return _userDefinitions
		End Get
	End Property

	''' <summary>
	''' The User Definitions associated with this IO
	''' </summary>
	Public ReadOnly Property UserDefinitions() As String Implements IBlockIO.UserDefinitions
		Get
			Return _device.UserDefinitions.ToString(_userDefinitions)
		End Get
	End Property

	''' <summary> The user defined description </summary>
	Public Property UserDescription() As String Implements IBlockIO.UserDescription
		Get
			Return UserDescription(Context.ConfigurationType)
		End Get
		Set(ByVal value As String)
			UserDescription(Context.ConfigurationType) = value
		End Set
	End Property

	Public Property UserDescription(config as ConfigType) As String Implements IBlockIO.UserDescription
		Get
			Return GetConfigData(config).UserDescription
		End Get
		Set(value As String)
			GetConfigData(config).UserDescription = value
		End Set
	End Property

	''' <summary>The maximum length of the port's name</summary>
	Private ReadOnly _portNameSize As Int32 = 12 ' Default


	#End Region

#Region "Methods"

	#Region "Private"


	''' <summary>
	''' Returns the data structure containing all configuration-specific
	''' data. Creates one if necessary.
	''' </summary>
	''' <param name="configType"></param>
	''' <returns></returns>
	Protected Function GetConfigData(configType As ConfigType) As BlockIOContext

		Dim data As BlockIOContext = Nothing
		' Every lookup creates the configuration's data on first use, so this never returns
		' Nothing. Even the getters add entries to _configData.
		_configData.TryGetValue(configType, data)
		If data Is Nothing Then
			data = New BlockIOContext(Me, Device) With {.ConfigurationType = configType}
			_configData.Add(configType, data)
		End If

		Return data
	End Function

	Protected Function GetDisplayBase(config as ConfigType) As NumberBaseType
		Dim retVal = GetConfigData(config).DisplayBase

		' If the display base was set to engineering units but there are no EUs then
		' you really have set the display base to the default base.
		If (retVal = NumberBaseType.EngineeringUnits) Then
			If GetConfigData(config).EngineerUnits Is Nothing OrElse Not GetConfigData(config).EngineerUnits.IsValid() Then retVal = DefaultBase
		End If
		Return retVal
	End Function

	#End Region

	#Region "Friend"

	Friend MustOverride Sub UpdateConnectionInfo(configType As ConfigType, info As BlockConnection)

	Friend Overridable Sub Clear(config as ConfigType)
		' Clear resets only the units and the two addresses. Assignments, description and
		' symbol type for the configuration are kept.
		GetConfigData(config).EngineerUnits = Nothing
		GetConfigData(config).EngineerUnitsAddress = UInt32.MaxValue
		GetConfigData(config).ConnectionUserAreaAddress = UInt32.MaxValue
	End Sub

	Friend Shared Function GetDefaultNumberBase(type As Byte) As NumberBaseType
		Dim retval As NumberBaseType = NumberBaseType.Decimal
		Dim dataType As IODataType = CShort(type And &HF)
		' This applies the same precedence as Parse: floating point and string win over the
		' hex bit. For example, &H45 shows hexadecimal unless data type 5 is FloatingPoint or
		' String.
		If dataType = IODataType.FloatingPoint OrElse dataType = IODataType.String Then
			retval = NumberBaseType.FloatingPoint
		ElseIf (type And PortTypes.DEFAULT_DPLY_HEX) <> 0 Then
			retval = NumberBaseType.Hexadecimal
		End If
		Return retval
	End Function

	Friend Shared Function Is16BitDataType(type As IODataType) As Boolean
		Return type = IODataType.UnSignedWord OrElse type = IODataType.FloatingPoint OrElse type = IODataType.SignedWord
	End Function

	Friend Overridable Sub Merge(port As IBlockIO, Optional config as ConfigType = ConfigType.Raw)
		UserDescription(config) = port.UserDescription(config)
		' SymbolType follows the context's current configuration, not the config argument used
		' for the description.
		SymbolType = port.SymbolType
		' This assigns the other port's list reference, so both ports then hold the same list
		' object. The cast throws if port is not a BlockIO.
		_userDefinitions = CType(port, BlockIO)._userDefinitions
	End Sub

	Friend Sub SetDefaultBase(base As NumberBaseType)
		_defaultBase = base
	End Sub

	Friend Overridable Sub UpdateAssignment(configType As ConfigType, info As AppConfigEntry)
		' IsAssigned must be set before SetAssignment because its value is passed along with
		' the assignment. A NotAssigned assignment never clears a flag set earlier.
		If info.Assignment.Type <> AssignmentType.NotAssigned Then
			GetConfigData(configType).IsAssigned = True
		End If
		GetConfigData(configType).SetAssignment(info.Assignment)
		GetConfigData(configType).ConfigurationEntryAddress = info.EntryAddress
		GetConfigData(configType).Initials = info.Initials
	End Sub

	Friend Sub UpdateAssignment(configType As ConfigType, assign As Assignment)
		GetConfigData(configType).SetAssignment(assign)
	End Sub

	Friend Sub UpdatePortInfo(configType As ConfigType, info As ConnectionInfo)
		Dim data As BlockIOContext = GetConfigData(configType)
		data.SymbolType = info.SymbolType
		data.UserDescription = info.Description
		data.UserAreaAddress = info.TableAddress
	End Sub

	#End Region

	#Region "Overridable"

	''' <summary>
	''' Returns the details of this I/O
	''' </summary>
	Public Overridable Function GetDetailReport() As String Implements IBlockIO.GetDetailReport
		Dim retval As New System.Text.StringBuilder
		retval.Append(GetBaseReport(0))

		' Reports print in File, RAM, Flash order, so the context is left on Flash afterwards.
		For Each config In New ConfigType() {ConfigType.Raw, ConfigType.RAM, ConfigType.Flash}
			retval.Append(GetDetailReport(config))
		Next

		Return retval.ToString()
	End Function

	''' <summary>
	''' Returns the details of this I/O
	''' </summary>
	Public Overridable Function GetPropertiesString(Optional indentDepth As Integer = 0) As String Implements IBlockIO.GetPropertiesString
		Return GetBaseReport(indentDepth)
	End Function

	#End Region

	#Region "Serialization"

	Protected Function GetBaseReport(Optional indentDepth As Integer = 0) As String
		Dim indent As String = String.Empty
		' The loop runs indentDepth + 1 times, so depth 0 yields one tab and depth 2 yields
		' three.
		For i = 0 To indentDepth
			indent += vbTab
		Next

		Dim retval As New System.Text.StringBuilder

		retval.Append(indent)
		retval.AppendFormat("Name: {0}", Me.PortName())
		retval.AppendLine()

		retval.Append(indent)
		If Me.PortType() = PortType.OUTPUT Then
			retval.AppendFormat("Output Number: {0}", Me.PortNumber())
		Else
			retval.AppendFormat("Input Number: {0}", Me.PortNumber())
		End If
		retval.AppendLine()

		retval.Append(indent)
		retval.AppendFormat("Data Type:   {0}", DataTypeString())
		retval.AppendLine()

		retval.Append(indent)
		retval.Append("Default Display Type:  ")
		If (Me._typeByte And PortTypes.DEFAULT_DPLY_HEX) = 0 Then
			retval.Append("Decimal")
		Else
			retval.Append("Hexadecimal")
		End If
		retval.AppendLine()


		retval.Append(indent)
		retval.AppendFormat("Address of Pointer:  0x{0:X}", RamTableAddress())
		retval.AppendLine()

		retval.AppendFormat("{0}User Definitions: {1}", vbTab, _device.UserDefinitions.ToString(_userDefinitions))
		retval.AppendLine()

		Return retval.ToString()
	End Function

	''' <summary>
	''' Returns the details of this I/O
	''' </summary>
	Protected Function GetDetailReport(config As ConfigType) As String
		Dim retval As New System.Text.StringBuilder

		' This leaves the context switched to this configuration after returning. The
		' SymbolType read below depends on it, because it goes through the context.
		Me.Context.ConfigurationType = config

		Dim configString = "RAM"
		If config = ConfigType.Flash Then
			configString = "Flash"
		ElseIf config = ConfigType.Raw Then
			configString = "File"
		End If

		' Output User Description
		retval.AppendFormat("{0}{1}:{0}User Description: {2}", vbTab, configString, UserDescription(config).Trim())
		retval.AppendLine()

		' Output port hardware type string
		retval.AppendFormat("{0}{0}Hardware type: {1}", vbTab, HardwareSymbols.GetName(Me.SymbolType))
		retval.AppendLine()

		If Not config = ConfigType.Raw Then
			' Output port info table address
			Dim userAreaAddress As UInt32 = GetConfigData(config).UserAreaAddress
			' UInt32.MaxValue is the "no address" value set by BlockIOContext and Clear, so it
			' is left out of the report.
			If userAreaAddress <> UInt32.MaxValue Then
				retval.AppendFormat("{0}{0}User Area Port Info Address: 0x{1:X}", vbTab, userAreaAddress)
				retval.AppendLine()
			End If
		End If

		' Display Base
		retval.AppendFormat("{0}{0}DisplayBase:  {1}", vbTab, DisplayBase(config))
		retval.AppendLine()

		' Scale Factor, Precision, Engineer Units, Offset
		Dim eu As IEngineerUnits = GetConfigData(config).EngineerUnits
		If eu IsNot Nothing AndAlso eu.IsValid Then
			retval.AppendFormat("{0}{0}Scale Factor: {1}", vbTab, eu.ScaleFactor)
			retval.AppendLine()

			retval.AppendFormat("{0}{0}Precision: {1}", vbTab, eu.Precision)
			retval.AppendLine()

			retval.AppendFormat("{0}{0}String units: {1}", vbTab, eu.Name)
			retval.AppendLine()

			retval.AppendFormat("{0}{0}Offset: {1}", vbTab, eu.Offset)
			retval.AppendLine()
		End If

		' Output Ram Value Address if exist
		If config = ConfigType.RAM Then
			' The parameterless RamValueAddress always reads the RAM configuration, which is
			' why it is printed only for RAM.
			retval.AppendFormat("{0}{0}RAM Value Address: 0x{1:X}", vbTab, RamValueAddress)
			retval.AppendLine()
		End If

		' Output Assignments
		If Me.PortType() = PortType.OUTPUT Then
			' The device must be a BaseBaslerDevice here, or the cast throws.
			Dim assignments As IEnumerable(Of String) = CType(Me.Device, BaseBaslerDevice).DeviceInfo.Assignments.GetOutputAssignments(config, BlockNumber, PortNumber)
			If assignments IsNot Nothing Then
				retval.AppendFormat("{0}{0}Assignment Count: {1}", vbTab, assignments.Count)
				retval.AppendLine()
				If assignments.Count > 0 Then
					retval.AppendFormat("{0}{0}Assignments:{0}{1}", vbTab, String.Join(", ", assignments))
					retval.AppendLine()
				End If
			Else
				retval.AppendFormat("{0}{0}Assignment Count: 0", vbTab)
				retval.AppendLine()
			End If
		End If

		Return retval.ToString()
	End Function

	''' <exclude/>
	Friend Overridable Sub Serialize(ar As Archive)

		If ar.IsStoring Then
			ar.Write(CURRENT_BLOCKIO_VERSION_NUM) 'Version number
			ar.Write(PortName)
			ar.Write(PortNumber())
			ar.Write(CShort(DataType()))
			' Display base and user description are archived for ConfigType value 0, not for
			' the context's current configuration. The load branch restores them into the same
			' slot.
			ar.Write(CShort(DisplayBase(0)))
			Dim dummy As Byte() = {&HCD, &HCD, &HCD, &HCD}
			ar.Write(dummy)
			ar.Write(Convert.ToInt32(_isConstant))
			ar.Write(Convert.ToInt32(_isParameter))
			ar.Write(_typeByte)
			ar.Write(RamTableAddress)

			Dim eu As EngineerUnits = EngineerUnits(ConfigType.Raw)
			If eu IsNot Nothing AndAlso eu.IsValid Then
				' From version 2 on, a Short flag records whether an engineering units block
				' follows. The load branch reads it before deciding to deserialize the units.
				ar.Write(Convert.ToInt16(True)) ' version 2
				eu.Serialize(ar)
			Else
				ar.Write(Convert.ToInt16(False)) ' version 2
			End If

			ar.Write(CShort(DefaultBase))
			ar.Write(UserDescription(0))

			ar.Write(_userDefinitions.Count)
			For Each userDef As Short In _userDefinitions
				ar.Write(userDef)
			Next

			' SymbolType here goes through Context.ConfigurationType. The value archived, and
			' the one restored on load, belongs to whichever configuration the context holds
			' at that moment.
			ar.Write(CInt(SymbolType))
		Else
			Dim version As Short
			ar.Read(version)

			ar.Read(_portName)
			ar.Read(_portNumber)
			Dim sTemp As Short
			ar.Read(sTemp)
			_dataType = CType(sTemp, IODataType)
			ar.Read(sTemp)
			DisplayBase(0) = CType(sTemp, NumberBaseType)
			Dim itmp As Integer
			' The first Integer read takes the four filler bytes written after the display
			' base in the storing branch. Its value is discarded and overwritten by the
			' constant flag on the next read.
			ar.Read(itmp)
			ar.Read(itmp)
			_isConstant = itmp <> 0
			ar.Read(itmp)
			_isParameter = itmp <> 0
			If version > 2 AndAlso version < 5 Then
				' Obsolete version #3 which serialized _bIsStorable. We removed this
				' member and now drop the value.
				ar.Read(itmp)
			End If
			' Archives older than version 4 carry no type byte or table address. For them
			' _typeByte stays 0 (visible, decimal, not constant) and RamTableAddress stays
			' UInt32.MaxValue.
			If version >= 4 Then
				ar.Read(_typeByte)
				ar.Read(RamTableAddress)
			End If

			' initial version has no byte describing whether EU follows.
			' all other versions do
			If version < 2 Then
				' Version 0 and 1 archives always carry an engineering units block, so it is
				' read unconditionally into the Raw configuration's units.
				CType(EngineerUnits(ConfigType.Raw), EngineerUnits).Serialize(ar)
			Else
				ar.Read(sTemp)
				If sTemp <> 0 Then CType(EngineerUnits(ConfigType.Raw), EngineerUnits).Serialize(ar)
			End If

			ar.Read(sTemp)
			_defaultBase = CType(sTemp, NumberBaseType)
			If version > 6 Then
				Dim description As String = String.Empty
				ar.Read(description)
				UserDescription(0) = description.Trim()
			End If
			If version >= 7 Then
				Dim itemCount As Int32
				ar.Read(itemCount)
				_userDefinitions.Clear()
				Dim userDef As short
				For i = 1 To itemCount
					ar.Read(userDef)
					_userDefinitions.Add(userDef)
				Next
			End If
			If version >= 8 Then
				Dim type As Int32
				ar.Read(type)
				SymbolType = CType(type, DisplaySymbolType)
			End if
		End If
	End Sub

	''' <exclude/>
	Private Sub Serialize1(ar As Archive) Implements BESTCOMSPro.Utilities.ArchiveSerialization.IArchiveSerialization.Serialize
		Serialize(ar)
	End Sub

	#End Region

	#Region "Parsing"

	''' <summary>
	''' Constructor that parses the parameter scan list data into a struct.
	''' </summary>
	''' <param name="device"></param>
	''' <param name="blockNumber"></param>
	''' <param name="portType"></param>
	''' <param name="portNameSize"></param>
	''' <param name="deviceData"></param>
	Protected Sub New(device As IDevice, blockNumber As Integer, portType As PortType, portNameSize As Integer, deviceData As DeviceReadData)
		_device = device
		_blockNumber = blockNumber

		_portType = portType
		_portNameSize = portNameSize

		' _portNameSize must be set before Parse runs, because Parse reads that many bytes for
		' the name. Overrides of Parse run before the derived class's own field initializers.
		Parse(deviceData)
	End Sub

	''' <summary>
	''' The parse function take the device data and gets all the pertinent information form it.
	''' </summary>
	''' <param name="deviceData"></param>
	Protected Overridable Sub Parse(deviceData As DeviceReadData)
		' Read the data only once
		Dim offset As Int32 = 0

		' Port Name
		deviceData.Read(_portName, offset, _portNameSize)
		' The layout is the name, one port number byte, one type byte, then the RAM table
		' address. With the default 12-byte name, these sit at offsets 12, 13 and 14.
		offset += _portNameSize

		' Port Number
		deviceData.Read(_portNumber, offset)
		offset += 1

		' Type Byte
		deviceData.Read(_typeByte, offset)
		offset += 1

		' Ram Address
		deviceData.Read(Me.RamTableAddress, offset)

		' Data type
		_dataType = CType(Me._typeByte And &HF, IODataType)

		' Is constant
		_isConstant = (_typeByte And PortTypes.PTR_TYPE_CONSTANT) <> 0

		' Is Packaged Parameter Point
		_isParameter = (_typeByte And PortTypes.PTR_TYPE_PARAM) <> 0

		' Only an undefined port type is promoted. A type passed in by the derived constructor
		' is kept even when the parameter bit is set.
		If PortType() = PortType.UNDEFINED AndAlso IsParameter Then
			_portType = PortType.PACKAGED_PARAMETER
		End If

		' Floating point and string data always display as floating point, and the early
		' return means the hex display bit is ignored for them. Only RAM and Flash are given a
		' display base here, not the Raw (file) configuration.
		If (DataType() = IODataType.FloatingPoint) OrElse (DataType() = IODataType.String) Then
			DisplayBase(ConfigType.RAM) = NumberBaseType.FloatingPoint
			DisplayBase(ConfigType.Flash) = NumberBaseType.FloatingPoint
			_defaultBase = NumberBaseType.FloatingPoint
			Return
		End If

		If ((Me._typeByte And PortTypes.DEFAULT_DPLY_HEX) <> 0) Then
			DisplayBase(ConfigType.RAM) = NumberBaseType.Hexadecimal
			DisplayBase(ConfigType.Flash) = NumberBaseType.Hexadecimal
			_defaultBase = NumberBaseType.Hexadecimal
		Else
			DisplayBase(ConfigType.RAM) = NumberBaseType.Decimal
			DisplayBase(ConfigType.Flash) = NumberBaseType.Decimal
			_defaultBase = NumberBaseType.Decimal
		End If
	End Sub

	#End Region

	''' <summary>
	''' Data related to specific configuration (RAM, Flash, File)
	''' </summary>
	Protected NotInheritable Class BlockIOContext

		Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockIO.BlockIOContext")

		''' <summary>
		''' UInt32.MaxValue marks every address as unset until the device data supplies one.
		''' </summary>
		Private Sub New()
			' Defaults
			ConfigurationEntryAddress = UInt32.MaxValue
			ConnectionUserAreaAddress = UInt32.MaxValue
			EngineerUnits = New EngineerUnits
			Initials = String.Empty
			RamValueAddress = UInt32.MaxValue
			UserAreaAddress = UInt32.MaxValue
			UserDescription = String.Empty
		End Sub

		Public Sub New(owner As IBlockIO, device As IDevice)
			' Defaults
			ConfigurationEntryAddress = UInt32.MaxValue
			ConnectionUserAreaAddress = UInt32.MaxValue
			EngineerUnits = New EngineerUnits
			Initials = String.Empty
			RamValueAddress = UInt32.MaxValue
			UserAreaAddress = UInt32.MaxValue
			UserDescription = String.Empty
			_owner = owner
			_device = device
		End Sub

#Region "Members"

		Public Property ConfigurationEntryAddress() As UInt32
		Public Property ConfigurationType() As ConfigType
		Public Property ConnectionUserAreaAddress() As UInt32
		Private _connPoints As IList(Of ConnectionPoint)
		Private ReadOnly _device As IDevice
		Private ReadOnly _owner As IBlockIO

		Public ReadOnly Property ConnectionPoints() As IEnumerable(Of ConnectionPoint)
			Get
				' The list is created on demand. ClearConnectionPoints drops it, and the next
				' access makes an empty one again.
				If _connPoints Is Nothing Then _connPoints = New List(Of ConnectionPoint)
				Return _connPoints
			End Get
		End Property

		Public Property DisplayBase() As NumberBaseType
		Public Property EngineerUnitsAddress() As UInt32
		Public Property EngineerUnits() As IEngineerUnits
		Public Property Initials() As String
		Public Property IsAssigned() As Boolean
		Public Property IsConnectionLineVisible() As Boolean
		Public Property RamValueAddress() As UInt32
		Public Property SymbolType() As DisplaySymbolType
		Public Property UserAreaAddress() As UInt32
		Public Property UserDescription() As String

#End Region

#Region "Methods"

		Public Sub AddConnectionPoint(pt As ConnectionPoint, Optional insertPosition As Integer = -1)
			If _connPoints Is Nothing Then _connPoints = New List(Of ConnectionPoint)
			' A negative position appends. A position past the current count makes List.Insert
			' throw.
			If insertPosition >= 0 Then
				_connPoints.Insert(insertPosition, pt)
			Else
				_connPoints.Add(pt)
			End If
		End Sub

		Public Sub AddConnectionPoints(pts As IEnumerable(Of ConnectionPoint))
			If pts IsNot Nothing Then
				If _connPoints Is Nothing Then _connPoints = New List(Of ConnectionPoint)
				' The cast holds because _connPoints is only ever created as a List.
				CType(_connPoints, List(Of ConnectionPoint)).AddRange(pts)
			End If
		End Sub

		Public Sub ClearAssignment()
			IsAssigned = False
			IsConnectionLineVisible = False

			' Assignments are stored under the configuration type and the owner's port name.
			' RamValueAddress returns to the unset value.
			CType(_device, BaseBaslerDevice).DeviceInfo.Assignments.ClearAssignment(ConfigurationType, _owner.PortName)
			RamValueAddress = UInt32.MaxValue
		End Sub

		Public Sub ClearConnectionPoints()
			If _connPoints IsNot Nothing Then
				_connPoints.Clear()
				_connPoints = Nothing
			End If
		End Sub

		Public Function GetAssignment(device As IDevice, dataType As IODataType, displayType As NumberBaseType) As Assignment
			Return CType(device, BaseBaslerDevice).DeviceInfo.Assignments.GetAssignment(ConfigurationType, device, _owner, dataType, displayType)
		End Function

		Public Sub SetAssignment(asgmt As IAssignment)
			CType(_device, BaseBaslerDevice).DeviceInfo.Assignments.AddAssignment(ConfigurationType, _owner.PortName, asgmt.BlockNumber, asgmt.Value.IntegerValue, asgmt.Value.FloatValue, IsAssigned)
		End Sub

		Public Sub SetAssignment(blockNumber As Integer, intValue As Integer, floatValue As Single)
			CType(_device, BaseBaslerDevice).DeviceInfo.Assignments.AddAssignment(ConfigurationType, _owner.PortName, blockNumber, intValue, floatValue, IsAssigned)
		End Sub

#End Region
	End Class

	Friend Class ConnectionPoint

		Public Sub New()

		End Sub

#Region "Members"

		Public Property Location() As Point
		Public Property UserAreaAddress() As UInt32

#End Region

	End Class

#End Region

End Class
