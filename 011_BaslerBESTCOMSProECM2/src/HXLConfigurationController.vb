''' <summary>
''' Controller for the HXL configuration screen, bound to the HXL_P block instance and the "HXL_P"
''' property bag. InitializeController only stores the typed view. After base initialization,
''' OnEndInitialization loads the screen, enables file/RAM/flash handling and starts a 5-second auto
''' refresh. The block-help event opens a help view named by that block.
''' </summary>
Public Class HXLConfigurationController
    Inherits BaseFileRamFlashSettingsController
    Private Const PropBagId = "HXL_P"

    Private WithEvents _view As HXLConfigurationView
    Private _block As HXLPLogicBlock.HXL_PBlocks = HXLPLogicBlock.HXL_PBlocks.HXL_P

    Protected Overrides Sub InitializeController(app As MainLibrary.IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(View, HXLConfigurationView)

    End Sub
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ''' get the current flash settings
        UpdateScreen()
        EnableFileRamFlash()
        AutoRefreshTimeIntervalMS = 5000
        StartAutoRefresh()
    End Sub

    Private Sub _view_ShowBlockHelp(sender As Object, e As EventArgs) Handles _view.ShowBlockHelp
        Using block = New HXLPLogicBlock(App, ConfigurationType, _block)
            Dim helpView As New MainLibrary.BlockHelpView
            helpView.Show(View, App, block.GetBlockName)
        End Using
    End Sub

    Protected Overrides ReadOnly Property PropertyBagID As String
        Get
            Return PropBagId
        End Get
    End Property


End Class
