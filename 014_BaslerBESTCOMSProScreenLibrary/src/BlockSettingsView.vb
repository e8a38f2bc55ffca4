' Sets up three configuration controls (file, flash and RAM in the utility block) against a block
' settings controller, then later fills a properties panel in verify style from a supplied
' properties string.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Friend Class BlockSettingsView
    Inherits BaseSettingsView

    Private _controller As BlockSettingsController

    '*******************************************************************************************

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    '*******************************************************************************************

    Public Overrides Sub Initialize(ByVal controller As BaseController)

        MyBase.Initialize(controller)
        ' The typed controller kept here is shared by the child controls below and by
        ' BindBlockProperties.
        _controller = TryCast(controller, BlockSettingsController)

        'Initialize states of controls based on model
        uiCtrlFile.Initialize(ConfigType.FileInUtilBlock, _controller)
        uiCtrlFlash.Initialize(ConfigType.FlashInUtilBlock, _controller)
        uiCtrlRam.Initialize(ConfigType.RamInUtilBlock, _controller)
    End Sub


#Region " Winform Callbacks "

    '*******************************************************************************************

    Friend Sub BindBlockProperties(ByVal blockProperties As String)
        ' Initialize must have run first, because the controller's App is read here.
        uiBlockProperties.Initialize(_controller.App, blockProperties, PropertiesControl.ViewStyles.VerifyView)
    End Sub

#End Region
End Class
