Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports System.Linq

''' <summary>
''' Implement the tables "Get Slaves" Modbus command.
''' </summary>
''' <remarks></remarks>
Friend Class GetSlavesRequest
    Implements IModbusMessage
    Implements ICustomModbusMessage

    ''' <summary>
    ''' Function code 65 carries all the custom table and file commands, and the byte after it
    ''' selects the operation.
    ''' </summary>
    Private Const _functionCode As Byte = 65
    ' Tables and Files "Get Slaves" command.
    Private Const _command As Byte = 71
    Private Const BASE_MESSAGE_SIZE As Integer = 6

    ''' <summary>
    ''' The setter ignores its value, so the frame always carries 65.
    ''' </summary>
    Public Property FunctionCode As Byte Implements IModbusMessage.FunctionCode
        Get
            Return _functionCode
        End Get
        Set(value As Byte)
            'Do nothing... NEM function code has been set already (see functionCode constant).
        End Set
    End Property

    ''' <summary>
    ''' This message is only sent, never parsed, so Initialize throws.
    ''' </summary>
    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        Throw New NotImplementedException(MLString.ml_string(68, "method Initialize not implemented"))
    End Sub

    Public ReadOnly Property MessageFrame As Byte() Implements IModbusMessage.MessageFrame
        Get
            Dim bytes As New List(Of Byte) From {SlaveAddress}
            bytes.AddRange(ProtocolDataUnit())
            Return bytes.ToArray()
        End Get
    End Property

    Public ReadOnly Property ProtocolDataUnit As Byte() Implements IModbusMessage.ProtocolDataUnit
        Get
            ' Frame: slave, 65, 71, 0, the command code, then a zero count with no data. That
            ' is six bytes in all, matching BASE_MESSAGE_SIZE.
            Return New List(Of Byte)() From {FunctionCode, _
                                             _command, _
                                             &H0, _
                                             _cmd, _
                                             &H0}.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Gets ot sets the slave address (a.k.a., the modbus address)
    ''' </summary>
    ''' <value>The slave address.</value>
    ''' <remarks></remarks>
    Public Property SlaveAddress As Byte Implements IModbusMessage.SlaveAddress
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
    Public Property TransactionId As UInt16 Implements IModbusMessage.TransactionId
        Get
            Return _transactionID
        End Get
        Set(value As UInt16)
            _transactionID = value
        End Set
    End Property


    Private _slaveAddress As Byte
    Private _cmd As Byte

    ''' <summary>
    ''' commandCode is placed unchanged at offset 4 of the frame.
    ''' </summary>
    Public Sub New(ByVal ModbusAddress As Byte, ByVal commandCode As Byte)
        _slaveAddress = ModbusAddress
        _cmd = commandCode
    End Sub

    Public Function BaseMessageSize() As Integer Implements Modbus.Message.ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    Public Function PayloadSize(frame() As Byte) As Integer Implements Modbus.Message.ICustomModbusMessage.PayloadSize

        ' The request carries no data after its six-byte header.
        Return 0
    End Function
End Class
