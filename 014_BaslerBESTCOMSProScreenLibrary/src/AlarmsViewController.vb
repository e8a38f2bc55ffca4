' Initializes the alarms view controller, casting the hosted view to AlarmsView before the base
' controller's initialization runs.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class AlarmsViewController
    Inherits BaseEZMeterController

    Private _view As AlarmsView

    Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
        Me._view = TryCast(MyBase.View, AlarmsView)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
    End Sub


End Class
