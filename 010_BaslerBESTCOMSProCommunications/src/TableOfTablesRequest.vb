' Builds the outgoing get-table request, function code 65 with sub-command 84, which takes no
' arguments beyond the slave address. MessageFrame prepends that address to ProtocolDataUnit,
' giving a four-byte frame that matches BASE_MESSAGE_SIZE. The object only serves outgoing
' requests: Initialize throws, and PayloadSize reports no payload beyond those four bytes.
Imports Modbus.Data
Imports Modbus.Message
Imports Modbus.Utility
Imports System.Linq

''' <summary>
''' Implement the tables GET TABLE Modbus command.
''' </summary>
''' <remarks></remarks>
Friend Class TableOfTablesRequest
    Implements Modbus.Message.IModbusMessage
    Implements Modbus.Message.ICustomModbusMessage

    Private Const _functionCode As Byte = 65
    ' Tables and Files "GET TABLE" command.
    Private Const _command As Byte = 84

    Public Property FunctionCode As Byte Implements Modbus.Message.IModbusMessage.FunctionCode
        Get
            Return _functionCode
        End Get
        Set(value As Byte)
            ' Unlike the other request classes, which silently ignore assignments, this setter
            ' throws, so any code that sets FunctionCode on this request fails.
            Throw New NotImplementedException(MLString.ml_string(99, "Function Code is fixed for TablesOfTables request"))
        End Set
    End Property

    Public Sub Initialize(ByVal frame As Byte()) Implements Modbus.Message.IModbusMessage.Initialize
        Throw New NotImplementedException(MLString.ml_string(68, "method Initialize not implemented"))
    End Sub

    Public ReadOnly Property MessageFrame As Byte() Implements Modbus.Message.IModbusMessage.MessageFrame
        Get
            ' The frame is rebuilt on each read, so a changed SlaveAddress takes effect in the
            ' next frame; slave 5 yields 5, 65, 84, 0.
            Dim bytes As New List(Of Byte) From {SlaveAddress}
            bytes.AddRange(ProtocolDataUnit())
            Return bytes.ToArray()
        End Get
    End Property

    Public ReadOnly Property ProtocolDataUnit As Byte() Implements Modbus.Message.IModbusMessage.ProtocolDataUnit
        Get
            ' The zero byte after the command sits in the same position as in the read-memory and
            ' write-memory requests.
            Return New List(Of Byte)() From {FunctionCode, _
                                             _command, _
                                             &H0}.ToArray()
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


    ''' <summary>
    ''' The address can also be changed later through SlaveAddress.
    ''' </summary>
    Public Sub New(ByVal ModbusAddress As Byte)
        _slaveAddress = ModbusAddress

    End Sub

    Public Function BaseMessageSize() As Integer Implements Modbus.Message.ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    Public Function PayloadSize(frame() As Byte) As Integer Implements Modbus.Message.ICustomModbusMessage.PayloadSize

        Return 0
    End Function

    ''' <summary>
    ''' Four bytes make up the frame: slave address, function code, command and the zero byte.
    ''' </summary>
    Private Const BASE_MESSAGE_SIZE As Integer = 4
End Class
