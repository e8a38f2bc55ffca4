''' <summary>
''' OELConfigurationView.vb - OEL Configuration View
''' </summary>
Partial Public Class OELConfigurationView
    Inherits MainLibrary.BaseSettingsView
    Implements IFileRamFlashView


#Region "Events"
    Public Event ConfigChanged As IFileRamFlashView.ConfigChangedEventHandler Implements IFileRamFlashView.ConfigChanged
    Public Delegate Sub ShowBlockHelpEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ShowBlockHelp As ShowBlockHelpEventHandler
#End Region


    ''' <summary>
    ''' Get the File Ram Flash User Control
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileRamFlashUC() As MainLibrary.FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        ' Returns the designer-created instance, so callers act on the control that is shown.
        Return uiFileRamFlash
    End Function

    ''' <summary>
    ''' FileRamFlashUC raises an event that lets us know that we may need to update the currently displayed data
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="cfgType"></param>
    ''' <remarks></remarks>
    Private Sub uiFileRamFlash_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As Utilities.ConfigType) Handles uiFileRamFlash.EvtStateChanged
        ' Re-raised with this view as sender, so listeners see the view rather than the inner
        ' control.
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    ''' <summary>
    ''' Handles a click on the block help button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiHelp.Click
        ' The view shows no help itself; with no ShowBlockHelp handler attached, a click does
        ' nothing.
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub


End Class
