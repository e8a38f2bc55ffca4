' Wraps a file/RAM/flash control in a settings view and exposes that control to callers. The
' control's state changes are relayed as ConfigChanged, and help clicks as ShowBlockHelp.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class MFELConfigureView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView
    Implements IFileRamFlashView


#Region " Events"

    ''' <summary>
    ''' Command state changed
    ''' </summary>
    Public Event ConfigChanged(ByVal SenderCaller As Object, ByVal cfgType As ConfigType) Implements IFileRamFlashView.ConfigChanged

    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    ''' <summary>
    ''' Return Filecab menu object
    ''' </summary>
    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlash
    End Function

    ''' <summary>
    ''' Re-raises with Me as sender so listeners see this view rather than the inner control;
    ''' cfgType passes through unchanged.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        ' The click's event arguments are forwarded, but the sender becomes this view.
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub
End Class
