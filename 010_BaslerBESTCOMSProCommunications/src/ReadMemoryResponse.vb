Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility


''' <summary>
''' Class to parse incoming Modbus Read Memory response messages
''' </summary>
''' <remarks></remarks>
Friend Class ReadMemoryResponse
    Implements Modbus.Message.IModbusMessage
    Implements Modbus.Message.ICustomModbusMessage

    ''' <summary>
    ''' Reply layout: slave at 0, function at 1, data byte count at 8, data from offset 9. Nine
    ''' bytes is the shortest accepted frame, a reply with no data.
    ''' </summary>
    Private Const _minimumFrameSize As Integer = 9
    ''' <summary>
    ''' Gets the data from this Read Memory response.
    ''' </summary>
    ''' <value>The data byte array.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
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
    Private _byteCount As Byte
    Private _transactionID As UInt16

    Private _frame As Byte()

    Private _totAddress As UInt64
    Private _tableSize As UInt16
    Private _version As UInt16

    Private _data As Byte()

    Public Sub New()

    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        If frame Is Nothing Then Throw New ArgumentNullException("frame")
        If frame.Length < (_minimumFrameSize) Then Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")

        _frame = frame
        ' Set slave address from this message frame.
        SlaveAddress = frame(0)
        ' The function code is taken as received, not checked.
        FunctionCode = frame(1)
        ' Set number of data bytes.
        _byteCount = frame(8)

        ' A zero count gives an empty array. The frame must hold 9 + count bytes or the copy
        ' throws IndexOutOfRangeException; a count of 16 needs 25.
        _data = New Byte(_byteCount - 1) {}

        ' Populate the data array.
        For i As Integer = 0 To _byteCount - 1
            _data(i) = frame(BASE_MESSAGE_SIZE + i)
        Next

    End Sub

    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' Valid only after Initialize. The upper bound is 8 + count, so the copy is
            ' 9 + count bytes: the header plus the data.
            Dim bytes As Byte() = New Byte(8 + _byteCount) {}
            Array.Copy(_frame, bytes, BASE_MESSAGE_SIZE + _byteCount)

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
        Dim nBytes As Integer = 0
        ' Until nine bytes have arrived 0 is returned. After that the result is the count at
        ' offset 8.
        If frame.Length >= BASE_MESSAGE_SIZE Then nBytes = frame(BASE_MESSAGE_SIZE - 1)
        Return nBytes
    End Function

    Private Const BASE_MESSAGE_SIZE As Integer = 9
End Class
