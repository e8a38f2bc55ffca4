Imports System.Net
Imports Modbus.Message

''' <summary>
''' Represents a response from a file transfer command
''' </summary>
Friend Class FileTransferResponse
    Implements IModbusMessage
    Implements ICustomModbusMessage

    Private _byteCount As Short
    Private _frame() As Byte
    Private _payload() As Byte
    Private _commandCode As Byte

    ''' <summary>The number of bytes in each message before payload data</summary>
    Private Const BASE_MESSAGE_SIZE As Integer = 7

    ''' <summary>
    ''' Initializes a new FileTranserResponse
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The commandCode from the payload
    ''' </summary>
    Public ReadOnly Property CommandCode As Byte
        Get
            Return _commandCode
        End Get
    End Property
    ''' <summary>
    ''' The payload read back the specified register cmd/response type
    ''' </summary>
    Public ReadOnly Property Payload() As Byte()
        Get
            Return _payload
        End Get
    End Property

    ''' <summary>
    ''' The function code.
    ''' </summary>
    Public Property FunctionCode() As Byte Implements IModbusMessage.FunctionCode

    ''' <summary>
    ''' Sets the message frame.
    ''' </summary>
    ''' <param name="frame">The message frame.</param>
    Public Sub Initialize(ByVal frame() As Byte) Implements IModbusMessage.Initialize
        If frame Is Nothing Then
            Throw New ArgumentNullException("frame")
        End If

        If frame.Length < BASE_MESSAGE_SIZE Then
            Throw New ArgumentException(ml_string(69, "Message frame does not contain enough bytes."), "frame")
        End If

        'First four bytes are always the same (station address, function code, and byte count)
        _frame = frame
        SlaveAddress = frame(0)
        FunctionCode = frame(1)
        ' Offset 4, after the sub function and the zero byte, matching where FileTransferRequest
        ' writes it.
        _commandCode = frame(4)

        ' The same big-endian length as the request, but held as a Short, so lengths above 32767
        ' come out negative. For example, &H00 &H10 gives 16.
        _byteCount = Convert.ToInt16(IPAddress.NetworkToHostOrder(BitConverter.ToInt16(frame, 5)))
        ' The frame must hold the 7 header bytes plus the stated count; any bytes beyond that are
        ' accepted and ignored.
        If _byteCount > 0 AndAlso frame.Length < BASE_MESSAGE_SIZE + CInt(_byteCount) Then
            Throw New ArgumentException(ml_string(69, "Message frame does not contain enough bytes."), "frame")
        End If
        If _byteCount > 0 Then
            ReDim _payload(CInt(_byteCount - 1))
            For i As Integer = 0 To _byteCount - 1
                _payload(i) = frame(BASE_MESSAGE_SIZE + i)
            Next
        Else
            ' A count of zero, or a negative one from a length of &H8000 or more, leaves Payload
            ' as a single zero byte rather than empty.
            ReDim _payload(0)
        End If

    End Sub

    ''' <summary>
    ''' The message frame.
    ''' </summary>
    Public ReadOnly Property MessageFrame() As Byte() Implements IModbusMessage.MessageFrame
        Get
            Dim bytes(BASE_MESSAGE_SIZE + _byteCount - 1) As Byte

            ' Only the header and the stated payload are returned, so any trailing bytes of the
            ' received frame are dropped. Initialize must have run first.
            Array.Copy(_frame, bytes, BASE_MESSAGE_SIZE + _byteCount)
            Return bytes
        End Get
    End Property

    ''' <summary>
    ''' The protocol data unit (excludes the slave address).
    ''' </summary>
    Public ReadOnly Property ProtocolDataUnit() As Byte() Implements IModbusMessage.ProtocolDataUnit
        Get
            Throw New NotImplementedException(ml_string(70, "ProtocolDataUnit Not Implemented!"))
        End Get
    End Property

    ''' <summary>
    ''' The slave address.
    ''' </summary>
    Public Property SlaveAddress() As Byte Implements IModbusMessage.SlaveAddress

    ''' <summary>
    ''' The transaction id.
    ''' </summary>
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
            ' Same rule as the request: bytes 5 and 6 big-endian, and 0 when fewer than 7 bytes
            ' arrive.
            size = Convert.ToInt16(IPAddress.NetworkToHostOrder(BitConverter.ToInt16(frame, 5)))
        End If

        Return size
    End Function

End Class
