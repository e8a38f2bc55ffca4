Friend Module Globals

    ''' <summary>
    ''' All bits set marks an address that is not in use.
    ''' </summary>
    Public Const INVALID_ADDRESS As UInt32 = &HFFFFFFFFUI

    ''' <summary>
    ''' Matches the &amp;HFFFF coordinate that BlockConnection skips when reading points.
    ''' </summary>
    Public Const INVALID_GRID_COORDINATE As UInt32 = &HFFFFUI

    ''' <summary>
    ''' maximum size of the string representation of engineering units in the firmware
    ''' the string terminator makes it have a length of 5
    ''' </summary>
    Public Const ENG_UNITS_STRING_SIZE As Integer = 5

    '' Strings that are used by both the legacy config file and device info classes
    Public Const IDS_FILE_CONFIGURATION As String = "File Configuration"
    Public Const IDS_FLASH_CONFIGURATION As String = "Flash Configuration"
    Public Const IDS_RAM_CONFIGURATION As String = "RAM Configuration"


End Module
