Imports System.Drawing
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' An 8-byte record: a type byte, a zero byte, a Short block number at offset 2, and UShort X and Y
''' at offsets 4 and 6.
''' </summary>
Class BlockPosition
    ''' <summary>
    ''' Contains information regarding block type, fillcolor, nc state, and visibility
    ''' |2 bits|1 bit          | 1 bit    | 2 bits             | 1 bit       | 5 bits  | 1 bit      | 3 bit    |1 bit    |
    ''' | zero | invisible nc | disabled | net metering color | grey region | facets  | fill color | reserved | blk vis |
    ''' </summary>
    Private _userAreaType As Byte
    Private _blockNumber As Short
    Private _xCoord As UShort
    Private _yCoord As UShort
    Private _tableAddress As UInteger

    Public Shared Function Isvalid(deviceData As DeviceReadData, Optional currentPosition As Integer = 0) As Boolean
        Dim result = False
        Dim userAreaType As Byte
        deviceData.Read(userAreaType, currentPosition)
        Dim bytePadding As Byte
        deviceData.Read(bytePadding, currentPosition + 1)

        If (userAreaType And UserAreaConstants.UserAreaType.BlockPosition) <> 0 AndAlso bytePadding = 0 Then
            Dim x, y As UShort
            deviceData.Read(x, currentPosition + 4)
            deviceData.Read(y, currentPosition + 6)
            ' Bit 0 must be set and mask &HEE must be clear, so only bits 0 and 4 may be set: &H11
            ' passes and &H13 fails. A coordinate of &HFFFF rejects the record.
            If (userAreaType And UserAreaConstants.UserAreaType.BlockPosition) <> 0 AndAlso bytePadding = 0 AndAlso (userAreaType And UserAreaConstants.USER_AREA_BLOCKPOS_INVALID_BITS) = 0 AndAlso x <> UShort.MaxValue AndAlso y <> UShort.MaxValue Then
                result = True
            End If
        End If
        Return result
    End Function

    Public Function IsVisible() As Boolean
        ' Bit 4 (16) is the only flag bit, other than bit 0, that Isvalid allows.
        Return (Me.Flags And UserAreaConstants.USER_AREA_VISIBLE) <> 0
    End Function

    Public Sub Parse(deviceData As DeviceReadData, Optional currentPosition As Integer = 0, Optional currentAddress As UInteger = 0)
        Me._tableAddress = currentAddress

        deviceData.Read(Me._userAreaType, currentPosition)
        deviceData.Read(Me._blockNumber, currentPosition + 2)
        deviceData.Read(Me._xCoord, currentPosition + 4)
        deviceData.Read(Me._yCoord, currentPosition + 6)
    End Sub
    ''' <summary>
    ''' flags associated with this block
    ''' </summary>
    Public ReadOnly Property Flags() As Byte
        Get
            Return Me._userAreaType
        End Get
    End Property

    ''' <summary>
    ''' number of the block
    ''' </summary>
    Public ReadOnly Property BlockNumber() As Short
        Get
            Return Me._blockNumber
        End Get
    End Property

    ''' <summary>
    ''' coordinates of the block
    ''' </summary>
    Public ReadOnly Property Coordinate() As Point
        Get
            ' Stored coordinates are scaled by 9, e.g. (10, 20) becomes (90, 180). The largest
            ' accepted value, 65534 * 9, still fits in an Integer.
            Return New Point(Me._xCoord * 9, Me._yCoord * 9)
        End Get
    End Property

    ''' <summary>
    ''' table's physical address
    ''' </summary>
    Public ReadOnly Property TableAddress() As UInteger
        Get
            Return Me._tableAddress
        End Get
    End Property

End Class
