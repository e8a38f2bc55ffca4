' Settings view that hands its header panel and file/RAM/flash selector to callers, and passes
' help clicks and configuration-type changes outward as events. UpdateView reads the configuration
' type from the PSSController given to Initialize, and uses it to show or hide the setting-group
' selector.
Imports Basler.BESTCOMSPro.MainLibrary

Partial Public Class PSSView
    Inherits BaseSettingsView
    Implements IPSSView
    Implements IFileRamFlashView


#Region "Events"

    '-----------------------
    '   Events
    '-----------------------
    Friend Event EvtFormShown()

    Friend Event EvtHelp() Implements IPSSView.EvtHelp

    Friend Event ConfigChanged(sender As Object, cfgType As Basler.BESTCOMSPro.Utilities.ConfigType) Implements IFileRamFlashView.ConfigChanged

#End Region

#Region "Fields"
    ''' <summary>
    ''' Set only by Initialize, and stays Nothing if the controller passed there is not a
    ''' PSSController.
    ''' </summary>
    Private _controller As PSSController

#End Region

#Region "Methods"

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        ' TryCast yields Nothing instead of throwing on another controller type, and then
        ' UpdateView does nothing.
        _controller = TryCast(controller, PSSController)
    End Sub

    Friend Function GetHeader() As Control Implements IPSSView.GetHeader
        Return uiFlowTop
    End Function

    Friend Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiConfigSelect
    End Function

    Friend Sub UpdateView() Implements IPSSView.UpdateView
        If _controller IsNot Nothing Then
            'Change visibility whether it is setting group config or not
            If _controller.ConfigurationType = Utilities.ConfigType.SettingGroup Then
                ' The setting-group selector is shown only for SettingGroup configurations, and
                ' every other type hides it.
                uiStgGrpSelect.Visible = True
            Else
                uiStgGrpSelect.Visible = False
            End If
        End If
    End Sub

#Region "Event Handlers"

    '-----------------------
    '   Event Handlers
    '-----------------------
    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent EvtHelp()
    End Sub

    Private Sub uiConfigSelect_EvtStateChanged(Sender As Object, cfgType As Basler.BESTCOMSPro.Utilities.ConfigType) Handles uiConfigSelect.EvtStateChanged
        ' Raised again with Me as sender, so listeners see this view rather than the selector
        ' control.
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

#End Region

#End Region

End Class
