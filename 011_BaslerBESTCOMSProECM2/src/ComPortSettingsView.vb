''' <summary>
''' Hides the base COM-port view's communication-mode label and combo box once the base
''' initialization has run.
''' </summary>
Public Class ComPortSettingsView
    Inherits Basler.BESTCOMSPro.ScreenLibrary.ComPortSettingsView

    Public Overrides Sub Initialize(ByVal controller As Basler.BESTCOMSPro.MainLibrary.BaseController)
        MyBase.Initialize(controller)
        lblStatic1.Visible = False
        cboCommMode.Visible = False
    End Sub
End Class
