' Settings view that hosts the uiFileRamFlash control and hands it out through IFileRamFlashView.
' It re-raises that control's state changes and the help button's clicks as its own events, with
' the view itself as sender.
Option Strict On
Option Explicit On
Option Infer Off

Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Public Class HXLConfigurationView
    Inherits BaseSettingsView
    Implements IFileRamFlashView

#Region " Public Events"

    Public Event ConfigChanged(ByVal sender As Object, ByVal cfgType As ConfigType) Implements IFileRamFlashView.ConfigChanged
    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlash
    End Function

    ''' <summary>
    ''' Passes the control's config type on unchanged; only the sender changes, so listeners see
    ''' this view instead of the inner control.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

End Class
