' Drives a settings report screen: the user picks a report from a lookup list, chooses the
' configuration source (file, RAM or flash) and sets setup options, and each change is passed to a
' SettingsReportController that rebuilds the report. Initialize must run before the controller can
' be used, and the event handlers that call the controller do nothing while it is Nothing. Setup
' options move in two directions. Initialize and report selection copy them from the controller
' into the setup control, and SetupChanged copies them back and then calls Refresh. Printing hands
' the uiReport component to a print link, and the title joins the active configuration's name with
' its type label.
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraEditors.Controls
Imports Basler.BESTCOMSPro.DataLibrary
Imports DevExpress.XtraPrinting
Imports Basler.BESTCOMSPro.MainLibrary
Imports DevExpress.XtraPrintingLinks

Public Class SettingsReportView
    Inherits BaseSettingsView
    Implements MainLibrary.IPrintable
#Region "Members"

    Private _app As IApplication

    Private _controller As SettingsReportController

#End Region

#Region "Methods"

#Region "Private Sub"

    ''' <summary>
    ''' The lookup shows each entry's Name but stores its ID. Setting EditValue to the first ID goes
    ''' through the list's change handlers, so that report gets loaded. An empty list leaves nothing
    ''' selected.
    ''' </summary>
    Friend Sub BindReportsList(ByVal reports As IList(Of SettingsReportModel.ReportIdent))
        uiReportList.Properties.DataSource = reports
        uiReportList.Properties.DisplayMember = "Name"
        uiReportList.Properties.ValueMember = "ID"
        If reports.Count > 0 Then
            uiReportList.EditValue = reports(0).ID
        End If
    End Sub

#End Region

#Region "Overrides"

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        _controller = CType(controller, SettingsReportController)
        ' A connected device makes RAM the default source. Offline, the source falls back to File
        ' and the selector gets False for its last two availability flags.
        If controller.App.IsConnected Then
            _controller.Configuration = ConfigType.RAM
            uiFileRamFlash.UpdateAvailableState(True, True, True)
            uiFileRamFlash.ConfigurationType = ConfigType.RAM
        Else
            _controller.Configuration = ConfigType.File
            uiFileRamFlash.UpdateAvailableState(True, False, False)
            uiFileRamFlash.ConfigurationType = ConfigType.File
        End If
        uiSetupControl.ShowInputs = _controller.ShowInputs
        uiSetupControl.ShowParameters = _controller.ShowParameters
        uiSetupControl.UseOutputUserDescription = _controller.UseOutputUserDescription
        ' ToList gives the setup control a new list instead of the controller's collection.
        uiSetupControl.SelectedBlockGroups = _controller.SelectedBlockGroups.ToList()
        uiSetupControl.Initialize()
    End Sub

#End Region

#End Region

#Region "Properties"
    Private Event Progress As MainLibrary.IPrintable.ReportProgressEventHandler Implements MainLibrary.IPrintable.ReportProgress

    ''' <summary>
    ''' Runs after the controller has loaded a report, so the setup control shows that report's
    ''' options. It calls UpdateSetup rather than Initialize.
    ''' </summary>
    Private Sub SelectReport()
        uiSetupControl.ShowInputs = _controller.ShowInputs
        uiSetupControl.ShowParameters = _controller.ShowParameters
        uiSetupControl.UseOutputUserDescription = _controller.UseOutputUserDescription
        uiSetupControl.SelectedBlockGroups = _controller.SelectedBlockGroups.ToList()
        uiSetupControl.UpdateSetup()
    End Sub

#End Region

#Region "handlers"

    Private Sub SettingsReportView_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Before closing, the controller may offer to save the current report's settings. It can
        ' set Cancel to keep the form open.
        If _controller IsNot Nothing AndAlso uiReportList.EditValue IsNot Nothing Then
            Dim cnel As New System.ComponentModel.CancelEventArgs() With {.Cancel = False}
            _controller.CheckSaveReportSettings(uiReportList.EditValue.ToString(), cnel)
            e.Cancel = cnel.Cancel
        End If

    End Sub

    Private Sub uiFileRamFlash_EvtStateChanged(Sender As Object, cfgType As ConfigType) Handles uiFileRamFlash.EvtStateChanged

        ' Changing the source stores the new type and then refreshes, so the report is rebuilt
        ' from that configuration.
        If _controller IsNot Nothing Then
            _controller.Configuration = cfgType
            _controller.Refresh()
        End If

    End Sub

    Private Sub uiExport_Click(sender As System.Object, e As System.EventArgs) Handles uiExport.Click
        If _controller IsNot Nothing Then
            _controller.ExportReport()
        End If
    End Sub

    Private Sub uiPrint_Click(sender As System.Object, e As System.EventArgs) Handles uiPrint.Click

        If _controller IsNot Nothing Then
            _controller.ShowPrintPreview()
        End If

    End Sub

    Private Sub uiManageReports_Click(sender As System.Object, e As System.EventArgs) Handles uiManageReports.Click

        If _controller IsNot Nothing Then
            _controller.ManageReports()
        End If

    End Sub

    Private Sub uiReportList2_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiReportList.EditValueChanging

        ' Before the selection moves away, the controller checks whether to save the old report,
        ' and cancelling keeps the old entry selected. This check is skipped when there was no
        ' previous value, as on the first bind.
        If _controller IsNot Nothing AndAlso e.OldValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(e.OldValue.ToString()) Then
            Dim cnel As New System.ComponentModel.CancelEventArgs() With {.Cancel = False}
            _controller.CheckSaveReportSettings(e.OldValue.ToString(), cnel)
            e.Cancel = cnel.Cancel
        End If

    End Sub

    Private Sub uiReportList2_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles uiReportList.EditValueChanged

        If _controller IsNot Nothing Then
            ' A null or empty selection loads nothing, which avoids asking the controller for a
            ' report with a blank ID.
            If uiReportList.EditValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(uiReportList.EditValue.ToString()) Then
                _controller.SelectReport(uiReportList.EditValue.ToString())
                SelectReport()
            End If
        End If

    End Sub

    Private Sub uiReportList2_BeforePopup(sender As Object, e As System.EventArgs) Handles uiReportList.BeforePopup
        ' Hides the first column in the dropdown, so that column is not shown when the list opens.
        If uiReportList.Properties.Columns.Count > 0 Then
            uiReportList.Properties.Columns(0).Visible = False
        End If
    End Sub

    Private Sub uiSetupControl_SetupChanged(sender As System.Object, e As System.EventArgs) Handles uiSetupControl.SetupChanged

        If _controller IsNot Nothing Then
            ' Copies the edited options to the controller before Refresh, because Refresh builds
            ' the report from the controller's values.
            _controller.SelectedBlockGroups = uiSetupControl.SelectedBlockGroups.ToList
            _controller.ShowInputs = uiSetupControl.ShowInputs
            _controller.ShowParameters = uiSetupControl.ShowParameters
            _controller.UseOutputUserDescription = uiSetupControl.UseOutputUserDescription
            _Controller.Refresh()
        End If

    End Sub

#End Region
    
    ''' <inheritdoc/>
    Public Property CancelToken As System.Threading.CancellationToken Implements MainLibrary.IPrintable.CancelToken

    ''' <inheritdoc/>
    Public Sub ApplyCustomScaling(link As PrintableComponentLink) Implements MainLibrary.IPrintable.ApplyCustomScaling
    End Sub

    ''' <inheritdoc/>
    Public Sub Generate(link As PrintableComponentLink) Implements MainLibrary.IPrintable.Generate
        ' The report control itself is the printable component, so the document shows what is on
        ' screen.
        link.Component = uiReport
        link.CreateDocument()
    End Sub

    ''' <inheritdoc/>
    Public Function HasCustomScaling() As Boolean Implements MainLibrary.IPrintable.HasCustomScaling
        ' Returning False means the print path has no custom scaling to apply, which is why
        ' ApplyCustomScaling is empty.
        Return False
    End Function

    ''' <inheritdoc/>
    Public Function GetReportTitle() As String Implements MainLibrary.IPrintable.GetReportTitle
        Dim fileName As String = String.Empty
        Dim typeName As String = String.Empty

        ' For example, File with a configuration named "Unit1" gives "Unit1", a line break, then
        ' "(File Configuration)". A type not listed here leaves both parts empty.
        Select Case _controller.Configuration
            Case ConfigType.File
                fileName = _app.FileConfigName
                typeName = MLString.ml_string(524, "File Configuration")
            Case ConfigType.RAM
                fileName = _app.RAMConfigName
                typeName = MLString.ml_string(525, "RAM Configuration")
            Case ConfigType.Flash
                fileName = _app.FlashConfigName
                typeName = MLString.ml_string(526, "Flash Configuration")
        End Select
        
        Return String.Format("{0}{1}({2})", fileName, Environment.NewLine, typeName)
    End Function
  
End Class
