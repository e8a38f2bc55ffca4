Imports System.Text

''' <summary>
''' Decodes a file-operation status reply. Byte 0 holds the busy flag and phase, byte 1 the
''' error code, bytes 2 to 5 an optional sequence number, and any bytes from offset 6 ASCII
''' error text.
''' </summary>
Public Class StatusResponsePayload
    Implements IFileOperationsPayload

    Sub New(payload As List(Of Byte))
        _payload = New List(Of Byte)
        ' The bytes are copied into a new list, so later changes to the caller's list do not
        ' show in Payload.
        _payload.AddRange(payload)
        ParseList(payload)
    End Sub

    Private Shared _obj As StatusResponsePayload
    Friend Shared Function Parse(payload As List(Of Byte)) As StatusResponsePayload
        _obj = New StatusResponsePayload(payload)
        Return _obj
    End Function

    Private Const BUSY_FLAG_MASK As Byte = &H80
    Private Const PHASE_MASK As Byte = &H7F
#Region "Properties"

    Private Const MIN_PAYLOAD_SIZE As Integer = 2

    Private _byteCount As Integer
    ''' <summary>
    ''' Gets the number of bytes in a message frame that make up the payload.  Full message frame length is dependent upon the payload size.
    ''' </summary>
    Public ReadOnly Property PayloadByteCount As Integer Implements IFileOperationsPayload.PayloadByteCount
        Get
            Return _byteCount
        End Get
    End Property

    Private ReadOnly _payload As List(Of Byte)
    Public ReadOnly Property Payload As List(Of Byte) Implements IFileOperationsPayload.Payload
        Get
            Return _payload
        End Get
    End Property
    ''' <summary>
    ''' Gets a flag indicating if the message frame was well-formed.
    ''' </summary>
    Private _valid As Boolean
    Public ReadOnly Property Valid As Boolean Implements IFileOperationsPayload.Valid
        Get
            Return _valid
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets the busy flag value from the firmware, indicating if the firmware is still working.
    ''' </summary>
    Private _busyFlag As Boolean
    Public ReadOnly Property BusyFlag As Boolean
        Get
            Return _busyFlag
        End Get
    End Property

    ''' <summary>
    ''' Gets the operation phase from the firmware.
    ''' </summary>
    Private _opPhase As OperationPhase = OperationPhase.Idle
    Public ReadOnly Property Phase As OperationPhase
        Get
            Return _opPhase
        End Get
    End Property

    ''' <summary>
    ''' Gets the File Operations error code from the firmware.
    ''' </summary>
    Private _errorCode As FirmwareUploadErrorCode = FirmwareUploadErrorCode.NoResponse
    Public ReadOnly Property ErrorCode As FirmwareUploadErrorCode
        Get
            Return _errorCode
        End Get
    End Property

    ''' <summary>
    ''' Gets the next sequence number used in conjunction with the Write Flash command.
    ''' </summary>
    Private _nextSequenceNumber As Integer
    Public ReadOnly Property NextSequenceNumber As Integer
        Get
            Return _nextSequenceNumber
        End Get
    End Property

    ''' <summary>
    ''' Gets the error text associated with the status response, if provided by the firmware.
    ''' </summary>
    Private _errorText As String = MLString.ml_string(71, "Invalid Status Response received from device.")
    Public ReadOnly Property ErrorText As String
        Get
            Return _errorText
        End Get
    End Property

    ''' <summary>
    ''' Allow the state machine to set error conditions when an exception occurs
    ''' </summary>
    ''' <param name="errorCode"></param>
    ''' <param name="errorText"></param>
    ''' <remarks></remarks>
    Public Sub SetError(errorCode As FirmwareUploadErrorCode, errorText As String)
        ' Overwrites the parsed error code and text and leaves every other field as parsed.
        _errorCode = errorCode
        _errorText = errorText
    End Sub

    ''' <summary>
    ''' Parses the response into property values
    ''' </summary>
    ''' <param name="payload">Payload bytes</param>
    Private Sub ParseList(payload As List(Of Byte))

        _byteCount = CShort(payload.Count)
        ' Fewer than two bytes leave Valid False, ErrorCode NoResponse and the default error
        ' text.
        If _byteCount >= MIN_PAYLOAD_SIZE Then
            _valid = True

            ' Example: &H83 gives busy True and phase value 3.
            _busyFlag = ((payload(0) And BUSY_FLAG_MASK) <> 0)
            _opPhase = CType(payload(0) And PHASE_MASK, OperationPhase)
            _errorCode = CType(payload(1), FirmwareUploadErrorCode)
            ' A well-formed reply has no error text unless bytes from offset 6 supply it.
            _errorText = String.Empty
            'if the byte count is greater than 5 continue parsing the response
            If _byteCount > 5 Then
                Dim bytes() As Byte = payload.ToArray()
                ' Needs six bytes because ToInt32 reads offsets 2 to 5. The device sends them
                ' big-endian, so 00 00 01 02 gives 258.
                _nextSequenceNumber = Convert.ToInt32(Net.IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytes, 2)))
            End If

            ' Any bytes after the sequence number are taken as ASCII text.
            If _byteCount > 6 Then
                Dim txt() As Byte = Modbus.Utility.CollectionUtility.Slice(Of Byte)(payload, 6, _byteCount - 6)
                Dim ascii As ASCIIEncoding = New ASCIIEncoding()
                _errorText = ascii.GetString(txt)
            End If
        End If
    End Sub

End Class
