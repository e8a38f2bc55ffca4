Imports Basler.BESTCOMSPro.MainLibrary

Friend Class TableStatesView
    Inherits BaseSettingsView

    Private _app As IApplication
    Private _plugin As IDeviceApp

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Initializes the view providing access to the controller and application.
    ''' </summary>
    ''' <param name="controller">The controller.</param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)

        _app = controller.App
        ' Reading the table states requires an app that implements IDeviceApp; for any other app
        ' _plugin stays unset.
        If TypeOf _app Is IDeviceApp Then
            _plugin = CType(_app, IDeviceApp)
        End If

        ' This is filled once at initialization and is not refreshed afterwards.
        If _plugin IsNot Nothing Then Me.uiTableStates.Text = _plugin.GetTableStates()

    End Sub

End Class
