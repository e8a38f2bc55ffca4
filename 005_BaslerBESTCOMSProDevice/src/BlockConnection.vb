' Decodes one connection record of the diagram user area from device memory: an input connection
' carrying line points, or an output record, selected by bits of its leading flag byte. IsValid
' tests a position without building anything. Parse decodes from that position, taking the device
' address of the same byte so each decoded point can be mapped back to where it is stored. After
' parsing, StructureSize gives the bytes consumed so a caller can step to the next record, and
' Parse returns Nothing when the data ends before the port byte.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend Class BlockConnection
    Private _address As UInt32
    ''' <summary>
    ''' First entry is the record's own address, then one address per kept point, so it always holds
    ''' one more entry than _points after a successful parse.
    ''' </summary>
    Private _addressList As New List(Of uint32)
    Private _flags As Byte
    Private _blockNumber As Int16
    Private _portNumber As Byte
    Private _engineeringUnits As EngineerUnits
    ''' <summary>
    ''' Index of the line segment a single inserted point belongs to, or -1 when the record carries
    ''' a point count instead.
    ''' </summary>
    Private _lineSegment As SByte
    Private _numberPoints As Byte
    Private _points As New List(Of Point)
    Private _structureSize As Integer = 0

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockConnection") 'class level

    Public Sub New()
    End Sub

    ''' <summary>
    ''' An input record (bit 2) is valid only if bit 0 is clear and the byte after the flags is
    ''' zero. An output record (bit 4) is valid only if none of bits &amp;H4B are set. A flag byte
    ''' with neither bit is invalid; input is tested first, so a byte with both bits is judged as
    ''' input.
    ''' </summary>
    Public Shared Function IsValid(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean

        Dim bIsValid As Boolean = False
        Dim nFlags As Byte = deviceData.ReadByte(currentPosition)

        If (nFlags And UserAreaConstants.UserAreaType.InputConnection) > 0 Then
            If ((nFlags And UserAreaConstants.USER_AREA_INPUT_INVALID_BITS) = 0) AndAlso (deviceData.ReadByte(currentPosition + 1) = 0) Then
                bIsValid = True
            End If
        ElseIf (nFlags And UserAreaConstants.UserAreaType.OutputUnits) > 0 Then
            ' An output record must have none of these bits set.
            If (nFlags And UserAreaConstants.USER_AREA_OUTPUT_INVALID_BITS) = 0 Then
                bIsValid = True
            End If
        End If

        Return bIsValid
    End Function

    Public Shared Function Parse(deviceData As DeviceReadData, currentAddress As UInt32, Optional currentPosition As Integer = 0, Optional blockNumber As Int16 = -1) As BlockConnection
        Dim result As New BlockConnection
        ' The default of -1 and zero both leave the block number at 0 unless the record itself
        ' carries one.
        If blockNumber > 0 Then
            result._blockNumber = blockNumber
        End If

        ' ParseList returns False only when the record is cut off before the port byte; exceptions
        ' propagate wrapped instead.
        If result.ParseList(deviceData, currentAddress, currentPosition) Then
            Return result
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Parse the binary data and populate the values
    ''' </summary>
    Private Function ParseList(deviceData As DeviceReadData, currentAddress As UInt32, Optional currentPosition As Integer = 0) As Boolean
        Dim currentOffset As Integer = 0
        Try
            _address = currentAddress
            Dim deviceDataCount As Integer = deviceData.Count

            currentOffset = 0
            _addressList.Clear()

            deviceData.Read(_flags, currentPosition)
            currentOffset += 1

            ' Input records have a second byte after the flags, which IsValid requires to be zero;
            ' it is skipped here.
            If IsInput() Then
                currentOffset += 1
            End If

            If IncludesBlockNumber() Then
                ' Needs at least three bytes left: the two-byte number plus the port byte. If
                ' fewer remain, the number is not read and the offset is not advanced, so the port
                ' byte is read where the number would have started.
                If ((currentPosition + currentOffset) + 2) < deviceDataCount Then
                    deviceData.Read(_blockNumber, currentPosition + currentOffset)
                    currentOffset += 2
                End If
            End If

            ' The record ends before its port byte, so parsing stops; the Finally block still
            ' records the bytes consumed so far.
            If (currentPosition + currentOffset) >= deviceDataCount Then
                Return False
            End If

            ' The record's own address is added before any points, keeping it at index 0 of
            ' PointAddresses.
            _addressList.Add(currentAddress)
            deviceData.Read(_portNumber, currentPosition + currentOffset)
            currentOffset += 1


            ' Units are decoded in place at the next byte and their own size decides how far the
            ' offset moves.
            If HasUnits() Then
                Units.Parse(deviceData, currentAddress + CUInt(currentOffset), currentPosition + currentOffset)
                currentOffset += Units.StructureSize
            End If


            If IsInput() Then

                ' With the single-point flag (&H40) the byte is a segment index and exactly one
                ' point follows; otherwise the byte is the number of points.
                If IsInsertedPoint() Then
                    deviceData.Read(_lineSegment, currentPosition + currentOffset)
                    _numberPoints = 1
                Else
                    deviceData.Read(_numberPoints, currentPosition + currentOffset)
                    _lineSegment = -1
                End If

                currentOffset += 1

                For i As Integer = 0 To NumberPoints - 1
                    ' Stops early when fewer than four bytes remain for a point, so a truncated
                    ' list yields fewer points without an error.
                    If (currentPosition + currentOffset + 4) > deviceDataCount Then
                        Exit For
                    End If

                    Dim diagramCoord As New Point
                    diagramCoord.X = deviceData.ReadUInt16(currentPosition + currentOffset)
                    diagramCoord.Y = deviceData.ReadUInt16(currentPosition + currentOffset + 2)

                    ' A coordinate of &HFFFF in either axis marks an empty slot and is skipped.
                    ' Others are scaled from grid units to drawing units: stored (10, 4) becomes
                    ' (90, 36) with grid spacing 9.
                    If (diagramCoord.X <> &HFFFF) AndAlso (diagramCoord.Y <> &HFFFF) Then
                        diagramCoord.X *= UserAreaConstants.DEFAULT_GRID_SPACING
                        diagramCoord.Y *= UserAreaConstants.DEFAULT_GRID_SPACING
                        _points.Add(diagramCoord)
                        _addressList.Add(currentAddress + CUInt(currentOffset))
                    End If
                    ' The offset moves four bytes per slot whether or not the point was kept.
                    currentOffset += 4
                Next
            End If

        Catch ex As Exception
            Throw New Exception(MLString.ml_string(56, "Error parsing Block Connection"), ex)
        Finally
            ' Example: an input record with flags &H82 (block number, no units) and two points
            ' consumes 1 + 1 + 2 + 1 + 1 + 8 = 14 bytes.
            _structureSize = currentOffset
        End Try

        Return True
    End Function

    Public Function HasUnits() As Boolean
        Return (Flags And UserAreaConstants.USER_AREA_UNITS) <> 0
    End Function

    Public Function IncludesBlockNumber() As Boolean
        Return (Flags And UserAreaConstants.USER_AREA_BLOCKNUM) <> 0
    End Function

    Public Function IsInput() As Boolean
        Return (Flags And UserAreaConstants.UserAreaType.InputConnection) <> 0
    End Function

    Public Function IsOutput() As Boolean
        Return (Flags And UserAreaConstants.UserAreaType.OutputUnits) <> 0
    End Function

    Public Function IsInsertedPoint() As Boolean
        Return (Flags And UserAreaConstants.USER_AREA_SINGLE_POINT) <> 0
    End Function

    Public Function IsVisible() As Boolean
        Return (Flags And UserAreaConstants.USER_AREA_VISIBLE) <> 0
    End Function

    Public ReadOnly Property BlockNumber As Int16
        Get
            Return _blockNumber
        End Get
    End Property

    Public ReadOnly Property Flags As Byte
        Get
            Return _flags
        End Get
    End Property

    Public ReadOnly Property LineSegment As SByte
        Get
            Return _lineSegment
        End Get
    End Property

    Public ReadOnly Property NumberPoints As Byte
        Get
            Return _numberPoints
        End Get
    End Property

    Public ReadOnly Property PointAddresses As IEnumerable(Of UInt32)
        Get
            Return _addressList
        End Get
    End Property

    Public ReadOnly Property Points As IEnumerable(Of Point)
        Get
            Return _points
        End Get
    End Property

    Public ReadOnly Property PortNumber As Byte
        Get
            Return _portNumber
        End Get
    End Property

    Public ReadOnly Property StructureAddress As UInt32
        Get
            Return _address
        End Get
    End Property

    Public ReadOnly Property StructureSize As Integer
        Get
            Return _structureSize
        End Get
    End Property

    ''' <summary>
    ''' Created on first access, so the units are parsed into this instance during ParseList and a
    ''' record without units still returns an empty object.
    ''' </summary>
    Public ReadOnly Property Units As EngineerUnits
        Get
            If _engineeringUnits Is Nothing Then
                _engineeringUnits = New EngineerUnits
            End If
            Return _engineeringUnits
        End Get
    End Property
End Class
