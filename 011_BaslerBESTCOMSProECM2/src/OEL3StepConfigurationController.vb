Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Settings screen for one three-step OEL block, picked by the numeric view name suffix. Curves
''' for the same block are drawn by OEL3StepCurveController.
''' </summary>
Public Class OEL3StepConfigurationController
    Inherits BaseFileRamFlashSettingsController
    ''' <summary>
    ''' This is the same property bag ID that OEL3StepCurveController uses.
    ''' </summary>
    Private Const PropBagId As String = "OEL_3STP"
    Private WithEvents _view As OEL3StepConfigurationView

    Private oelpBlock As OEL3STPLogicBlock.OEL_3STPBlocks = OEL3STPLogicBlock.OEL_3STPBlocks.NA

    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(MyBase.View, OEL3StepConfigurationView)
        ' The suffix must parse as an integer, or CInt throws. Any value other than 0 or 1
        ' leaves oelpBlock at NA.
        Select Case CInt(viewNameSuffix)
            Case 0
                oelpBlock = OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_00
            Case 1
                oelpBlock = OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_01
        End Select
    End Sub

    ''' <summary>
    ''' Once initialization is complete, we fire off the first run rule sequence. This is to get a
    ''' proper posting of information on any custom controls and/or properties, "enabling/disabling"
    '''ensuring range, etc.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ' update the screen on load
        MyBase.UpdateScreen()
        EnableFileRamFlash()
        MyBase.AutoRefreshTimeIntervalMS = 5000
        Me.StartAutoRefresh()
    End Sub

    Protected Overrides ReadOnly Property PropertyBagID As String
        Get
            Return PropBagId
        End Get
    End Property

    Private Sub _view_ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles _view.ShowBlockHelp
        ' The block is disposed after the help view is shown, so its name is read while the
        ' block is still alive.
        Using block As New OEL3STPLogicBlock(MyBase.App, ConfigurationType, oelpBlock)
            Dim helpView As New Basler.BESTCOMSPro.MainLibrary.BlockHelpView
            helpView.Show(MyBase.View, MyBase.App, block.GetBlockName)
        End Using
    End Sub
End Class
