Option Strict On
Option Explicit On

Imports Basler.BESTCOMSPro.Utilities

''' <summary> Concrete class to specialize in handling the Configuration Table. </summary>
Public Class ConfigTable : Inherits BaseDeviceTable

    Private Const CONFIG_DESC_SIZE As Integer = 70 ' size of the description string in the Comm Config Table
    ''' <summary>
    ''' One record is a 2-byte command code, a 2-byte type, a 2-byte fixed flag and a 70-byte
    ''' description: 2 + 2 + 2 + 70 = 76.
    ''' </summary>
    Private Const CONFIG_TABLE_RECORD_SIZE As Integer = 76 ' size of each comm config entry

    Private IDS_INVALID_COMM_CONFIG_TABLE As String = String.Format(MLString.ml_string(176, _
            "WARNING!!{0}{0}Invalid size of the Communication Configuration Table. " & _
            "Communication Settings cannot be changed."), Environment.NewLine)

    Private _configList As IList(Of ConfigTableEntry)

    Private ReadOnly log As TracerX.Logger = _
            TracerX.Logger.GetLogger("Basler.BESTCOMCSPro.Communications.ConfigTable")

    Public ReadOnly Property ConfigList() As IEnumerable(Of ConfigTableEntry)
        Get
            If _configList Is Nothing Then _configList = New List(Of ConfigTableEntry)
            ' Skip(0) hands out an iterator rather than the list itself, so callers cannot
            ' cast it back to a list and modify the entries.
            Return _configList.Skip(0)
        End Get
    End Property

    Public Overrides Sub Load(ByVal startAddress As UInteger, ByVal byteCount As Integer)

        MyBase.StartAddress = startAddress
        MyBase.ByteCount = byteCount

        If byteCount > 0 Then
            Parse(Comm.ReadDevice(startAddress, byteCount, True, True, Nothing))
        End If

    End Sub

    Public Overrides Sub Parse(ByVal buffer As DeviceReadData)

        Dim numberOfConfigs As Integer
        ' A Nothing or empty buffer leaves the previous entries untouched.
        If Not buffer Is Nothing AndAlso buffer.Count <> 0 Then
            numberOfConfigs = buffer.Count \ CONFIG_TABLE_RECORD_SIZE
            ' Only whole records are accepted. For example, 152 bytes gives 2 entries, while
            ' 150 bytes throws. The throw happens before the list is cleared, so earlier
            ' entries survive.
            If buffer.Count = 0 OrElse buffer.Count Mod CONFIG_TABLE_RECORD_SIZE <> 0 Then
                Throw New Exception(IDS_INVALID_COMM_CONFIG_TABLE)
            End If

            If _configList Is Nothing Then _configList = New List(Of ConfigTableEntry)
            ' A successful parse replaces all entries rather than appending to them.
            _configList.Clear()

            For index As Integer = 0 To numberOfConfigs - 1
                ' Each entry is built from its own 76-byte slice, starting at index × 76.
                _configList.Add(New ConfigTableEntry(buffer.Subset( _
                        index * CONFIG_TABLE_RECORD_SIZE, CONFIG_TABLE_RECORD_SIZE)))
            Next

        End If
    End Sub

    Public Enum ConfigStructureType As Integer
        CnfgAddress = 0
        CnfgTime = 1
        CnfgComm = 2
        CnfgEthernet = 3
    End Enum

End Class


''' <summary>Data class for holding details about an entry in the Configuration
''' Table.</summary>
Public Class ConfigTableEntry

    Private Const CONFIG_DESC_SIZE As Integer = 70 ' size of the description string in the Comm Config Table
    Private Const CONFIG_TABLE_RECORD_SIZE As Integer = 76 ' size of each comm config entry

    Private _description As String = String.Empty
    ''' <summary>
    ''' The type comes straight from the device, so it may hold a value outside the four enum
    ''' members.
    ''' </summary>
    Private _type As ConfigTable.ConfigStructureType 'ConfigStructureType(0 Or 1 Or 2 Or 3)
    Private _commandCode As Integer = 0
    Private _isFixed As Boolean = False

    Friend Sub New(ByVal byteList As IEnumerable(Of Byte))
        Parse(byteList)
    End Sub

    Friend Sub New(ByVal buffer As DeviceReadData)
        Parse(buffer)
    End Sub

    Public ReadOnly Property [Description]() As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property Type() As ConfigTable.ConfigStructureType
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property CommandCode() As Integer
        Get
            Return _commandCode
        End Get
    End Property

    Public ReadOnly Property IsFixed() As Boolean
        Get
            Return _isFixed
        End Get
    End Property


    ''' <summary>Parses an IEnumerable(Of Byte) for the ConfigEntry.</summary>
    ''' <param name="byteList">Device read data that needs to be parsed.</param>
    Private Sub Parse(ByVal byteList As IEnumerable(Of Byte))

        Dim buffer As Byte() = byteList.ToArray

        ' A buffer shorter than one record leaves every field at its default: zero, False and
        ' an empty description.
        If buffer.Count >= CONFIG_TABLE_RECORD_SIZE Then
            ' The fields are stored big-endian on the device and are swapped to host order
            ' here.
            _commandCode = NetworkUtils.NetworkToHostOrder(BitConverter.ToInt16(buffer, 0))
            _type = CType(NetworkUtils.NetworkToHostOrder(BitConverter.ToInt16(buffer, 2)), _
                    ConfigTable.ConfigStructureType)
            ' Any nonzero value counts as fixed.
            _isFixed = Convert.ToBoolean(NetworkUtils.NetworkToHostOrder(BitConverter.ToInt16(buffer, 4)))

            'We need to call ToArray here because _description is a string and 
            'ConvertNullTerminatedStringToVB expects an array of bytes.
            _description = StringUtils.ConvertNullTerminatedStringToVB(byteList.GetRange(6, CONFIG_DESC_SIZE).ToArray)
        End If

    End Sub

    ''' <summary>Parses the ConfigEntry from the DeviceReadData.</summary>
    ''' <param name="buffer">Device read data that needs to be parsed.</param>
    Private Sub Parse(ByVal buffer As DeviceReadData)

        ' Fields sit at offsets 0, 2, 4 and 6. Byte order is whatever the buffer itself
        ' applies.
        _commandCode = buffer.ReadInt16(0)
        _type = CType(buffer.ReadInt16(2), ConfigTable.ConfigStructureType)
        _isFixed = buffer.ReadInt16(4) <> 0
        _description = buffer.ReadString(6, CONFIG_DESC_SIZE)

    End Sub

End Class

''' <summary>Object that holds a Modbus Config Table Entry.</summary>
Friend Class ModbusConfigTableEntry

#Region " Property "

    Public Property Type() As ConfigTable.ConfigStructureType
    Public Property CommandCode() As Integer
    Public Property [Description]() As String
    Public Property IsFixed() As Boolean
    Public Property Valid() As Boolean


#End Region

    Public Sub New(ByVal configList As IEnumerable(Of ConfigTableEntry))
        ' Lookup Modbus Config Table Address
        For Each conf As ConfigTableEntry In configList
            ' The loop does not stop at the first match, so the last address-type entry wins.
            ' Valid stays False when there is none.
            If conf.Type = 0 Then ' This is an address structure
                Me.Type = ConfigTable.ConfigStructureType.CnfgAddress
                Me.CommandCode = conf.CommandCode
                Me.Description = conf.Description
                Me.IsFixed = conf.IsFixed
                Me.Valid = True
            End If
        Next
    End Sub

End Class
