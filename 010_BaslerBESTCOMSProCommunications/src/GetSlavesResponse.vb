Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports Basler.TracerX

''' <summary>
''' Class to parse incoming Modbus "Get Slaves" response messages
''' </summary>
''' <remarks></remarks>
Class GetSlavesResponse
    Implements IModbusMessage
    Implements ICustomModbusMessage

    ''' <summary>
    ''' Reply layout: slave at 0, function at 1, command at 2, data byte count at 5, data from
    ''' offset 6.
    ''' </summary>
    Private Const BASE_MESSAGE_SIZE As Integer = 6

    ''' <summary>
    ''' Gets the data from this message frame.
    ''' </summary>
    ''' <value>The data byte array.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    Private _functionCode As Byte
    Public Property FunctionCode As Byte Implements IModbusMessage.FunctionCode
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

    Private ReadOnly log As Logger = Logger.Current

    Public Sub New()
        'EMPTY
    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        If frame Is Nothing Then Throw New ArgumentNullException("frame")
        If frame.Length < BASE_MESSAGE_SIZE Then Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")

        log.VerboseFormat("GetSlavesResponse - {0}", StringUtility.Join(" ", frame))
        _frame = frame
        SlaveAddress = frame(0)
        ' The function code is taken as received, not checked against 65.
        FunctionCode = frame(1)

        Dim cmd As Byte = frame(2)
        'NOTE:  Cannot verify cmd.  Firmware response depends on the current operation mode.

        _byteCount = frame(5)
        ' A zero count gives an empty array, and the loop below does nothing. The frame must
        ' hold 6 + count bytes or the copy throws IndexOutOfRangeException. For a count of 4
        ' that is 10 bytes.
        _data = New Byte(_byteCount - 1) {}
        For i As Integer = 0 To _byteCount - 1
            _data(i) = frame(BASE_MESSAGE_SIZE + i)
        Next
    End Sub
    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' Valid only after Initialize. Returns the six header bytes plus the data and
            ' drops anything after them.
            Dim bytes As Byte() = New Byte(BASE_MESSAGE_SIZE + (_byteCount - 1)) {}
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
        ' Until the six header bytes have arrived the payload size is unknown and 0 is
        ' returned. After that it is the count at offset 5.
        If frame.Length >= BASE_MESSAGE_SIZE Then nBytes = frame(5)
        Return nBytes
    End Function
End Class
