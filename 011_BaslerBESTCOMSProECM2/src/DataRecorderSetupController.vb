' Supplies the base data recorder setup screen with the ECM2 application's data logger blocks for
' the screen's current configuration.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class DataRecorderSetupController
    Inherits ScreenLibrary.BaseDataRecorderSetupController

    Private _app As MainLibrary.IApplication
    Private _plugin As IECM2

    Protected Overrides Sub InitializeController(ByVal app As Basler.BESTCOMSPro.MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        ' Both references are stored before the base initialization runs, so they are already set
        ' for anything that base call reaches.
        Me._app = app
        If TypeOf app Is IECM2 Then
            Me._plugin = TryCast(app, IECM2)
        End If

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
    End Sub

    Public Overrides ReadOnly Property DataRecorders() As Basler.BESTCOMSPro.ccTool.App.DataLoggers
        Get
            Return _plugin.DataRecorders(Me.ConfigurationType)
        End Get
    End Property

End Class
