' Settings view that hands its file/RAM/flash control to callers and relays two of its UI events
' outward: the control's state changes become ConfigChanged, and help clicks become ShowBlockHelp.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
Imports Basler.BESTCOMSPro.Utilities


Public Class OVL_View
    Inherits BaseSettingsView
    Implements IFileRamFlashView

    ''' <summary>
    ''' Returns the same control whose EvtStateChanged this view forwards.
    ''' </summary>
    Public Function GetFileRamFlashUC() As MainLibrary.FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlash
    End Function

    Public Event ConfigChanged As IFileRamFlashView.ConfigChangedEventHandler Implements IFileRamFlashView.ConfigChanged


    'This event occurs whenever the user clicks the "help" button on the screen.
    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Replaces the sender with this view, so listeners see the view rather than the inner control;
    ''' cfgType passes through unchanged.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)

    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

End Class
