' Decodes one 14-byte record of an application configuration table from device read data and
' exposes its fields. A caller can first use the shared IsValid(deviceData, position) as a quick
' check on the record's first two bytes. ParseEntry then either marks the record erased, when all
' 14 bytes are 0xFF, or reads block, port, source block, a 32-bit source value and 4 characters of
' initials. The instance IsValid checks a source-block reference against a BlockList and throws
' when it does not resolve. Assignment turns the source into either a block-output reference or a
' literal decimal setting.
Imports System.Text
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend NotInheritable Class AppConfigEntry
#Region " Fields "

    ''' <summary>
    ''' Record layout: bytes 0-1 block number, 2-3 port number, 4-5 source block number, 6-9 source
    ''' value, 10-13 initials.
    ''' </summary>
    Friend Const ACT_ENTRY_SIZE As Integer = 14

    Private _address As UInt32 = 0
    ''' <summary>
    ''' The -1 defaults remain in place for an erased record, because ParseEntry skips every read in
    ''' that case.
    ''' </summary>
    Private _blockNumber As Int16 = -1
    Private _portNumber As Int16 = -1
    Private _sourceBlockNumber As Int16 = -1
    ''' <summary>
    ''' Assigned only by ParseEntry for a record that is not erased.
    ''' </summary>
    Private _sourceValue As NumericValue
    Private _initials As String = String.Empty
    Private _isErased As Boolean = False
    ''' <summary>
    ''' The {0} placeholder receives the table name that the instance IsValid chooses from the
    ''' ConfigType.
    ''' </summary>
    Private exceptionMessage As String = MLString.ml_string(1, "The Application Configuration Table in the {0} contains invalid entries.")
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.AppConfigEntry")
#End Region ' Fields


#Region " Properties "

    Public ReadOnly Property BlockNumber As Short
        Get
            Return _blockNumber
        End Get
    End Property

    Public ReadOnly Property EntryAddress As UInt32
        Get
            Return _address
        End Get
    End Property

    Public ReadOnly Property PortNumber As Short
        Get
            Return _portNumber
        End Get
    End Property

    Public ReadOnly Property Assignment As Assignment
        Get
            Dim returnValue As Assignment
            ' A positive source block means the source value names an output port on that block.
            ' Zero or a negative number means the source value is itself a literal setting.
            If _sourceBlockNumber > 0 Then
                returnValue = New Assignment(_sourceBlockNumber, _sourceValue.IntegerValue)
            Else
                returnValue = New Assignment(_sourceValue) With {.DataType = IODataType.Setting, .DisplayType = NumberBaseType.Decimal}
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property Initials As String
        Get
            Return _initials
        End Get
    End Property

    Public ReadOnly Property IsErased As Boolean
        Get
            Return _isErased
        End Get
    End Property
#End Region ' Properties


#Region " Methods "

    Public Shared Function IsValid(deviceData As DeviceReadData, Optional ByVal currentPosition As Integer = 0) As Boolean
        Dim returnValue As Boolean = False

        ' Or evaluates both reads. Bytes 00 00 give False and bytes 01 00 give True, so a record
        ' whose block number is zero counts as not valid.
        If deviceData.ReadByte(currentPosition) <> 0 Or deviceData.ReadByte(currentPosition + 1) <> 0 Then
            returnValue = True
        End If

        Return returnValue
    End Function

    Friend Function IsValid(blocks As BlockList, config As ConfigType) As Boolean
        Dim returnValue As Boolean = False

        ' Only references to another block need checking; literal sources pass unconditionally.
        If _sourceBlockNumber > 0 Then
            returnValue = blocks.Exists(_sourceBlockNumber)
            If returnValue Then
                ' The integer form of the source value is used as the output port index on the
                ' source block, and the check fails if no such port exists.
                Dim blockIo = blocks.GetPort(_sourceBlockNumber, _sourceValue.IntegerValue, PortType.Output)
                returnValue = returnValue AndAlso blockIo IsNot Nothing
            End If
        Else
            returnValue = True
        End If

        ' Failure is never returned as False: it throws, so a caller sees either True or an
        ' InvalidAppConfigTableException.
        If Not returnValue Then
            Dim tableName As String = String.Empty
            ' Any other ConfigType leaves tableName empty, so the message then carries a blank
            ' table name.
            Select Case config
                Case ConfigType.File
                    tableName = "File Configuration"
                Case ConfigType.Flash
                    tableName = "Flash Configuration"
                Case ConfigType.Ram
                    tableName = "RAM Configuration"
            End Select

            Throw New InvalidAppConfigTableException(String.Format(exceptionMessage, tableName))
        End If

        Return returnValue
    End Function

    Friend Function ParseEntry(deviceData As DeviceReadData, Optional ByVal currentPosition As Integer = 0, Optional ByVal currentAddress As UInt32 = 0) As Boolean

        _address = currentAddress
        ' The record is assumed erased until a byte other than 0xFF turns up within the 14 bytes.
        _isErased = True

        For i = 0 To ACT_ENTRY_SIZE - 1
            If deviceData.ReadByte(currentPosition + i) <> 255 Then
                _isErased = False
                Exit For
            End If
        Next

        Dim sourceValueInt As Int32
        If Not _isErased Then
            deviceData.Read(_blockNumber, currentPosition)
            deviceData.Read(_portNumber, currentPosition + 2)
            deviceData.Read(_sourceBlockNumber, currentPosition + 4)
            deviceData.Read(sourceValueInt, currentPosition + 6)

            ' The same 32 bits are reinterpreted as an IEEE single; for example, bits 0x3F800000
            ' read as Int32 1065353216 and as Single 1.0.
            Dim singleValue As Single = BitConverter.ToSingle(BitConverter.GetBytes(sourceValueInt), 0)
            ' NumericValue receives both readings of the same bits: the integer through the
            ' constructor and the single through SetValue.
            _sourceValue = New NumericValue(sourceValueInt)
            _sourceValue.SetValue(singleValue)

            deviceData.Read(_initials, currentPosition + 10, 4)
        End If

        ' Always returns True; an erased record is reported through IsErased instead.
        Return True
    End Function

#End Region


End Class
