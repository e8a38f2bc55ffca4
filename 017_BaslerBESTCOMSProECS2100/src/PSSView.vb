Public Class PSSView
    Implements IPSSView, IFileRamFlashView


#Region "Constructor"

    ''' <summary>
    ''' This function creates a new instance of the PSS View.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Events"

#Region "Form"

    Friend Event EvtFormShown()
    Friend Event EvtHelp() Implements IPSSView.EvtHelp
    Friend Event ConfigChanged(Sender As Object, config As Utilities.ConfigType) Implements IFileRamFlashView.ConfigChanged

#End Region

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' This function returns the header area to the Controller for display.
    ''' </summary>
    Public Function GetHeader() As Windows.Forms.Control Implements IPSSView.GetHeader
        ' The controller hosts this panel, which holds the configuration selector and the help
        ' button.
        Return uiFlowTop
    End Function

    Public Function GetFileRamFlashUC() As MainLibrary.FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiConfigSelect
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The view only raises the event; whoever handles EvtHelp decides what help to show.
    ''' </summary>
    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click
        RaiseEvent EvtHelp()
    End Sub

    ''' <summary>
    ''' Re-raised with the view as sender, so listeners see this view rather than the selector
    ''' control.
    ''' </summary>
    Private Sub uiConfigSelect_EvtStateChanged(Sender As Object, cfgType As Utilities.ConfigType) Handles uiConfigSelect.EvtStateChanged
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

#End Region

End Class
