' Holds program-wide settings for the host. Version and upgrade-file data, the beta-string flag
' and the edit, test, developer and emulation mode flags can be read and written. Data-file
' version, device name, database file, beta mode, CC numbers, namespaces, the device-language
' flag, ConnList and device type name are read-only.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

Public Interface IProgramData

    Property InternalVersion() As Integer
    Property UpgradeDataFileVersion() As String
    Property UpgradeFileExists() As Boolean
    Property UpgradeFileName() As String
    Property DisplayBetaString() As Boolean
    Property InEditMode() As Boolean
    Property InTestMode() As Boolean
    Property InDeveloperMode() As Boolean
    Property InEmulationMode() As Boolean
    ReadOnly Property DataFileVersion() As String
    ReadOnly Property DeviceName() As String
    ReadOnly Property DatabaseFileName() As String

    ReadOnly Property InBetaMode() As Boolean
    ReadOnly Property PackageFileCC() As Integer
    ReadOnly Property ProgramCC() As Integer

    ReadOnly Property ShellCCVersion() As Integer
    ReadOnly Property AppNamespace() As String
    ReadOnly Property RootNamespace() As String

    ReadOnly Property DeviceLanguageIsEnabled() As Boolean

    ReadOnly Property ConnList() As ConnectionMethod

    ReadOnly Property DeviceTypeName() As String

End Interface
