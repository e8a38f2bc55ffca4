' Lets the user build a cross-reference report from a configuration source and input/output
' filters, then shows the result in a properties control. Initialize must run first: it stores the
' typed controller and loads the last-used choices from user settings. The OK handler copies the
' controls into the utility's argument object, saves the choices back to user settings, generates
' the report and displays the returned path. Two checkbox handlers make sure at least one of
' inputs or outputs stays included.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

Public Class CrossReferenceView
    Inherits BaseSettingsView
    ''' <summary>
    ''' Set only by Initialize; the OK handler reads its utility object, so clicking OK before
    ''' Initialize would fail.
    ''' </summary>
    Private _controller As CrossReferenceController

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)

        _controller = DirectCast(controller, CrossReferenceController)

        ' Picks connected (index 1) when the app reports a connection, otherwise offline (index
        ' 0); index 2, from disk, is only reached by the user's own choice.
        uiConfigurationGroup.SelectedIndex = If(_controller.App.IsConnected, 1, 0)

        uiIncludeInputs.Checked = UserSettings.Get.CrossReferenceReport.IncludeInputs
        uiInputsGroup.Enabled = uiIncludeInputs.Checked
        ' Index 0 means all inputs and index 1 only inputs with pointers; the OK handler and
        ' UpdateUserSettings use the same mapping.
        uiInputsGroup.SelectedIndex = If(UserSettings.Get.CrossReferenceReport.AllInputs, 0, 1)
        uiIncludeOutputs.Checked = UserSettings.Get.CrossReferenceReport.IncludeOutputs
        uiOutputsGroup.Enabled = uiIncludeOutputs.Checked
        uiOutputsGroup.SelectedIndex = If(UserSettings.Get.CrossReferenceReport.AllOutputs, 0, 1)

        uiIncludeUserDescriptions.Checked = UserSettings.Get.CrossReferenceReport.IncludeUserDescriptions

        uiPropertiesControl.Initialize(_controller.App, PropertiesControl.ViewStyles.CrossReferenceView)

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles uiOK.Click
        Cursor = Cursors.WaitCursor

        ' The arguments object is filled in place and then passed back to GenerateReport.
        Dim settingsArguments = _controller.UtilityObject.Arguments

        With settingsArguments
            Select Case uiConfigurationGroup.SelectedIndex
                Case 0
                    .Configuration = ConfigType.Offline
                Case 1
                    .Configuration = ConfigType.Connected
                Case 2
                    .Configuration = ConfigType.FromDisk
            End Select

            .IncludeInputs = uiIncludeInputs.Checked

            ' Any index other than 0, including -1 when nothing is selected, maps to
            ' pointers-only.
            Select Case uiInputsGroup.SelectedIndex
                Case 0
                    .InputSelection = Basler.BESTCOMSPro.ccTool.App.CrossReferenceReportArguments.InputSelectionType.All
                Case Else
                    .InputSelection = Basler.BESTCOMSPro.ccTool.App.CrossReferenceReportArguments.InputSelectionType.InputsWithPointers
            End Select
            .IncludeOutputs = uiIncludeOutputs.Checked

            Select Case uiOutputsGroup.SelectedIndex
                Case 0
                    .OutputSelection = Basler.BESTCOMSPro.ccTool.App.CrossReferenceReportArguments.OutputSelectionType.All
                Case Else
                    .OutputSelection = Basler.BESTCOMSPro.ccTool.App.CrossReferenceReportArguments.OutputSelectionType.OutputsWithPointers
            End Select

            .IncludeUserDescriptions = uiIncludeUserDescriptions.Checked
        End With

        ' Choices are saved before generating, so they persist even when the report comes back
        ' empty.
        UpdateUserSettings()

        Dim reportPath = _controller.UtilityObject.GenerateReport(settingsArguments)

        ' A null or empty path is replaced by the localized no-data text, so the properties
        ' control always gets something to show.
        If String.IsNullOrEmpty(reportPath) Then reportPath = ml_string(182, "No data")
        uiPropertiesControl.SetPropertyData(reportPath)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unchecking inputs forces outputs on, and the outputs handler does the reverse, so the report
    ''' never excludes both.
    ''' </summary>
    Private Sub uiIncludeInputs_CheckedChanged(sender As Object, e As EventArgs) Handles uiIncludeInputs.CheckedChanged
        uiInputsGroup.Enabled = uiIncludeInputs.Checked
        If Not uiIncludeInputs.Checked Then uiIncludeOutputs.Checked = True
    End Sub

    Private Sub uiIncludeOutputs_CheckedChanged(sender As Object, e As EventArgs) Handles uiIncludeOutputs.CheckedChanged
        uiOutputsGroup.Enabled = uiIncludeOutputs.Checked
        If Not uiIncludeOutputs.Checked Then uiIncludeInputs.Checked = True

    End Sub

    ''' <summary>
    ''' Each group's index is stored as two opposite flags; for example, index 1 gives AllInputs
    ''' False and InputsWithPointers True.
    ''' </summary>
    Private Sub UpdateUserSettings()
        UserSettings.Get.CrossReferenceReport.IncludeInputs = uiIncludeInputs.Checked
        UserSettings.Get.CrossReferenceReport.IncludeOutputs = uiIncludeOutputs.Checked
        UserSettings.Get.CrossReferenceReport.IncludeUserDescriptions = uiIncludeUserDescriptions.Checked
        UserSettings.Get.CrossReferenceReport.AllInputs = (uiInputsGroup.SelectedIndex = 0)
        UserSettings.Get.CrossReferenceReport.InputsWithPointers = (uiInputsGroup.SelectedIndex = 1)
        UserSettings.Get.CrossReferenceReport.AllOutputs = (uiOutputsGroup.SelectedIndex = 0)
        UserSettings.Get.CrossReferenceReport.OutputsWithPointers = (uiOutputsGroup.SelectedIndex = 1)
    End Sub
End Class
