''' <summary>
''' Shows a modal dialog that renders a text difference report from a DifferenceReportModel, where
''' the user can change the filters and the format, regenerate the report and save it to a file.
''' ShowDialog stores the model and sizes the form. The Shown event then sets the checkboxes from
''' the model and builds the first report. Refresh rebuilds the report from the current control
''' states, and Export writes the last generated text, which is held in _reportData.
''' </summary>
Friend Class ConfigDifferencesView

    Private _model As DifferenceReportModel
    Private _reportData As String

    ''' <summary>
    ''' Callers must use this overload, because the Shown handler reads _model and would throw a
    ''' NullReferenceException if the base ShowDialog left it Nothing.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal model As DifferenceReportModel) As DialogResult
        _model = model
        ' Sizes the form so the export button and the differences box fit, with a 50-pixel margin.
        Me.Width = uiExport.Left + uiExport.Width + 50
        Me.Height = uiDifferences.Top + uiDifferences.Height + 50
        Me.WindowState = FormWindowState.Normal
        Me.StartPosition = FormStartPosition.CenterParent

        uiClose.Visible = True
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub GenerateReport()
        Dim generator As New TextReportGenerator(_model)
        generator.IncludeAssignmentDifferences = uiAssgnmtFilter.Checked
        generator.IncludeExecutionStrategyDifferences = uiExecStrategyFilter.Checked
        generator.IncludeUserDescriptionDifferences = uiUserDescrFilter.Checked
        ' Index 0 selects the compact format. Any other index, including -1 when nothing is
        ' selected, gives the full format.
        generator.IsCompactFormat = uiReportFormat.SelectedIndex = 0
        generator.ShowDifferencesOnly = uiShowDifferencesOnly.Checked

        ' The text is cached so that Export saves exactly what is displayed, even if the filters
        ' were changed without a refresh.
        _reportData = generator.GenerateReport
        uiDifferences.Text = _reportData
    End Sub

    Private Sub InitializeFilters()
        uiAssgnmtFilter.Checked = _model.IncludeAssignmentDifferences
        uiExecStrategyFilter.Checked = _model.IncludeExecutionStrategyDifferences
        uiShowDifferencesOnly.Checked = _model.ShowDifferencesOnly
        uiUserDescrFilter.Checked = _model.IncludeUserDescriptionDifferences
    End Sub

    Private Sub ConfigDifferencesView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The filters must be set before the report is generated, so that the first report uses
        ' the model's defaults.
        InitializeFilters()
        GenerateReport()
    End Sub

    Private Sub uiExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiExport.Click
        '' Set the default filter
        Dim filter As String = MLString.ml_string(154, "Text Files (*.txt)|*.txt")

        '' Add the 'all file types' option
        filter += "|"
        filter += MLString.ml_string(155, "All Files (*.*)|*.*")

        Using dialog As New SaveFileDialog()
            ''set default extension to 'txt'
            dialog.DefaultExt = "txt"
            dialog.Filter = filter
            dialog.FilterIndex = 1

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' Passing False overwrites an existing file instead of appending to it.
                    My.Computer.FileSystem.WriteAllText(dialog.FileName, _reportData, False)
                Catch Ex As Exception
                    MsgBox(MLString.ml_string(156, "Error saving file: ") & Ex.Message)
                End Try
            End If
        End Using
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click
        ' Setting DialogResult closes the modal form and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub uiRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRefresh.Click
        GenerateReport()
    End Sub
End Class
