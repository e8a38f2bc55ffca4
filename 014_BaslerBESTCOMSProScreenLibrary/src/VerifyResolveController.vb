' Controller for the verify-and-resolve view. Initialization keeps the application as a device
' application when it is one, and VerifyResolve binds that device's result to the view.
Imports Basler.BESTCOMSPro.MainLibrary
Public Class VerifyResolveController
    Inherits BaseDataController

#Region "Class Fields"
    Dim _app As IApplication
    Dim _plugin As IDeviceApp
    Dim _view As VerifyResolveView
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
        _view = CType(View, VerifyResolveView)
    End Sub

    Friend Sub VerifyResolve()
        ' Always passes False, and relies on InitializeController having found an IDeviceApp,
        ' because _plugin is otherwise left as Nothing.
        _view.BindData(_plugin.VerifyResolve(False))
    End Sub

#End Region
End Class
