' Hosts a memory control inside a settings view. Initialize keeps the controller's application and
' initializes the control only while the connection is valid. Security-level changes are forwarded
' to the control, and uiMemoryControl_Close closes the view.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class MemoryView
    Inherits BaseSettingsView

    Private _app As MainLibrary.IApplication

    Public Sub New()
        MyBase.New()

        'The Designer requires this method call.
        InitializeComponent()
    End Sub

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        If _app.Connection.Valid Then
            uiMemoryControl.Initialize(controller.App, False)
        End If
    End Sub

    Public Sub SecurityLevelChanged(newSecurityLevel As Integer)
        uiMemoryControl.SecurityLevelChanged(newSecurityLevel)
    End Sub

    Private Sub uiMemoryControl_Close()
        Close()
    End Sub
End Class
