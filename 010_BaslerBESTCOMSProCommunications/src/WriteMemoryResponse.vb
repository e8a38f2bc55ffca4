Option Strict On
Option Explicit On

Imports Modbus.Message

Imports Basler.BESTCOMSPro.Utilities

''' <summary>
'''   Class to hold the Modbus Function Code 0x62 response message.
''' </summary>
Friend Class WriteMemoryResponse

    Implements IModbusMessage, ICustomModbusMessage

    ''' <summary>
    ''' Initialize rejects shorter frames, and MessageFrame copies exactly the first 9 bytes.
    ''' Both rely on this minimum.
    ''' </summary>
    Private Const _minimumFrameSize As Integer = 9
    ' This is the base message size excluding the variable data length
    Private Const BASE_MESSAGE_SIZE As Integer = 9
    ' Class attributes
    Private _functionCode As Byte
    Private _slaveAddress As Byte
    Private _byteCount As Byte
    Private _transactionID As UInt16
    Private _frame As Byte()
    Private _totAddress As UInt64
    Private _tableSize As UInt16
    Private _version As UInt16
    Private _data As Byte()

    Public ReadOnly Property Data() As Byte()
        Get
            Return Me._data
        End Get
    End Property

#Region " Public Methods "
    ' Used locally to build the request
    Sub New()
    End Sub

    Public Sub Initialize(ByVal frame As Byte()) Implements ICustomModbusMessage.Initialize
        If (frame Is Nothing) Then
            Throw New ArgumentNullException("frame")
        End If

        If frame.Length < _minimumFrameSize Then
            Throw New ArgumentException(MLString.ml_string(69, "Message frame does not contain enough bytes."), "frame")
        End If

        _frame = frame

        Me.SlaveAddress = frame(0)
        Me.FunctionCode = frame(1)
        ' The byte count is the last byte of the 9-byte base frame. Bytes 2 to 7 are not
        ' parsed here.
        Me._byteCount = frame(8)

    End Sub

    Public ReadOnly Property MessageFrame() As Byte() Implements ICustomModbusMessage.MessageFrame
        Get
            Dim message As Byte() = New Byte(8) {}
            ' Initialize must run first. Until then the frame is Nothing and the copy throws.
            Array.Copy(_frame, message, 9)
            Return message
        End Get
    End Property

    Public ReadOnly Property ProtocolDataUnit() As Byte() Implements ICustomModbusMessage.ProtocolDataUnit
        Get
            ' This always throws, so callers must use MessageFrame instead.
            Throw New NotImplementedException(MLString.ml_string(70, "ProtocolDataUnit Not Implemented!"))
        End Get
    End Property

    Public Overloads Property FunctionCode() As Byte Implements ICustomModbusMessage.FunctionCode
        Get
            Return _functionCode
        End Get
        Set(ByVal value As Byte)
            _functionCode = value
        End Set
    End Property

    Public Property SlaveAddress() As Byte Implements ICustomModbusMessage.SlaveAddress
        Get
            Return _slaveAddress
        End Get
        Set(ByVal value As Byte)
            _slaveAddress = value
        End Set
    End Property

    Public Overloads Property TransactionId() As UInt16 Implements ICustomModbusMessage.TransactionId
        Get
            Return _transactionID
        End Get
        Set(ByVal value As UInt16)
            _transactionID = value
        End Set
    End Property
#End Region

#Region " Methods for IcustomModbusMessage "

    ''' <summary>
    ''' This is the base message size excluding the variable data length.
    ''' </summary>
    Public Function BaseMessageSize() As Integer Implements ICustomModbusMessage.BaseMessageSize
        Return BASE_MESSAGE_SIZE
    End Function

    ''' <summary>
    ''' The frame is ignored, so the reported size is the fixed base size alone.
    ''' </summary>
    Public Function PayloadSize(ByVal frame() As Byte) As Integer Implements ICustomModbusMessage.PayloadSize
        'This function is only used for determining the size of the payload.
        'Since Not needed by this driver, Return zero instead of unnecessarily parsing out the PayLoadSize.
        Return 0
    End Function

#End Region

End Class
