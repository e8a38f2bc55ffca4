Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Arguments for firmware managing. Package files are added in pairs and removed together with
''' Clear.
''' </summary>
Public Interface IFirmwareManagerEventArgs

#Region "Properties"

    ''' <summary>
    ''' Gets whether or not multiple firmware files can be selected
    ''' </summary>
    ReadOnly Property AllowMultipleFirmwareFileSelection As Boolean
    ''' <summary>
    ''' Gets the application.
    ''' </summary>
    ReadOnly Property App As IApplication
    ''' <summary>
    ''' Gets the product name.
    ''' </summary>
    ReadOnly Property ProductName As String
    ''' <summary>
    ''' Gets the data packet metadata
    ''' </summary>
    ReadOnly Property MetaData As BasePackageController.PackageMetadata
    ''' <summary>
    ''' Gets the actual firmware area (used by FOT).
    ''' </summary>
    ReadOnly Property PackageFile As BasePackageController.PackageFile
    ''' <summary>
    ''' Gets or Sets the buffer size being used to send the firmware in pieces.
    ''' </summary>
    Property PacketSize As Integer

#End Region

#Region "Methods"

    ''' <param name="metaData">the metadata portion of the firmware file</param>
    ''' <param name="packageFile">the firmware portion of the firmware file</param>
    Sub AddPackageFile(metaData As BasePackageController.PackageMetadata, packageFile As BasePackageController.PackageFile)
    ''' <summary>
    ''' Drops the package files that were added. The other properties are left as they are.
    ''' </summary>
    Sub Clear()

#End Region

End Interface
