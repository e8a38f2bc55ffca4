' Shows a text report of configuration differences from the connected device application, filtered
' by a set of checkboxes. Initialize or ShowDialog captures the application, and the report is
' produced only when it is an IDeviceApp. When the form is shown, the saved filter flags are
' restored into the checkboxes and the first report is generated. Each report stores its text for
' export and saves its filter flags as a shared setting for the next session.
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary

Public Class ConfigDifferencesView
    Inherits BaseSettingsView

    Private _app As IApplication
    ''' <summary>
    ''' Stays Nothing when the application is not an IDeviceApp, and then no report is generated.
    ''' </summary>
    Private _plugin As IDeviceApp
    ''' <summary>
    ''' Holds the last report text, which Export writes to file.
    ''' </summary>
    Private _reportData As String

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        If TypeOf (_app) Is IDeviceApp Then
            _plugin = TryCast(_app, IDeviceApp)
        End If

        ' The Close button is shown only when the view opens through ShowDialog.
        uiClose.Visible = False
    End Sub

    Public Shadows Function ShowDialog(ByVal app As IApplication) As DialogResult
        _app = app
        If TypeOf (_app) Is IDeviceApp Then
            _plugin = TryCast(_app, IDeviceApp)
        End If

        ' Sizes the dialog to reach 50 pixels past the right edge of the Export button and the
        ' bottom of the report box.
        Me.Width = uiExport.Left + uiExport.Width + 50
        Me.Height = uiDifferences.Top + uiDifferences.Height + 50
        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterParent
        uiClose.Visible = True
        ShowDialog = MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Combines checked boxes into bit flags, e.g. Diagrams and EngrUnits checked gives Diagrams Or
    ''' EngrUnits; none checked gives 0.
    ''' </summary>
    Private Function GetReportFilter() As ConfigDiffReportFilters
        GetReportFilter = 0

        If uiAssgnmtFilter.Checked = True Then
            GetReportFilter = ConfigDiffReportFilters.Assignments
        End If

        If uiDiagramFilter.Checked = True Then
            GetReportFilter = GetReportFilter Or ConfigDiffReportFilters.Diagrams
        End If

        If uiEngrUnitFilter.Checked = True Then
            GetReportFilter = GetReportFilter Or ConfigDiffReportFilters.EngrUnits
        End If

        If uiExecStrategyFilter.Checked = True Then
            GetReportFilter = GetReportFilter Or ConfigDiffReportFilters.ExecutionStrategy
        End If

        If uiUserDescrFilter.Checked = True Then
            GetReportFilter = GetReportFilter Or ConfigDiffReportFilters.UserDescription
        End If
    End Function

    Private Sub GenerateReport()
        Dim filter As ConfigDiffReportFilters = GetReportFilter()

        ' Returns before saving, so neither the report text nor the stored filter changes.
        If _plugin Is Nothing Then
            Return
        End If
        _reportData = _plugin.GetConfigurationDifferences(filter)
        uiDifferences.Text = _reportData

        AppDatabase.SaveSettingShared(AppSettingsEnum.ConfigDifferencesFilters, CInt(filter).ToString())
    End Sub

    Private Sub InitializeFilters()
        ' The default Integer.MaxValue has all low bits set, so every box starts checked when
        ' nothing is saved.
        Dim filterString As String = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigDifferencesFilters, Integer.MaxValue.ToString())
        Dim filter As Integer = Integer.MaxValue
        ' On a parse failure TryParse sets filter to 0, which unchecks every box.
        Integer.TryParse(filterString, filter)

        uiAssgnmtFilter.Checked = ((filter And ConfigDiffReportFilters.Assignments) = ConfigDiffReportFilters.Assignments)
        uiDiagramFilter.Checked = ((filter And ConfigDiffReportFilters.Diagrams) = ConfigDiffReportFilters.Diagrams)
        uiEngrUnitFilter.Checked = ((filter And ConfigDiffReportFilters.EngrUnits) = ConfigDiffReportFilters.EngrUnits)
        uiExecStrategyFilter.Checked = ((filter And ConfigDiffReportFilters.ExecutionStrategy) = ConfigDiffReportFilters.ExecutionStrategy)
        uiUserDescrFilter.Checked = ((filter And ConfigDiffReportFilters.UserDescription) = ConfigDiffReportFilters.UserDescription)
    End Sub

    Private Sub ConfigDifferencesView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Filters are restored first so the first report uses the saved selection.
        InitializeFilters()
        GenerateReport()
    End Sub

    Private Sub uiExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiExport.Click
        Dim filter As String = ml_string(996, "Text Files (*.txt)|*.txt")
        filter = filter + "|" + ml_string(995, "All Files (*.*)|*.*")
        Using sfd As New SaveFileDialog() With {.DefaultExt = "txt", .Filter = filter, .FilterIndex = 1}

            If sfd.ShowDialog() = DialogResult.OK Then
                Try
                    ' Passing False overwrites any existing file instead of appending.
                    My.Computer.FileSystem.WriteAllText(sfd.FileName, _reportData, False)
                Catch ex As Exception
                    Log.Error(ex)
                    MsgBox("Error saving file: " + ex.Message)
                End Try
            End If
        End Using
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click
        ' Setting DialogResult closes the modal dialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub uiRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRefresh.Click

        ' Re-reads the checkboxes, so filter changes take effect only on refresh.
        GenerateReport()
    End Sub
End Class
