''' <summary>
''' Settings view that builds its designer controls on construction, then passes the controller
''' given to Initialize to the base class before keeping its own reference to it.
''' </summary>
Public Class TestInjectionScreen
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    Private _controller As MainLibrary.BaseController

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        _controller = controller
    End Sub

    Private Sub InitializeScreen()
    End Sub


End Class
