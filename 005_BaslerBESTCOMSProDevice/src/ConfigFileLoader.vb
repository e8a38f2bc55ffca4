Imports System.Windows.Forms
Imports System.IO

Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Loads a config file from a standardized location
''' </summary>
Friend Class ConfigFileLoader
#Region "Member Data"
   ''' <summary>
   ''' Within each folder .bpf is tried before .ccf, so a .bpf wins when both exist.
   ''' </summary>
   Private Const DEFAULT_EXTENSION As String = ".bpf"
   Private Const LEGACY_EXTENSION As String = ".ccf"
   Private ReadOnly _owner As ContainerControl
   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ConfigFileLoader")
#End Region

   ''' <summary>
   ''' Creates a config file loader that assumes the specified container control is the active control
   ''' </summary>
   ''' <param name="owner">The control that is active when invoking any of the class methods</param>
   Public Sub New(ByVal owner As ContainerControl)
      _owner = owner
   End Sub

   ''' <summary>
   ''' Hides the public constructor
   ''' </summary>
   Private Sub New()
   End Sub

   ''' <summary>
   ''' Loads a standard config file when the associated product type is indicated and the default file location is correct
   ''' </summary>
   ''' <param name="device">The Product Model along with the Product Type are evaluated to determine the file to load</param>
   ''' <returns>True when a config file is read</returns>
   ''' <remarks>This method ensures the logic behind loading a config file from PBAPI2/BESTCOMSPro/CreateBatchFiles stays consistent</remarks>
   Public Function LoadConfigFile(ByVal device As IDevice) As Boolean
      Using log.VerboseCall
         Dim retVal As Boolean = False

         ' With no PRB1 name the result is False and no folder is searched.
         If String.IsNullOrWhiteSpace(device.ConfigName(ConfigType.PRB1)) = False Then
            ' Folders are tried in their configured order and the first match wins. Blank or
            ' missing folders are skipped.
            For Each ConfigFolder In UserSettings.Get.Core.ConfigFilePaths.Items
               If String.IsNullOrWhiteSpace(ConfigFolder) = False AndAlso IO.Directory.Exists(ConfigFolder) Then
                  Dim valid_extensions() As String = New String() {DEFAULT_EXTENSION, LEGACY_EXTENSION}
                  For Each valid_extension In valid_extensions
                     Dim FullPath As String = Path.Combine(ConfigFolder, device.ConfigName(ConfigType.PRB1) & valid_extension)
                     log.VerboseFormat("Checking {0}", FullPath)
                     If File.Exists(FullPath) Then
                        ' This constructor leaves saveLegacyFormat False, so it sets
                        ' IsLegacyFormat to False on the device info before the read.
                        Using cfile As New ConfigFile(device)
                           Using fs As FileStream = File.Open(FullPath, System.IO.FileMode.Open, FileAccess.Read, FileShare.Read)
                              ' The read fills the device info as it goes. If it throws, for
                              ' example with VersionException, the device may be left partly
                              ' loaded and the exception reaches the caller.
                              cfile.Serialize(New Archive(fs, ArchiveOp.load))
                              fs.Close()
                              retVal = True
                              ' This leaves only the extension loop. The check below stops the
                              ' folder loop.
                              Exit For 'if a valid file was loaded, do not try to load the same config file in another folder
                           End Using
                        End Using
                     End If
                  Next
                  If retVal Then
                     Exit For
                  End If
               End If
            Next
         End If

         Return retVal
      End Using
   End Function
End Class
