' Settings view that hands out its embedded FileRamFlashUC control through IFileRamFlashView and
' re-raises that control's state changes and the help button's clicks as its own events, passing
' itself as sender.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class VARLConfigurationView
    Inherits MainLibrary.BaseSettingsView
    Implements IFileRamFlashView

    Event ConfigChanged(ByVal sender As Object, ByVal cfgtype As Utilities.ConfigType) Implements IFileRamFlashView.ConfigChanged

    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC

        Return uiFileRamFlash

    End Function

    ''' <summary>
    ''' Passes the config type through unchanged, so listeners see this view rather than the inner
    ''' control as the source.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Handles uiFileRamFlash.EvtStateChanged

        RaiseEvent ConfigChanged(Me, cfgType)

    End Sub

    Private Sub uiHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiHelp.Click

        RaiseEvent ShowBlockHelp(Me, e)

    End Sub

End Class
