Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities


''' <summary>
''' Holds what one firmware upload needs: the chosen package, its metadata and the packet size.
''' Subclasses supply ProductName.
''' </summary>
Public MustInherit Class BaseFirmwareManagerEventArgs
    Implements IFirmwareManagerEventArgs


#Region "Member Variables"


    Private _app As IApplication

    ''' <summary>
    ''' Both package fields stay Nothing until AddPackageFile is called, and Clear sets them back to
    ''' Nothing.
    ''' </summary>
    Private _metaData As BasePackageController.PackageMetadata
    Private _packageFile As BasePackageController.PackageFile

    ''' <summary>
    ''' 240 is used unless PacketSize is set. The setter does no range check, so zero or negative
    ''' values are kept as given.
    ''' </summary>
    Private _maxPacketSize As Integer = 240

#End Region


#Region "Constructors"


    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    ''' <param name="app">the application object</param>
    Protected Sub New(ByVal app As IApplication)
        _app = app
    End Sub


#End Region


#Region " Properties "


    ''' <summary>
    ''' The application object. 
    ''' </summary>
    Public ReadOnly Property App As IApplication Implements IFirmwareManagerEventArgs.App
        Get
            Return _app
        End Get
    End Property

    ''' <summary>
    ''' Get the product name.
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property ProductName As String Implements IFirmwareManagerEventArgs.ProductName

    ''' <summary>
    ''' Indicates whether multiple firmware file selection from the Firmware Upload Dialog is allowed or not. The
    ''' default is False. 
    ''' </summary>
    Public Overridable ReadOnly Property AllowMultipleFirmwareFileSelection As Boolean Implements IFirmwareManagerEventArgs.AllowMultipleFirmwareFileSelection
        Get
            ' Only one firmware file can be selected unless a subclass overrides this.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The package metadata. 
    ''' </summary>
    Public ReadOnly Property MetaData As BasePackageController.PackageMetadata Implements IFirmwareManagerEventArgs.MetaData
        Get
            Return _metaData
        End Get
    End Property

    ''' <summary>
    ''' The package file. 
    ''' </summary>
    Public ReadOnly Property PackageFile As BasePackageController.PackageFile Implements IFirmwareManagerEventArgs.PackageFile
        Get
            Return _packageFile
        End Get
    End Property

    ''' <summary>
    ''' The maximum packet size. 
    ''' </summary>
    Public Property PacketSize As Integer Implements IFirmwareManagerEventArgs.PacketSize
        Get
            Return _maxPacketSize
        End Get

        Set(value As Integer)
            _maxPacketSize = value
        End Set
    End Property


#End Region


#Region "Methods"

    ''' <summary>
    ''' Adds the package to the argument class. 
    ''' </summary>
    ''' <param name="metaData">The package metadata</param>
    ''' <param name="packageFile">The package file</param>
    ''' <remarks></remarks>
    Public Sub AddPackageFile(metaData As BasePackageController.PackageMetadata, packageFile As BasePackageController.PackageFile) Implements IFirmwareManagerEventArgs.AddPackageFile

        ' Both values are stored as given, with no Nothing check. Metadata and file are replaced
        ' together so they stay a matching pair.
        _metaData = metaData
        _packageFile = packageFile
    End Sub

    ''' <summary>
    ''' Clears the metadata and packagefile from the argument class. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear() Implements IFirmwareManagerEventArgs.Clear
        ' After this, a package must be added again before FirmwareManager.SendFirmware reads
        ' PackageFile.NameAndPath.
        _metaData = Nothing
        _packageFile = Nothing
    End Sub

#End Region


End Class
