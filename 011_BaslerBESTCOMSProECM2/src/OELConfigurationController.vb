Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Settings screen for one OEL block, picked by the numeric view name suffix.
''' </summary>
Public Class OELConfigurationController
    Inherits BaseFileRamFlashSettingsController

    Private Const PropBagId As String = "OELP"
    'Block index maps to list of block names. Update this list when new OEL's are added
    Private Shared ReadOnly BlockNames As String() = New String() {"OELP#00", "OELP#01"}
    Private WithEvents _view As OELConfigurationView
    Private blockIndex As Integer

    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(MyBase.View, OELConfigurationView)
        ' This index is used directly into BlockNames. A suffix outside 0 to 1 does not fail
        ' here. It throws IndexOutOfRangeException when help is requested.
        blockIndex = CInt(viewNameSuffix)
    End Sub

    ''' <summary>
    ''' Once initialization is complete, we fire off the first run rule sequence. This is to get a
    ''' proper posting of information on any custom controls and/or properties, "enabling/disabling"
    ''' ensuring range, etc.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ' update the screen on load
        MyBase.UpdateScreen()
        EnableFileRamFlash()
        ' This screen refreshes every 3 seconds. The OEL curve screen uses 5 seconds.
        MyBase.AutoRefreshTimeIntervalMS = 3000
        Me.StartAutoRefresh()
    End Sub

    Protected Overrides ReadOnly Property PropertyBagID As String
        Get
            Return PropBagId
        End Get
    End Property

    Private Sub _view_ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles _view.ShowBlockHelp
        Dim helpView As New BlockHelpView
        helpView.Show(MyBase.View, MyBase.App, BlockNames(blockIndex))
    End Sub
End Class
