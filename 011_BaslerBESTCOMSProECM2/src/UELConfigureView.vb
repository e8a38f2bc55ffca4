' A settings view that hands its file/RAM/flash control to callers and re-raises that control's
' state changes and help clicks as its own events.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class UELConfigureView
    Inherits BaseSettingsView
    Implements IFileRamFlashView

    Public Event ConfigChanged(ByVal sender As Object, ByVal cfgType As ConfigType) Implements IFileRamFlashView.ConfigChanged
    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlash
    End Function

    ''' <summary>
    ''' Listeners get this view as sender instead of the inner control; cfgType passes through
    ''' unchanged.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(Sender As Object, cfgType As Utilities.ConfigType) Handles uiFileRamFlash.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

End Class
