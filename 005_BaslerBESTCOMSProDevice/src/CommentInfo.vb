' Decodes a comment record from device memory: a fixed 12-byte header followed by the comment
' text. The header holds a type word, the block number, X and Y coordinates, the total record size
' and the text length, each as a 16-bit value. Isvalid checks the type word, and the shared Parse
' builds an instance at a device address by delegating to the instance Parse.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

Friend Class CommentInfo
    Private Const NON_DESCRIPTION_BYTES As Integer = 12

    Private _userAreaType As Int16
    Private _blockNumber As Int16
    Private _xCoord As UInt16
    Private _yCoord As UInt16
    Private _recordSize As Int16
    Private _text As String
    Private _tableAddress As UInt32

    ''' <summary>
    ''' Rounds the size up to an even number of bytes; with the fixed value 526, already even, the
    ''' result is 526.
    ''' </summary>
    Public Shared Function GetMaxRecordSize() As Integer
        Dim nReturn As Integer = 526

        'ensure that the comment size is even
        If (nReturn Mod 2) <> 0 Then
            nReturn += 1
        End If
        Return nReturn
    End Function

    ''' <summary>
    ''' A record is a comment only when its first 16-bit value is exactly 1.
    ''' </summary>
    Public Shared Function Isvalid(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean
        Return deviceData.ReadInt16(currentPosition, False) = 1
    End Function

    Public Shared Function Parse(deviceData As DeviceReadData, currentAddress As UInt32, Optional currentPosition As Integer = 0) As CommentInfo
        Dim result As New CommentInfo
        result.Parse(deviceData, currentPosition, currentAddress)
        Return result
    End Function

    ''' <summary>
    ''' Header offsets: type 0, block number 2, X 4, Y 6, record size 8, text length 10, text from
    ''' 12.
    ''' </summary>
    Public Sub Parse(deviceData As DeviceReadData, Optional currentPosition As Integer = 0, Optional currentAddress As UInt32 = 0)
        _tableAddress = currentAddress
        _userAreaType = deviceData.ReadInt16(currentPosition, False)
        deviceData.Read(_blockNumber, currentPosition + 2) 'block number
        deviceData.Read(_xCoord, currentPosition + 4) 'x coordinate
        deviceData.Read(_yCoord, currentPosition + 6) 'y coordinate
        deviceData.Read(_recordSize, currentPosition + 8) 'get the total size of the block
        Dim descriptionLength As Int16
        deviceData.Read(descriptionLength, currentPosition + 10) 'description length
        ' The text length comes from its own header field, not from the record size, so the two
        ' can differ.
        deviceData.Read(_text, currentPosition + NON_DESCRIPTION_BYTES, descriptionLength) 'description
    End Sub

    Public ReadOnly Property Flags As Int16
        Get
            Return _userAreaType
        End Get
    End Property

    Public ReadOnly Property Id As Int16
        Get
            Return _blockNumber
        End Get
    End Property

    ''' <summary>
    ''' Coordinates are returned as stored, with no grid-spacing scaling, and a new Point is built
    ''' on each call.
    ''' </summary>
    Public ReadOnly Property Coordinate As Point
        Get
            Return New Point(_xCoord, _yCoord)
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property RecordSize As Integer
        Get
            Return _recordSize
        End Get
    End Property

    Public ReadOnly Property TableAddress As UInt32
        Get
            Return _tableAddress
        End Get
    End Property
End Class
