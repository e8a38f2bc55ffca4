Option Strict On
Option Explicit On

Friend Module UserAreaConstants

    ''' <summary>
    ''' Type bits held in the first byte of each user-area record, which the IsValid checks compare
    ''' against.
    ''' </summary>
    Public Enum UserAreaType As Byte
        BlockPosition = 1
        InputConnection = 2
        OutputUnits = 4
        BlockInfo = 8
        InputInfo = 16 '0x10
        OutputInfo = 32 '0x20
    End Enum

    ''' <summary>
    ''' These flags share a byte with UserAreaType. &amp;H10 equals InputInfo and &amp;H20 equals
    ''' OutputInfo, so a bit's meaning depends on the record type.
    ''' </summary>
    Public Const USER_AREA_VISIBLE As Byte = &H10    'visibility flag
    Public Const USER_AREA_UNITS As Byte = &H20    'flag that tells user section to look for units
    Public Const USER_AREA_SINGLE_POINT As Byte = &H40    'inserted point, as opposed to inserted line segment
    Public Const USER_AREA_BLOCKNUM As Byte = &H80    'flag that tells user section that the block was renumbered

    Public Const USER_AREA_BLOCKPOS_INVALID_BITS As Integer = &HEE     'invalid flags
    Public Const USER_AREA_INPUT_INVALID_BITS As Integer = &H1       'invalid input flags 
    ''' <summary>
    ''' The same value is written as the literal &amp;H4B in BlockConnection.IsValid.
    ''' </summary>
    Public Const USER_AREA_OUTPUT_INVALID_BITS As Integer = &H4B     'invalid output flags

    Public Const BLOCKPOS_RECORD_SIZE As Integer = &H8     'num bytes of the BlockPos user record
    Public Const DIAGRAM_SIZE_RECORD_SIZE As Integer = &H8     'num bytes of the diagram size user record
    Public Const USER_STORED_POINT_SIZE As Integer = &H4     'num bytes for each stored point

    Public Const DEFAULT_DRAWVIEW_WIDTH As Integer = 1000
    Public Const MAX_DRAWVIEW_WIDTH As Integer = 32 * 1000
    Public Const DEFAULT_DRAWVIEW_HEIGHT As Integer = 1000
    Public Const MAX_DRAWVIEW_HEIGHT As Integer = 32 * 1000

    ''' <summary>
    ''' Stored point coordinates are multiplied by this value, so grid position 4 becomes 36.
    ''' </summary>
    Public Const DEFAULT_GRID_SPACING As Integer = 9

    Public Const MAX_COMMENT_LENGTH As Integer = 256

End Module
