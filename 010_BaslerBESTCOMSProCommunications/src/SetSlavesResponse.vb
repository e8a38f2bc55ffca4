' Parses the device's reply to a set-slaves command on function code 65. Initialize checks the
' frame, logs it and keeps the slave address and function code; no other byte of the reply is
' read. After that, MessageFrame returns a copy of the stored frame's header. ProtocolDataUnit
' throws, so the object only describes received replies. PayloadSize reports no payload, so a
' reply is sized by its six-byte base alone.
Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports Basler.TracerX

''' <summary>
''' Class to parse incoming Modbus "Set Slaves" response messages
''' </summary>
''' <remarks></remarks>
Class SetSlavesResponse
    Implements IModbusMessage
    Implements ICustomModbusMessage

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
    ''' <summary>
    ''' Initialize never assigns this field, so it stays 0 and MessageFrame copies just the six
    ''' header bytes.
    ''' </summary>
    Private _byteCount As Byte = 0

    Private _transactionID As UInt16
    Private _frame As Byte()
    Private _data As Byte()

    Private ReadOnly log As Logger = Logger.Current

    Public Sub New()
        'EMPTY
    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        If frame Is Nothing Then Throw New ArgumentNullException("frame")
        ' Rejecting frames under six bytes guarantees that the six-byte copy in MessageFrame has
        ' enough source bytes; MessageFrame must therefore be read only after Initialize.
        If frame.Length < BASE_MESSAGE_SIZE Then Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")

        ' The whole frame is written to the verbose log, as bytes joined by spaces, before any
        ' field is read.
        log.VerboseFormat("SetSlavesResponse - {0}", StringUtility.Join(" ", frame))
        _frame = frame
        SlaveAddress = frame(0)
        FunctionCode = frame(1)


    End Sub
    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' With _byteCount at 0, the upper bound is 6 + (0 - 1) = 5, so this creates a six-byte
            ' array filled from the start of the stored frame.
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
        ' Unlike the get-slaves reply, no count byte is read from the frame, so this reply is
        ' always treated as its six base bytes.
        Return 0
    End Function
End Class
