' Builds the outgoing write-memory frame, function code 65 with sub-command 87. The constructor
' fixes the slave address, start address, count and data. MessageFrame prepends the slave address
' to ProtocolDataUnit, which lays out the command, a zero byte, a four-byte big-endian address,
' the count byte and then the data. Initialize throws, so the object only serves outgoing
' requests.
Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports System.Linq

''' <summary>
''' Implement the tables "WRITE MEMORY" Modbus commands.
''' </summary>
''' <remarks></remarks>
Friend Class WriteMemoryRequest
    Implements Modbus.Message.IModbusMessage
    Implements Modbus.Message.ICustomModbusMessage

    Private Const _functionCode As Byte = 65
    ' Tables and Files "Write Memory" commad.
    Private Const _command As Byte = 87

    ''' <summary>
    ''' The setter ignores assignments, so the frame always carries function code 65.
    ''' </summary>
    Public Property FunctionCode As Byte Implements Modbus.Message.IModbusMessage.FunctionCode
        Get
            Return _functionCode
        End Get
        Set(value As Byte)
            'Do nothing... NEM function code has been set already (see functionCode constant).
        End Set
    End Property

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        Throw New NotImplementedException(MLString.ml_string(68, "method Initialize not implemented"))
    End Sub

    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            Dim bytes As New List(Of Byte) From {SlaveAddress}
            bytes.AddRange(ProtocolDataUnit())
            Return bytes.ToArray()
        End Get
    End Property

    Public ReadOnly Property ProtocolDataUnit As Byte() Implements Modbus.Message.IModbusMessage.ProtocolDataUnit
        Get
            Dim bytes As New List(Of Byte) From {FunctionCode, _
                                             _command, _
                                             &H0}
            ' The address is formatted as eight hex digits and then converted to bytes, most
            ' significant first; &H00010000 becomes 00 01 00 00.
            bytes.AddRange(ModbusUtility.HexToBytes(_startAddress.ToString("X").PadLeft(8, "0"c)))
            ' The count byte comes from the constructor's byteCount, not from byteList.Count, and
            ' the two are not compared here. The count byte therefore matches the data only when
            ' callers pass equal values.
            bytes.AddRange(ModbusUtility.HexToBytes(_byteCount.ToString("X").PadLeft(2, "0"c)))

            ' Every element of byteList follows the header. For 4 data bytes at address &H100, the
            ' frame is 9 + 4 = 13 bytes.
            bytes.AddRange(_byteList)
            Return bytes.ToArray()
        End Get
    End Property


    ''' <summary>
    ''' Gets ot sets the slave address (a.k.a., the modbus address)
    ''' </summary>
    ''' <value>The slave address.</value>
    ''' <remarks></remarks>
    Public Property SlaveAddress As Byte Implements Modbus.Message.IModbusMessage.SlaveAddress
        Get
            Return _slaveAddress
        End Get
        Set(ByVal value As Byte)
            _slaveAddress = value
        End Set
    End Property


    Private _transactionID As UInt16

    ''' <summary>
    ''' Gets or sets the transaction ID.
    ''' </summary>
    ''' <value>The transaction ID.</value>
    ''' <remarks>Not used in our implementation</remarks>
    Public Property TransactionId As UInt16 Implements Modbus.Message.IModbusMessage.TransactionId
        Get
            Return _transactionID
        End Get

        Set(ByVal value As UInt16)
            _transactionID = value
        End Set
    End Property

    Private _slaveAddress As Byte
    Private _startAddress As UInt64
    Private _byteCount As Byte
    Private _byteList As List(Of Byte)

    Public Sub New(ByVal ModbusAddress As Byte, ByVal StartAddress As UInt64, ByVal byteCount As Byte, ByVal byteList As List(Of Byte))
        _slaveAddress = ModbusAddress
        _startAddress = StartAddress
        _byteCount = byteCount
        ' The list is stored by reference, so changes the caller makes to it before the frame is
        ' read appear in that frame.
        _byteList = byteList

    End Sub

    Public Function BaseMessageSize() As Integer Implements Modbus.Message.ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    Public Function PayloadSize(frame() As Byte) As Integer Implements Modbus.Message.ICustomModbusMessage.PayloadSize
        Dim nBytes As Integer = 0
        ' Index 8 holds the count byte of the nine-byte header; shorter frames report a payload of
        ' zero.
        If frame.Length >= BASE_MESSAGE_SIZE Then nBytes = frame(BASE_MESSAGE_SIZE - 1)
        Return nBytes
    End Function

    Private Const BASE_MESSAGE_SIZE As Integer = 9
End Class
