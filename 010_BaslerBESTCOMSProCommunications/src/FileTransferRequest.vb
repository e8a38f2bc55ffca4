Imports System.Net
Imports Modbus.Message
Imports Modbus.Utility
''' <summary>
''' Represents a set of requests intended to define a higher function Code (65)
''' and inturn is itself a defined set of different commands for a specific 
''' sub function (command). The Intent is to define a complex request that 
''' multiple sub commands and resultant data can be trasferred per function 65 
''' packet. Sub function code = 70, command codes that fall under it are as 
''' follows 10, 20, 30, 40, 50, 60, 70, 80, 90, 100.
''' </summary>
Friend Class FileTransferRequest
    Implements IModbusMessage
    Implements ICustomModbusMessage

    Private Const _functionCode As Byte = &H41
    ''' <summary>
    ''' Sub function 70, sent right after the function code.
    ''' </summary>
    Private Const _command As Byte = &H46
    Private ReadOnly _commandCode As Byte
    Private ReadOnly _payload As List(Of Byte)

    ''' <summary>The number of bytes in each message before payload data</summary>
    Private Const BASE_MESSAGE_SIZE As Integer = 7

    ''' <summary>Sets the ModbusAddress and command code of the message</summary>
    ''' <param name="ModbusAddress">Modbus Address of the currently connected device</param>
    ''' <param name="commandCode">Command Code that your combination of payload and command will perform</param>
    ''' <param name="payload">Payload to send to the device to perform the command</param>
        Public Sub New(ByVal ModbusAddress As Byte, ByVal commandCode As Byte, _
                       ByVal payload As List(Of Byte))
        SlaveAddress = ModbusAddress
        _commandCode = commandCode
        ' The list is kept, not copied, so later caller changes to it appear in every frame built
        ' afterwards. It must not be Nothing.
        _payload = payload
    End Sub

    ''' <summary>The function code.</summary>
    Public Property FunctionCode() As Byte Implements IModbusMessage.FunctionCode
        Get
            ' Always &H41 (65); the setter discards any assigned value.
            Return _functionCode
        End Get
        Set(ByVal value As Byte)

        End Set
    End Property

    Public Sub Initialize(ByVal frame() As Byte) Implements IModbusMessage.Initialize
        ' Frames are never parsed into a request; this always throws.
        Throw New NotImplementedException(ml_string(68, "method Initialize not implemented"))
    End Sub

    ''' <summary>The message frame.</summary>
    Public ReadOnly Property MessageFrame() As Byte() Implements IModbusMessage.MessageFrame
        Get
            Dim bytes As New List(Of Byte)
            ' The slave address comes first and is not part of the protocol data unit.
            bytes.Add(SlaveAddress)

            'build the frame by pulling each element together with slave address first
            bytes.AddRange(ProtocolDataUnit)

            Return bytes.ToArray()
        End Get
    End Property

    ''' <summary>The protocol data unit (excludes the slave address).</summary>
    ''' <remarks>The frame is the slave address from the ProtocolDataUnit, function
    '''  code = 65, command = 70, command code = <paramref name="_commandCode"/> the length of the <paramref name="_payload"/>
    '''  that that will send to the device, followed by the payload</remarks>
    Public ReadOnly Property ProtocolDataUnit() As Byte() Implements IModbusMessage.ProtocolDataUnit
        Get
            Dim bytes As New List(Of Byte)

            ' The zero byte puts the command code at frame offset 4, where FileTransferResponse
            ' reads it back. Full frame: slave, &H41, &H46, &H00, command code, two length bytes,
            ' payload, which is the 7-byte base before the payload.
            bytes.AddRange(New Byte() {FunctionCode, _command, &H0, _commandCode})
            'get bytes for length of payload
            bytes.AddRange(ModbusUtility.HexToBytes(CShort(_payload.Count).ToString("X").PadLeft(4, "0"c)))
            'add payload
            bytes.AddRange(_payload)
            Return bytes.ToArray()
        End Get
    End Property

    ''' <summary>The slave address.</summary>
    Public Property SlaveAddress() As Byte Implements IModbusMessage.SlaveAddress

    ''' <summary>The transaction id.</summary>
    Public Property TransactionId() As UShort Implements IModbusMessage.TransactionId

    ''' <summary>
    ''' Returns number of bytes before the payload bytes.
    ''' </summary>
    Public Function BaseMessageSize() As Integer Implements ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    ''' <summary>
    ''' Returns number of payload bytes for the given frame.
    ''' </summary>
    ''' <param name="frame">The frame bytes</param>
    Public Function PayloadSize(ByVal frame() As Byte) As Integer Implements ICustomModbusMessage.PayloadSize
        Dim size = 0

        'Grab the length of the frame in which the payload is included in.
        If frame.Length >= BASE_MESSAGE_SIZE Then
            ' BitConverter reads in host order and NetworkToHostOrder swaps it, so bytes 5 and 6
            ' are always read big-endian. For example, &H01 &H2C gives 300. A frame shorter than
            ' the 7-byte base reports 0.
            size = Convert.ToInt16(IPAddress.NetworkToHostOrder(BitConverter.ToInt16(frame, 5)))
        End If

        Return size
    End Function

End Class
