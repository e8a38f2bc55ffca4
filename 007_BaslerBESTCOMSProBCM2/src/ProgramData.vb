Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' ProgramData class that contains global data for the Basler.BESTCOMSPro.BCM project.
''' </summary>
Public NotInheritable Class ProgramData : Implements IProgramData

    ''' <summary>
    ''' Gets the application name space.
    ''' </summary>
    Friend ReadOnly Property AppNamespace() As String Implements IProgramData.AppNamespace
        Get
            Return APP_NAME_SPACE
        End Get
    End Property


    ''' <summary>
    ''' Name of the database file.
    ''' </summary>
    Friend ReadOnly Property DatabaseFileName() As String Implements IProgramData.DatabaseFileName
        Get
            Return DATABASE_FILENAME
        End Get
    End Property


    ''' <summary>
    ''' The data file version of this project.
    ''' </summary>
    ReadOnly Property DataFileVersionText As String Implements IProgramData.DataFileVersion
        Get
            ' Callers going through IProgramData reach this value under the name
            ' DataFileVersion.
            Return DATAFILEVERSION
        End Get
    End Property


    ''' <summary>
    ''' Set to true if this device supports more than one language for the Human Machine Interface.
    ''' </summary>
    Friend ReadOnly Property DeviceLanguageIsEnabled() As Boolean Implements IProgramData.DeviceLanguageIsEnabled
        Get
            ' Constant True with no setter, so nothing can switch it off at run time.
            Return True
        End Get
    End Property


    ''' <summary>
    ''' The name of this device.
    ''' </summary>
    ReadOnly Property DeviceName() As String Implements IProgramData.DeviceName
        Get
            Return DEVICE_NAME
        End Get
    End Property


    ''' <summary>
    ''' InBetaMode must always be set to false for a release build version.
    ''' </summary>
    ReadOnly Property InBetaMode As Boolean Implements IProgramData.InBetaMode
        Get
            ' Fixed at False with no setter, so beta mode can only be turned on by changing
            ' this line.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The package file version for this project.
    ''' </summary>
    Friend ReadOnly Property PackageFileCC() As Integer Implements IProgramData.PackageFileCC
        Get
            Return PACKAGEFILEVERSION
        End Get
    End Property


    ''' <summary>
    ''' The ProgramData version for this project.
    ''' </summary>
    Friend ReadOnly Property ProgramCC() As Integer Implements IProgramData.ProgramCC
        Get
            Return PROGRAMVERSION
        End Get
    End Property


    ''' <summary>
    ''' Gets the root namespace of this project.
    ''' </summary>
    Friend ReadOnly Property RootNamespace() As String Implements IProgramData.RootNamespace
        Get
            Return ROOT_NAME_SPACE
        End Get
    End Property


    ''' <summary>
    ''' The shell version allowed for this project. Stored in the package file.
    ''' </summary>
    ReadOnly Property ShellCCVersion As Integer Implements IProgramData.ShellCCVersion
        Get
            ' Reads the same SHELL_VERSION constant as ShellVersionCheck.ShellCCVersion, so
            ' the two can never report different values.
            Return SHELL_VERSION
        End Get
    End Property


    ''' <summary>
    ''' Set to True if focused/screen design mode is selected under options.
    ''' </summary>
    Friend Property InDeveloperMode() As Boolean = False Implements IProgramData.InDeveloperMode


    ''' <summary>
    ''' Set to True if Basler Hardware has been selected.
    ''' </summary>
    Friend Property InEmulationMode() As Boolean = False Implements IProgramData.InEmulationMode


    ''' <summary>
    ''' Gets or sets the version number used to control compatibility between the program and upgrade data files.
    ''' </summary>
    Friend Property InternalVersion As Integer = 1 Implements IProgramData.InternalVersion

    ''' <summary>
    ''' Gets or sets the version number that identifies the upgrade data file that was used to create the data files.
    ''' </summary>
    Friend Property UpgradeDataFileVersion As String Implements IProgramData.UpgradeDataFileVersion
    ''' <summary>
    ''' Gets or sets the program data to know if the upgrade file exists.
    ''' </summary>
    Friend Property UpgradeFileExists As Boolean = False Implements IProgramData.UpgradeFileExists
    ''' <summary>
    ''' Gets or sets the program data to have the upgrade file name.
    ''' </summary>
    Friend Property UpgradeFileName As String = String.Empty Implements IProgramData.UpgradeFileName

    ''' <summary>
    ''' Defaults to True and is not tied to InBetaMode, which is always False here.
    ''' </summary>
    Friend Property DisplayBetaString() As Boolean = True Implements IProgramData.DisplayBetaString
    ''' <summary>
    ''' Set to True if BESTCOMSPro is in Edit Mode.
    ''' </summary>
    Friend Property InEditMode() As Boolean = True Implements IProgramData.InEditMode


    ''' <summary>
    ''' Set to True if BESTCOMSPro is in Test Mode.
    ''' </summary>
    Friend Property InTestMode() As Boolean = True Implements IProgramData.InTestMode
    ''' <summary>
    ''' Gets the list of connections
    ''' </summary>
    Friend ReadOnly Property ConnList As ConnectionMethod Implements IProgramData.ConnList
        Get
            ' The three methods are joined with Or into one value, so this reports a set of
            ' supported connections rather than a single one; another method must be Or-ed in
            ' here.
            Return ConnectionMethod.EthernetSerialModem Or ConnectionMethod.DialupModem _
                                                        Or ConnectionMethod.DirectSerial
        End Get
    End Property

    Public ReadOnly Property DeviceTypeName As String Implements IProgramData.DeviceTypeName
        Get
            ' ShellVersionCheck.Name returns this same literal as a separate copy, so a rename
            ' must change both.
            Return "BCM-2"
        End Get
    End Property
End Class
