Imports Basler.BESTCOMSPro.MainLibrary

Public Class ValidationView
    Inherits BaseSettingsView

    Private _controller As ValidationViewController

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
        ' The controller must be a ValidationViewController, or this cast throws
        ' InvalidCastException.
        _controller = CType(controller, ValidationViewController)

        'Init the table control
        uiPropertiesControl.Initialize(_controller.App, PropertiesControl.ViewStyles.ValidationView)

    End Sub

    ''' <summary>
    ''' (Re)Bind a data to the view.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub BindData(ByVal data As String)
        ' Pass it to the property control to handle.
        Me.uiPropertiesControl.SetPropertyData(data)

        'change the cursor
        Me.Cursor = Cursors.Default
    End Sub

#Region "Control Events"

    ''' <summary>
    ''' Handles the click event for the uiValidate button.  Validate the system and bind the data.
    ''' </summary>
    ''' <param name="sender">The sender object.</param>
    ''' <param name="e">The EventArgs for the click event.</param>
    ''' <remarks></remarks>
    Private Sub uiValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiValidate.Click

        Dim offline As Boolean = False
        ' The first radio item selects offline validation; any other selection runs online.
        If uiValidationMode.SelectedIndex = 0 Then
            offline = True
        End If

        'change the cursor
        Me.Cursor = Cursors.WaitCursor

        ' The report format is read from the second radio group.
        Dim reportformat As ValidationReportFormat = ValidationReportFormat.Verbose
        ' The first radio item selects the compact report; any other selection gives verbose.
        If uiReportFormat.SelectedIndex = 0 Then
            reportformat = ValidationReportFormat.Compact
        End If

        'run the report
        _controller.RunReport(offline, False, reportformat)
    End Sub

#End Region

End Class
