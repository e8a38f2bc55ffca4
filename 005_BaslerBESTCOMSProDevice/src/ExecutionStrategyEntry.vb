' Decodes one 8-byte execution strategy record into a block number, a 16-bit strategy value and 4
' characters of initials. The shared IsValid checks the record's first two bytes before a caller
' builds an entry. ParseEntry marks an all-0xFF record erased and otherwise reads the fields, so
' an erased entry keeps block number -1 and strategy 0.
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' The Execution Strategy Table Entry object representation.
''' </summary>
Friend NotInheritable Class ExecutionStrategyEntry

    ''' <summary>
    ''' Record layout: bytes 0-1 block number, 2-3 strategy, 4-7 initials.
    ''' </summary>
    Friend Const EXE_RECORD_SIZE As Integer = 8

    Private _blockNumber As Int16 = -1
    Private _strategy As UInt16 = 0
    Private _initials As String = String.Empty
    Private _isErased As Boolean = False

    Public ReadOnly Property BlockNumber As Short
        Get
            Return _blockNumber
        End Get
    End Property

    Public ReadOnly Property IsErased As Boolean
        Get
            Return _isErased
        End Get
    End Property

    Public ReadOnly Property Strategy As UInt16
        Get
            Return _strategy
        End Get
    End Property

    Public Shared Function IsValid(deviceData As DeviceReadData, Optional ByVal currentPosition As Integer = 0) As Boolean
        Dim returnValue As Boolean = False

        ' Two zero bytes (a zero block number) make the record invalid, and ExecutionStrategyTable
        ' stops scanning at such a record.
        If deviceData.ReadByte(currentPosition) <> 0 Or deviceData.ReadByte(currentPosition + 1) <> 0 Then
            returnValue = True
        End If

        Return returnValue
    End Function

    Public Function ParseEntry(deviceData As DeviceReadData, Optional ByVal currentPosition As Integer = 0, Optional ByVal currentAddress As Integer = 0) As Boolean

        _isErased = True

        ' The record is assumed erased until a byte other than 0xFF is found among its 8 bytes.
        For i = 0 To EXE_RECORD_SIZE - 1
            If deviceData.ReadByte(currentPosition + i) <> 255 Then
                _isErased = False
                Exit For
            End If
        Next

        If Not _isErased Then
            deviceData.Read(_blockNumber, currentPosition)
            deviceData.Read(_strategy, currentPosition + 2)
            deviceData.Read(_initials, currentPosition + 4, 4)
        End If

        ' Always returns True; erasure is reported through IsErased.
        Return True
    End Function

End Class
