' Holds the fixed identity of the ECS-2100 plugin and a set of mode flags that can be changed at
' run time, all exposed through IProgramData. Domain reads AppNamespace and RootNamespace to build
' its namespace search list, and reads DeviceTypeName to answer DeviceName. Domain can discard its
' instance and create a new one, and any flag changed on the old instance then returns to its
' initial value here.
Option Explicit On
Option Strict On


Public NotInheritable Class ProgramData
    Implements Basler.BESTCOMSPro.MainLibrary.IProgramData


    'version information for BESTCOMSPLUS IMPORTANT!!!!
    Public Const DATA_FILE_VERSION As String = "VER=1"

    ''' <summary>
    ''' Used as the initial value of _internalVersion and returned by ProgramCC.
    ''' </summary>
    Public Const PROGRAMCCVERSION As Integer = 1 'Mandatory version

    ''' <summary>
    ''' Returned by PackageFileCC.
    ''' </summary>
    Public Const PACKAGEFILECCVERSION As Integer = 1

    ''' <summary>
    ''' Returned by ShellCCVersion.
    ''' </summary>
    Public Const SHELL_CC_VERSION As Integer = 1

    ''' <summary>
    ''' Full device name, returned by the DeviceName property of this class.
    ''' </summary>
    Public Const DEVICE_NAME As String = "ECS-2100"

    ''' <summary>
    ''' Short type name; Domain.DeviceName returns this value rather than DEVICE_NAME.
    ''' </summary>
    Public Const DEVICE_TYPE_NAME As String = "ECS"

    ''' <summary>
    ''' Returned by DatabaseFileName.
    ''' </summary>
    Public Const DATABASE_FILENAME As String = "ECS-2100.dat"

    ''' <summary>
    ''' Returned by InBetaMode, which therefore always reports False.
    ''' </summary>
    Public Const IN_BETA_MODE As Boolean = False

    'Specific to Namespace for CCTool objects
    Public Const APP_NAME_SPACE As String = "Basler.BESTCOMSPro.ECS-2100"

    ''' <summary>
    ''' Uses an underscore where APP_NAME_SPACE uses a hyphen. Domain joins the two with "|" into
    ''' the first namespace search entry.
    ''' </summary>
    Public Const ROOT_NAME_SPACE As String = "Basler.BESTCOMSPro.ECS_2100"

    Public Const DEVICE_LANGUAGE_IS_ENABLED As Boolean = True
    ''' <summary>
    ''' The plugin declares zero setting groups.
    ''' </summary>
    Public Const NUM_SETTING_GROUPS As Integer = 0

    ''' <summary>
    ''' A flag combination of the three accepted connection methods, joined with Or and returned by
    ''' ConnList.
    ''' </summary>
    Public Const CONN_LIST As Basler.BESTCOMSPro.Communications.ConnectionMethod =
        Communications.ConnectionMethod.USBDirect Or
        Communications.ConnectionMethod.Ethernet Or
        Communications.ConnectionMethod.ModemDirect

    ''' <summary>
    ''' Starts at PROGRAMCCVERSION (1), but unlike ProgramCC it can be changed through
    ''' InternalVersion.
    ''' </summary>
    Private _internalVersion As Integer = PROGRAMCCVERSION
    ''' <summary>
    ''' Nothing until something sets UpgradeDataFileVersion.
    ''' </summary>
    Private _upgradeDataFileVersion As String


    Private _upgradeFileExists As Boolean = False


    ''' <summary>
    ''' Empty until UpgradeFileName is set.
    ''' </summary>
    Private _upgradeFileName As String = String.Empty


    Private _DataFileInBeta As Boolean = True


    ''' <summary>
    ''' Starts as True on every new instance.
    ''' </summary>
    Private _displayBetaString As Boolean = True

    ''' <summary>
    ''' A new instance starts in edit mode and in test mode, and with developer and emulation modes
    ''' off.
    ''' </summary>
    Private _inEditMode As Boolean = True
    ''' <summary>
    ''' PackageController copies this flag when it is constructed, so later changes are not seen by
    ''' an existing package controller.
    ''' </summary>
    Private _inTestMode As Boolean = True
    Private _inDeveloperMode As Boolean = False
    Private _inEmulationMode As Boolean = False


    ''' <summary>
    ''' Property get/set for the InternalVersion value
    ''' </summary>
    ''' <returns>InternalVersion value</returns>
    Public Property InternalVersion() As Integer Implements MainLibrary.IProgramData.InternalVersion
        Get
            Return _internalVersion
        End Get
        Set(ByVal Value As Integer)
            _internalVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Property get/set for the UpgradeDataFileVersion value
    ''' This value signifies the last BESTCOMS database file version that this program data file can work with
    ''' </summary>
    ''' <returns>UpgradeDataFile value</returns>
    Public Property UpgradeDataFileVersion() As String Implements MainLibrary.IProgramData.UpgradeDataFileVersion
        Get
            ' Returns Nothing if the value was never set.
            Return _upgradeDataFileVersion
        End Get
        Set(ByVal Value As String)
            _upgradeDataFileVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Property get/set for the UpgradeFilesExists value
    ''' Is set to true when upgrade files are loaded into the program during startup
    ''' </summary>
    ''' <returns>UpgradeFileExists value</returns>
    Public Property UpgradeFileExists() As Boolean Implements MainLibrary.IProgramData.UpgradeFileExists
        Get
            Return _upgradeFileExists
        End Get
        Set(ByVal Value As Boolean)
            _upgradeFileExists = Value
        End Set
    End Property

    ''' <summary>
    ''' Property get/set for the UpgradeFileName value
    ''' not normally used
    ''' </summary>
    ''' <returns>UpgradeFileName value</returns>
    Public Property UpgradeFileName() As String Implements MainLibrary.IProgramData.UpgradeFileName
        Get
            Return _upgradeFileName
        End Get
        Set(ByVal Value As String)
            _upgradeFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Property for what value will be output into the database file when saved
    ''' </summary>
    Public Property DisplayBetaString() As Boolean Implements MainLibrary.IProgramData.DisplayBetaString
        Get
            Return _displayBetaString
        End Get
        Set(ByVal Value As Boolean)
            _displayBetaString = Value
        End Set
    End Property


    ''' <summary>
    ''' Property for controlling edit mode
    ''' </summary>
    Public Property InEditMode() As Boolean Implements MainLibrary.IProgramData.InEditMode
        Get
            Return _inEditMode
        End Get
        Set(ByVal Value As Boolean)
            _inEditMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Property for check test mode
    ''' </summary>
    Public Property InTestMode As Boolean Implements MainLibrary.IProgramData.InTestMode
        Get
            Return _inTestMode
        End Get
        Set(ByVal Value As Boolean)
            _inTestMode = Value
        End Set
    End Property

    Public ReadOnly Property AppNamespace() As String Implements MainLibrary.IProgramData.AppNamespace
        Get
            ' Returned unchanged; Domain places it before the root namespace in its search list.
            Return ProgramData.APP_NAME_SPACE
        End Get
    End Property

    ''' <summary>
    ''' Property that returns the file name of the associated database
    ''' </summary>
    ''' <value>The database file name.</value>
    Public ReadOnly Property DatabaseFileName() As String Implements MainLibrary.IProgramData.DatabaseFileName
        Get
            Return DATABASE_FILENAME
        End Get
    End Property

    Public ReadOnly Property DataFileVersion As String Implements MainLibrary.IProgramData.DataFileVersion
        Get
            ' Returns the fixed "VER=1" string.
            Return DATA_FILE_VERSION
        End Get
    End Property

    Public ReadOnly Property DeviceLanguageIsEnabled As Boolean Implements MainLibrary.IProgramData.DeviceLanguageIsEnabled
        Get
            Return DEVICE_LANGUAGE_IS_ENABLED
        End Get
    End Property

    Public ReadOnly Property DeviceName As String Implements MainLibrary.IProgramData.DeviceName
        Get
            Return DEVICE_NAME
        End Get
    End Property

    Public ReadOnly Property InBetaMode As Boolean Implements MainLibrary.IProgramData.InBetaMode
        Get
            ' Always False, because it reads a constant.
            Return IN_BETA_MODE
        End Get
    End Property

    Public ReadOnly Property PackageFileCC As Integer Implements MainLibrary.IProgramData.PackageFileCC
        Get
            Return PACKAGEFILECCVERSION
        End Get
    End Property

    Public ReadOnly Property ProgramCC As Integer Implements MainLibrary.IProgramData.ProgramCC
        Get
            Return PROGRAMCCVERSION
        End Get
    End Property

    Public ReadOnly Property RootNamespace As String Implements MainLibrary.IProgramData.RootNamespace
        Get
            Return ROOT_NAME_SPACE
        End Get
    End Property

    Public ReadOnly Property ShellCCVersion As Integer Implements MainLibrary.IProgramData.ShellCCVersion
        Get
            Return SHELL_CC_VERSION
        End Get
    End Property

    Public Property InDeveloperMode As Boolean Implements MainLibrary.IProgramData.InDeveloperMode
        Get
            Return _inDeveloperMode
        End Get
        Set(value As Boolean)
            _inDeveloperMode = value
        End Set
    End Property

    Public Property InEmulationMode As Boolean Implements MainLibrary.IProgramData.InEmulationMode
        Get
            Return _inEmulationMode
        End Get
        Set(value As Boolean)
            _inEmulationMode = value
        End Set
    End Property

    Public ReadOnly Property ConnList As Communications.ConnectionMethod Implements MainLibrary.IProgramData.ConnList
        Get
            ' Returns the combined connection-method flags from CONN_LIST.
            Return CONN_LIST
        End Get
    End Property

    Public ReadOnly Property DeviceTypeName As String Implements MainLibrary.IProgramData.DeviceTypeName
        Get
            ' Returns "ECS", which is also what Domain reports as its DeviceName.
            Return DEVICE_TYPE_NAME
        End Get
    End Property

End Class
