Imports Basler.BESTCOMSPro.MainLibrary

Public Class VerifyResolveView
    Inherits BaseSettingsView

    Private _controller As VerifyResolveController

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
        ' The controller must be a VerifyResolveController, or this cast throws
        ' InvalidCastException.
        _controller = CType(controller, VerifyResolveController)

        'Init the table control
        uiPropertiesControl.Initialize(_controller.App, PropertiesControl.ViewStyles.VerifyView)

    End Sub

    ''' <summary>
    ''' Binds the table data to the view.
    ''' </summary>
    ''' <param name="data">The table data.</param>
    ''' <remarks></remarks>
    Public Sub BindData(ByVal data As String)
        ' Pass it to the table control to handle.
        uiPropertiesControl.SetPropertyData(data)

        'change the cursor
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Occurs when the OK button in the UI was clicked.  Will update the resolve
    ''' </summary>
    ''' <param name="sender">The sender object.</param>
    ''' <param name="e">The event arguments.</param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'change the cursor
        Me.Cursor = Cursors.WaitCursor

        'run the resolve
        _controller.VerifyResolve()
    End Sub

End Class
