Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Overvoltage protection settings screen. It has a single block, and the view name suffix is
''' not used.
''' </summary>
Public Class OVL_Controller
    Inherits BaseFileRamFlashSettingsController

    ''' <summary>
    ''' Fixed name, so help always opens for this block whatever view suffix is given.
    ''' </summary>
    Private Const BlockName As String = "OVL_P"

    ''' <summary>
    ''' The property bag ID differs from the block name. Changing one does not change the other.
    ''' </summary>
    Private Const PropBagId As String = "OVL_Controller"
    Private WithEvents _view As OVL_View

    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(MyBase.View, OVL_View)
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
        ' Refreshes every 3 seconds, as the OEL settings screen does.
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
        helpView.Show(MyBase.View, MyBase.App, BlockName)
    End Sub
End Class
