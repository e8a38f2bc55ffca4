''' <summary>
''' The fixed names and versions of this device program that ProgramData and ShellVersionCheck report.
''' </summary>
Public Module ProgramConstants

    'version information for BESTCOMSPLUS
    Public Const DATAFILEVERSION As String = "VER=1"

    Public Const PROGRAMVERSION As Integer = 1

    Public Const PACKAGEFILEVERSION As Integer = 1

    Public Const SHELL_VERSION As Integer = 1

    Public Const DEVICE_NAME As String = "BCM-2"

    Public Const DATABASE_FILENAME As String = "BCM-2.dat"

    ''' <summary>
    ''' The assembly that holds this program's controllers and views.
    ''' </summary>
    Public Const APP_NAME_SPACE As String = "Basler.BESTCOMSPro.BCM2"

    ''' <summary>
    ''' The Namespace declared in these files.
    ''' </summary>
    Public Const ROOT_NAME_SPACE As String = "Basler.BESTCOMSPro.BCM2"

End Module
