Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports System.Linq

''' <summary>
''' Implement the tables "Stay In Boot" Modbus command.
''' </summary>
''' <remarks></remarks>
Friend Class StayInBootRequest
    Implements IModbusMessage
    Implements ICustomModbusMessage

    Private Const _functionCode As Byte = 65
    ' Tables and Files "Stay In Boot" command.
    Private Const _command As Byte = 66
    Private Const BASE_MESSAGE_SIZE As Integer = 3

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
    ''' Not Allowed.
    ''' </summary>
    ''' <param name="frame"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        ' This message is only sent, never parsed, so Initialize throws.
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
            ' Frame: slave, 65, 66, 0. That is four bytes with no count and no data.
            Dim bytes As New List(Of Byte) From {FunctionCode, _
                                             _command, _
                                             &H0}
            Return bytes.ToArray()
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

        Set(ByVal value As UInt16)
            _transactionID = value
        End Set
    End Property


    Private _slaveAddress As Byte

    ''' <summary>
    ''' Only the slave address varies between instances. Every other byte of the frame is fixed.
    ''' </summary>
    Public Sub New(ByVal ModbusAddress As Byte)
        _slaveAddress = ModbusAddress

    End Sub

    Public Function BaseMessageSize() As Integer Implements Modbus.Message.ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    Public Function PayloadSize(frame() As Byte) As Integer Implements Modbus.Message.ICustomModbusMessage.PayloadSize
        ' Always 0, because the request carries nothing after its command bytes.
        Return 0
    End Function
End Class
