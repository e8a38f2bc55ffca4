Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
''' <summary>
''' Provides logic to handle the Firmware Package Summary.
''' </summary>
Public NotInheritable Class PackageController
    Inherits BasePackageController

    Dim _app As IApplication

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PackageController"/> class.
    ''' </summary>
    Public Sub New(ByVal app As IApplication, Optional ByVal mode As BasePackageController.PackageModes = PackageModes.ApplySettingsFile)
        MyBase.New(New FirmwareManagerEventArgs(app), mode)
        _app = app

        ' InTestMode is copied once here, so later changes to ProgramData do not reach this
        ' instance.
        _inTestMode = app.ProgramData.InTestMode

        Dim isConnected As Boolean = _app.IsConnected

    End Sub

    Public Overrides Sub Initialize(appName As String, Optional viewTitle As String = "*EMPTY*", Optional initialDirectory As String = "")
        ' Every call throws, so the upload flow never continues past Initialize for this
        ' device. The constructor still completes normally.
        Throw New NotImplementedException(ml_string(7, "Firmware Upload is not supported in legacy ECS devices."))
    End Sub
End Class
