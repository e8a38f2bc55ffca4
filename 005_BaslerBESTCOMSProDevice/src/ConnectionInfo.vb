Option Strict On
Option Explicit On

Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Label record for a block port, either input info (type 16) or output info (type 32).
''' </summary>
Friend Class ConnectionInfo
    ''' <summary>
    ''' Holds the currentAddress passed to Parse and is returned unchanged by TableAddress; it is
    ''' not read from the record bytes, and it stays 0 until ParseList runs.
    ''' </summary>
    Private _address As UInt32 = 0
    Private _flags As Byte
    Private _recordSize As Int16
    Private _blockNumber As Int16
    Private _portNumber As Byte
    Private _symbolType As DisplaySymbolType
    Private _description As String

    ''' <summary>
    ''' Compares the whole byte at currentPosition with the InputInfo type code, so it returns False
    ''' if any other bit is also set; IsInputInfo instead tests only that bit.
    ''' </summary>
    Public Shared Function IsValidInputInfo(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean
        Dim bReturn As Boolean = False
        If deviceData.ReadByte(currentPosition) = UserAreaConstants.UserAreaType.InputInfo Then
            bReturn = True
        End If
        Return bReturn
    End Function

    Public Shared Function IsValidOutputInfo(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean
        Dim bReturn As Boolean = False
        If deviceData.ReadByte(currentPosition) = UserAreaConstants.UserAreaType.OutputInfo Then
            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Parse, ParseList and the two IsValid checks all read the flags byte at currentPosition, so a
    ''' caller can check the record kind before parsing at the same position.
    ''' </summary>
    Public Shared Function Parse(deviceData As DeviceReadData, currentPosition As Integer, currentAddress As UInt32) As ConnectionInfo
        Dim result As New ConnectionInfo
        result.ParseList(deviceData, currentPosition, currentAddress)
        Return result
    End Function

    Public Function IsInputInfo() As Boolean
        ' Tests a single bit of the flags byte, so a record with both the input and output bits
        ' set passes both IsInputInfo and IsOutputInfo.
        Return (_flags And UserAreaConstants.UserAreaType.InputInfo) <> 0
    End Function

    Public Function IsOutputInfo() As Boolean
        Return (_flags And UserAreaConstants.UserAreaType.OutputInfo) <> 0
    End Function

    ''' <summary>
    ''' Layout: flags (1), block number (2), port (1), description length (2), symbol type (1), then
    ''' the description.
    ''' </summary>
    Private Sub ParseList(deviceData As DeviceReadData, currentPosition As Integer, currentAddress As UInt32)
        _address = currentAddress
        ' Each field is read at currentPosition plus this running offset; for example, with
        ' currentPosition 100 the block number is at 101–102, the port at 103, the length at
        ' 104–105, the symbol type at 106, and the text starts at 107.
        Dim currentOffset As Integer = 0
        Dim descriptionCount As Int16
        Try
            'Flags
            deviceData.Read(_flags, currentPosition)
            currentOffset += 1

            'BlockNumber
            deviceData.Read(_blockNumber, currentPosition + currentOffset)
            currentOffset += 2

            'Port number
            deviceData.Read(_portNumber, currentPosition + currentOffset)
            currentOffset += 1

            'Description Length
            deviceData.Read(descriptionCount, currentPosition + currentOffset)
            currentOffset += 2

            'Symbol Type
            _symbolType = CType(deviceData.ReadByte(currentPosition + currentOffset), DisplaySymbolType)
            currentOffset += 1

            'Description
            deviceData.Read(_description, currentPosition + currentOffset, descriptionCount - 1)

            ' This is the 7 header bytes plus the count - 1 text bytes, so a length of 10 gives
            ' 16.
            _recordSize = CShort(descriptionCount + 6)

        Catch ex As Exception
            ' Any read failure, such as a position past the end of the data, is rethrown with the
            ' original exception as InnerException, so Parse never returns a half-filled object.
            Throw New Exception(MLString.ml_string(57, "Error parsing Connection Info"), ex)
        End Try
    End Sub
    ''' <summary>
    ''' Widens the stored Int16 to Integer and stays 0 until ParseList succeeds.
    ''' </summary>
    Public ReadOnly Property RecordSize As Integer
        Get
            Return _recordSize
        End Get
    End Property

    Public ReadOnly Property BlockNumber As Int16
        Get
            Return _blockNumber
        End Get
    End Property

    Public ReadOnly Property PortNumber As Byte
        Get
            Return _portNumber
        End Get
    End Property

    Public ReadOnly Property SymbolType As DisplaySymbolType
        Get
            Return _symbolType
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property TableAddress As UInt32
        Get
            Return _address
        End Get
    End Property
End Class
