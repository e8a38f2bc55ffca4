' Settings view that re-raises its uiFileRamFlash state changes as ConfigChanged and its help
' clicks as ShowBlockHelp, always naming itself as sender.
Option Explicit On
Option Infer Off

Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class OEL3StepConfigurationView
    Inherits BaseSettingsView
    Implements IFileRamFlashView

#Region "Events"

    Public Event ConfigChanged(sender As Object, cfgType As ConfigType) Implements IFileRamFlashView.ConfigChanged
    Public Event ShowBlockHelp(sender As Object, e As EventArgs)


#End Region

#Region "Accessors"

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        GetFileRamFlashUC = uiFileRamFlash
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Keeps cfgType unchanged but swaps in this view as sender, so listeners see the view rather
    ''' than the inner control.
    ''' </summary>
    Private Sub uiFileRamFlash_EvtStateChanged(Sender As Object, cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub



#End Region

#Region "Help and Main Buttons"

    ''' <summary>
    ''' The click's EventArgs pass through untouched.
    ''' </summary>
    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub


#End Region

End Class
