' Controller for the validation view: it runs a device validation and binds the returned report to
' the view. InitializeController stores the application, keeps it as a device application when it
' is one, and casts the base view. RunReport depends on that device application.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class ValidationViewController
    Inherits BaseDataController

#Region "Class Fields"
    Dim _app As IApplication
    Dim _plugin As IDeviceApp
    Dim _view As ValidationView
#End Region

#Region "Class Methods"
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app
        If TypeOf (app) Is IDeviceApp Then
            _plugin = TryCast(app, IDeviceApp)
        End If
        _view = CType(View, ValidationView)
    End Sub

    Friend Sub RunReport(errorsOnly As Boolean, readTables As Boolean, reportFormat As ValidationReportFormat)
        ' HTML is sent to Validate as 2, and every other report format as 1.
        Dim format As Integer = 1
        If reportFormat = ValidationReportFormat.html Then
            format = 2
        End If

        _view.BindData(_plugin.Validate(errorsOnly, readTables, format))
    End Sub

#End Region
End Class
