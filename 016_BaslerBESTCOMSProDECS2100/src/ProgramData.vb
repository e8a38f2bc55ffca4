' Gives the host shell, through IProgramData, this device program's fixed identity and settings:
' device names, namespaces, database and data file names, and compatibility counters. Most members
' return constants. A few settable flags hold mode state that the host can change while the
' program runs. Edit and test mode start on, while developer and emulation mode start off.
Imports Basler.BESTCOMSPro.Communications
''' <summary>
''' Supplies the operational parameters of this device program.
''' </summary>
Public NotInheritable Class ProgramData
   Implements Basler.BESTCOMSPro.MainLibrary.IProgramData

   Public Sub New()
      MyBase.New()
   End Sub

   Friend Property InternalVersion() As Integer = 1 Implements MainLibrary.IProgramData.InternalVersion

   ''' <summary>
   ''' This property has no initializer, so it holds Nothing until assigned, unlike UpgradeFileName,
   ''' which starts as an empty string.
   ''' </summary>
   Friend Property UpgradeDataFileVersion() As String Implements MainLibrary.IProgramData.UpgradeDataFileVersion

   Friend Property UpgradeFileExists() As Boolean = False Implements MainLibrary.IProgramData.UpgradeFileExists

   Friend Property UpgradeFileName() As String = String.Empty Implements MainLibrary.IProgramData.UpgradeFileName

   Private _DataFileInBeta As Boolean = True

   Friend Property DisplayBetaString() As Boolean = True Implements MainLibrary.IProgramData.DisplayBetaString

   Friend Property InEditMode() As Boolean = True Implements MainLibrary.IProgramData.InEditMode

   Friend Property InTestMode() As Boolean = True Implements MainLibrary.IProgramData.InTestMode

   Friend ReadOnly Property AppNamespace() As String Implements MainLibrary.IProgramData.AppNamespace
      Get
         Return APP_NAME_SPACE
      End Get
   End Property

   Friend ReadOnly Property DatabaseFileName() As String Implements MainLibrary.IProgramData.DatabaseFileName
      Get
         Return DATABASE_FILENAME
      End Get
   End Property

   ''' <summary>
   ''' Private members still implement the interface, so callers can reach them only through an
   ''' IProgramData reference.
   ''' </summary>
   Private ReadOnly Property DataFileVersion() As String Implements MainLibrary.IProgramData.DataFileVersion
      Get
         Return Basler.BESTCOMSPro.DECS_2100.DATAFILEVERSION
      End Get
   End Property

   Friend ReadOnly Property DeviceLanguageIsEnabled() As Boolean Implements MainLibrary.IProgramData.DeviceLanguageIsEnabled
      Get
         Return True
      End Get
   End Property

   Private ReadOnly Property DeviceName() As String Implements MainLibrary.IProgramData.DeviceName
      Get
         Return "DECS-2100"
      End Get
   End Property

   ''' <summary>
   ''' Fixed at False and not linked to DisplayBetaString, which is a separate settable flag that
   ''' defaults to True.
   ''' </summary>
   Private ReadOnly Property InBetaMode() As Boolean Implements MainLibrary.IProgramData.InBetaMode
      Get
         Return False
      End Get
   End Property

   ''' <summary>
   ''' PackageFileCC, ProgramCC and ShellCCVersion are each fixed at 1. ShellCCVersion matches the
   ''' value that ShellVersionCheck reports for the same device.
   ''' </summary>
   Friend ReadOnly Property PackageFileCC() As Integer Implements MainLibrary.IProgramData.PackageFileCC
      Get
         Return 1
      End Get
   End Property

   Friend ReadOnly Property ProgramCC() As Integer Implements MainLibrary.IProgramData.ProgramCC
      Get
         Return 1
      End Get
   End Property

   Friend ReadOnly Property RootNamespace() As String Implements MainLibrary.IProgramData.RootNamespace
      Get
         Return ROOT_NAME_SPACE
      End Get
   End Property

   Private ReadOnly Property ShellCCVersion As Integer Implements MainLibrary.IProgramData.ShellCCVersion
      Get
         Return 1
      End Get
   End Property

   Private _inDeveloperMode As Boolean = False

   ''' <summary>
   ''' Uses an explicit backing field instead of auto-implementation, but it is still a plain get
   ''' and set with no validation or change notification.
   ''' </summary>
   Friend Property InDeveloperMode() As Boolean Implements MainLibrary.IProgramData.InDeveloperMode
      Get
         Return _inDeveloperMode
      End Get
      Set(ByVal value As Boolean)
         _inDeveloperMode = value
      End Set
   End Property

   Private _inEmulationMode As Boolean = False

   Friend Property InEmulationMode() As Boolean Implements MainLibrary.IProgramData.InEmulationMode
      Get
         Return _inEmulationMode
      End Get
      Set(ByVal value As Boolean)
         _inEmulationMode = value
      End Set
   End Property

   ''' <summary>
   ''' Ties this program to the DECS2100 value of the communications library's ConnectionMethod.
   ''' </summary>
   Friend ReadOnly Property ConnList() As ConnectionMethod Implements MainLibrary.IProgramData.ConnList
      Get
         Return ConnectionMethod.DECS2100
      End Get
   End Property
   ''' <summary>
   ''' Returns the same text as DeviceName, so the two must be changed together if the device name
   ''' changes.
   ''' </summary>
   Private ReadOnly Property DeviceTypeName() As String Implements MainLibrary.IProgramData.DeviceTypeName
      Get
         Return "DECS-2100"
      End Get
   End Property

End Class
