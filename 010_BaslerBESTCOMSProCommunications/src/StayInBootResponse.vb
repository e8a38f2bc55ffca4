Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility


''' <summary>
''' Class to parse incoming Modbus Stay in Boot response messages
''' </summary>
''' <remarks></remarks>
Friend Class StayInBootResponse
    Implements Modbus.Message.IModbusMessage
    Implements Modbus.Message.ICustomModbusMessage

    ''' <summary>
    ''' Shortest accepted reply: slave, function and command.
    ''' </summary>
    Private Const _minimumFrameSize As Integer = 3 'Command + 2

    ''' <summary>
    ''' Not used
    ''' </summary>
    ''' <value>The command byte.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property Command As Byte
        Get
            ' Holds frame(2) after Initialize and 0 before.
            Return _command
        End Get
    End Property

    Private _functionCode As Byte
    Public Property FunctionCode As Byte Implements Modbus.Message.IModbusMessage.FunctionCode
        Get
            Return _functionCode
        End Get
        Set(value As Byte)
            _functionCode = value
        End Set
    End Property

    Private _slaveAddress As Byte
    Private _transactionID As UInt16

    Private _frame As Byte()
    Private _command As Byte

    Public Sub New()

    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        ' Ensure frame is not null and has minumum size.
        If frame Is Nothing Then Throw New ArgumentNullException("frame")
        If frame.Length < (_minimumFrameSize) Then Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")

        _frame = frame
        ' Set slave address from this message frame.
        SlaveAddress = frame(0)
        ' Neither the function code nor the command is checked against the request. Both are
        ' stored as received.
        FunctionCode = frame(1)

        'Get the command from the frame
        _command = frame(2)

    End Sub
    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' Returns a copy of up to the first four received bytes. Valid only after Initialize.
            Dim bytes As Byte() = New Byte(Math.Min(3, _frame.Length - 1)) {}
            Array.Copy(_frame, bytes, bytes.Length)

            Return bytes
        End Get
    End Property

    Public ReadOnly Property ProtocolDataUnit As Byte() Implements Modbus.Message.IModbusMessage.ProtocolDataUnit
        Get
            Throw New NotImplementedException(MLString.ml_string(70, "ProtocolDataUnit Not Implemented!"))
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the slave address from this message frame.
    ''' </summary>
    ''' <value>The slave address from this message frame.</value>
    ''' <remarks>In master/slave this is slave address.  In peer-to-peer, this is just the address.</remarks>
    Public Property SlaveAddress As Byte Implements Modbus.Message.IModbusMessage.SlaveAddress
        Get
            Return _slaveAddress
        End Get
        Set(ByVal value As Byte)
            _slaveAddress = value
        End Set
    End Property

    Public Property TransactionId As UInt16 Implements Modbus.Message.IModbusMessage.TransactionId
        Get
            Return _transactionID
        End Get
        Set(ByVal value As UInt16)
            _transactionID = value
        End Set
    End Property

    Public Function BaseMessageSize() As Integer Implements Modbus.Message.ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    Public Function PayloadSize(frame() As Byte) As Integer Implements Modbus.Message.ICustomModbusMessage.PayloadSize
        ' Always 0, because no data follows the header.
        Return 0
    End Function
    Private Const BASE_MESSAGE_SIZE As Integer = 3
End Class
