''' <summary>
''' Shows the device's detail report in a properties control set to the properties view style, after
''' base initialization.
''' </summary>
Public Class DetailReportView
    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)

        uiPropertiesControl.Initialize(controller.App, PropertiesControl.ViewStyles.PropertiesView)
        uiPropertiesControl.SetPropertyData(controller.App.Device.GetDetailReport())

    End Sub

End Class
