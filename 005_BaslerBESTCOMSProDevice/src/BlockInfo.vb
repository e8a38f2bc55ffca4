' Decodes a block-info record: a type byte, an Int16 block number at offset 1, an Int16 record
' size at offset 3, then a description of that length starting at offset 5. IsValid checks the
' type byte, Parse builds the object at a device address, and StructureSize tells the caller how
' far to step to the next record.
Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

Friend Class BlockInfo
    Private _address As uint32
    Private _recordSize As int16
    Private _blockNumber As int16
    Private _description As String
    Private _structureSize As Integer

    Public Sub New()

    End Sub

    Public Shared Function IsValid(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean
        Dim bReturn As Boolean = False

        ' Compares the whole byte for equality with 8, unlike the bitwise flag tests used for
        ' connection records, so any extra bit makes the record invalid.
        If deviceData.ReadByte(currentPosition) = UserAreaConstants.UserAreaType.BlockInfo Then
            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Always returns an object; a read failure surfaces as an exception from ParseList rather than
    ''' Nothing.
    ''' </summary>
    Public Shared Function Parse(deviceData As DeviceReadData, currentAddress As UInt32, Optional currentPosition As Integer = 0) As BlockInfo
        Dim result As New BlockInfo With{._address = currentAddress}
        result.ParseList(deviceData, currentPosition)
        Return result
    End Function

    Private Sub ParseList(deviceData As DeviceReadData, Optional currentPosition As Integer = 0)
        Dim currentOffset As Integer = 0
        Try
            'pull out the block number 
            currentOffset += 1
            deviceData.Read(_blockNumber, currentPosition + currentOffset)

            currentOffset += 2
            deviceData.Read(_recordSize, currentPosition + currentOffset)

            currentOffset += 2
            ' The record size read just before is passed as the description length, so the
            ' description fills the rest of the record.
            deviceData.Read(_description, currentPosition + currentOffset, _recordSize)

        Catch ex As Exception
            ' The localized message replaces the original exception, which is not attached.
            Throw New Exception(MLString.ml_string(55, "Error parsing Block Info"))
        Finally
            ' Five header bytes precede the description: a record size of 20 gives a structure
            ' size of 25. This runs even when a read fails, using whatever record size was read by
            ' then.
            _structureSize = _recordSize + 5
        End Try
    End Sub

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

    Public ReadOnly Property Description As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property StructureSize As Integer
        Get
            Return _structureSize
        End Get
    End Property

    Public ReadOnly Property TableAddress As UInt32
        Get
            Return _address
        End Get
    End Property
End Class
