' Settings view that hands out its uiFileRamFlash control and re-raises that control's state
' changes and the help button's clicks as its own events, with the view as sender.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class MELConfigureView
    Inherits MainLibrary.BaseSettingsView
    Implements IFileRamFlashView

   Public Event ConfigChanged(ByVal Sender As Object, ByVal cfgType As ConfigType) Implements IFileRamFlashView.ConfigChanged
   Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs)

   Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
      Return uiFileRamFlash
   End Function

   ''' <summary>
   ''' The cfgType is passed through unchanged, but the sender is replaced with this view rather
   ''' than the inner control.
   ''' </summary>
   Private Sub uiFileRamFlash_EvtStateChanged(Sender As Object, cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged
      RaiseEvent ConfigChanged(Me, cfgType)
   End Sub

   Private Sub uiHelp_Click(sender As System.Object, e As System.EventArgs) Handles uiHelp.Click
      RaiseEvent ShowBlockHelp(Me, e)
   End Sub
End Class
