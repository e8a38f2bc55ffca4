Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports Basler.TracerX

''' <summary>
''' Class to parse incoming Modbus Table of Tables response messages
''' </summary>
''' <remarks></remarks>
Friend Class TableOfTablesResponse
    Implements Modbus.Message.IModbusMessage
    Implements Modbus.Message.ICustomModbusMessage
    ''' <summary>
    ''' Four header bytes plus eight data bytes: a 32-bit address, a 16-bit size and a 16-bit
    ''' version, all big-endian.
    ''' </summary>
    Private Const _minimumFrameSize As Integer = 12
    Private Const BASE_MESSAGE_SIZE As Integer = 4
    ''' <summary>
    ''' Gets the table of tables address.
    ''' </summary>
    ''' <value>The table of tables address.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property TotAddress As UInt32
        Get
            Return _totAddress
        End Get
    End Property

    Public ReadOnly Property TableSize As UInt16
        Get
            Return _tableSize
        End Get
    End Property

    Public ReadOnly Property Version As UInt16
        Get
            Return _version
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

    Private _totAddress As UInt32

    Private _tableSize As UInt16

    Private _version As UInt16

    Private _data As UInt16()

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.TableOfTablesResponse")

    Public Sub New()
    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        ' Ensure frame is not null and has minumum size.
        If frame Is Nothing Then Throw New ArgumentNullException("frame")
        If frame.Length < _minimumFrameSize Then Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")

        _frame = frame
        ' Set slave address from this message frame.
        SlaveAddress = frame(0)
        ' The function code is taken as received, not checked.
        FunctionCode = frame(1)
        ' Set number of data bytes.

        _byteCount = 8

        ' Fixed at eight because the reply carries no count byte, so its length is taken as
        ' known.
        Dim networkArray(_byteCount - 1) As Byte

        ' Populate the data array.
        For i As Integer = BASE_MESSAGE_SIZE To BASE_MESSAGE_SIZE + (_byteCount - 1)
            ' Copies frame offsets 4 to 11 into positions 0 to 7.
            networkArray(i - BASE_MESSAGE_SIZE) = frame(i)
        Next

        ' Each pair of bytes becomes one UInt16 in host order. The high byte comes first on
        ' the wire.
        _data = ModbusUtility.NetworkBytesToHostUInt16(networkArray)
        ' Words 0 and 1 form the address, high word first. For example, bytes 00 01 20 00 give
        ' &H00012000.
        _totAddress = ModbusUtility.GetUInt32(_data(0), _data(1))
        _tableSize = _data(2)
        _version = _data(3)

        log.VerboseFormat("Tables Command Response:  Address: 0x{0:X8}.  Size: {1} bytes.  Version: {2}", _
                          _totAddress, _tableSize, _version)
    End Sub

    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' Returns exactly the first twelve bytes and drops anything beyond. Valid only
            ' after Initialize.
            Dim bytes As Byte() = New Byte(_minimumFrameSize - 1) {}
            Array.Copy(_frame, bytes, _minimumFrameSize)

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

        ' Always eight, whatever the frame holds, matching the fixed data length used in
        ' Initialize.
        Return 8

    End Function
End Class
