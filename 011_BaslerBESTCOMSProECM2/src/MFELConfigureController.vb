''' <summary>
''' Implementation of Settings Controller for the MFEL
''' </summary>
''' <remarks></remarks>
Public Class MFELConfigureController
    Inherits BaseFileRamFlashSettingsController

    Private Const BlockName As String = "MFEL_P"
    Private Const PropBagId As String = "MFEL_P"

    ''' <summary>
    ''' Name of the PropertyBag which contains the MFEL's data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property PropertyBagID() As String
        Get
            ' Returns the block name constant, which holds the same value as PropBagId.
            Return BlockName
        End Get
    End Property

    ''' <summary>
    ''' Declared WithEvents so the view's ShowBlockHelp event reaches the handler below. It is
    ''' assigned in InitializeController.
    ''' </summary>
    Private WithEvents _view As MFELConfigureView

    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)

        _view = TryCast(MyBase.View, MFELConfigureView)
    End Sub

    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()

        UpdateScreen()
        ' After the base setup, fills the screen and enables the file, RAM and flash actions. It
        ' then sets the refresh interval to the device-table value before starting periodic
        ' refresh.
        EnableFileRamFlash()

        MyBase.AutoRefreshTimeIntervalMS = DEVICE_TABLE_REFRESH_INTERVAL_MS
        StartAutoRefresh()

    End Sub

    Private Sub _view_ShowBlockHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _view.ShowBlockHelp
        ' Opens a BlockHelpView for the MFEL_P block over this controller's view.
        Dim helpview As New MainLibrary.BlockHelpView()
        helpview.Show(MyBase.View, MyBase.App, BlockName)
    End Sub
End Class
