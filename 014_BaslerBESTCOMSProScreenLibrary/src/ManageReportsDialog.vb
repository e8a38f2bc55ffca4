' Lets the user add, edit and remove settings reports in a working clone of the caller's
' SettingsReportModel, so changes stay local until applied. ShowDialog keeps both the caller's
' model and the clone. ApplyChanges pushes the clone into the original through Update and clears
' the dirty flag. BeginEdit and EndEdit switch between list mode and the popup properties pane,
' and EndEdit rebuilds the list from the clone each time. Closing with unapplied changes asks
' whether to save, discard or stay open.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX


Friend Class ManageReportsDialog
    ''' <summary>
    ''' Working copy that every add, edit and remove changes first.
    ''' </summary>
    Private _model As SettingsReportModel
    ''' <summary>
    ''' The caller's model, changed only when ApplyChanges copies the working clone into it.
    ''' </summary>
    Private _actualModel As SettingsReportModel

    ''' <summary>
    ''' Indicates the type of edit that is being done
    ''' in order to pass the appropriate values to the model.
    ''' </summary>
    Private Enum EditMode
        Add
        Edit
    End Enum

    ''' <summary>
    ''' Set by uiAdd or uiEdit before BeginEdit, and read by uiSaveChanges to choose between
    ''' AddReport with a new GUID and EditReport with the selected ID.
    ''' </summary>
    Private _mode As EditMode

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.ManageReportsDialog")

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Both models must be set before Shown fires, because the Shown handler's EndEdit reads
    ''' _model.IsDirty and rebinds the list from _model.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal reports As SettingsReportModel) As System.Windows.Forms.DialogResult
        _actualModel = reports
        _model = reports.Clone
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub ApplyChanges()
        _actualModel.Update(_model)
        _model.IsDirty = False

    End Sub

    ''' <summary>
    ''' Locks the list and the Apply and Close buttons so that only the properties pane is active.
    ''' When report is Nothing, the name and setup fields keep whatever they held before.
    ''' </summary>
    Private Sub BeginEdit(ByVal report As SettingsReportModel.ReportSettings)
        uiReportSelection.Enabled = False
        uiReportProperties.Enabled = True
        uiReportPanel.ShowPopup()
        uiApply.Enabled = False
        uiClose.Enabled = False

        If report IsNot Nothing Then
            uiReportName.Text = report.Name
            uiSetupControl.Initialize(report, False)
        End If

    End Sub

    Private Sub EndEdit()
        uiReportPanel.HidePopup()
        uiReportSelection.Enabled = True
        uiReportProperties.Enabled = False
        uiClose.Enabled = True
        ' Apply is offered only while the working copy holds changes not yet pushed to the
        ' caller's model.
        uiApply.Enabled = _model.IsDirty
        InitializeReportsList()
    End Sub

    Private Sub InitializeReportsList()
        ' Rebinding from the clone picks up adds, edits and removals, and reports counted as
        ' custom are left out. Items show Name and expose ID as SelectedValue, which uiEdit and
        ' uiSaveChanges rely on.
        uiReportsList.DataSource = _model.GetListExceptCustom
        uiReportsList.DisplayMember = "Name"
        uiReportsList.ValueMember = "ID"
    End Sub


    ''' <summary>
    ''' Prompt the user to save changes if the user is closing the dialog
    ''' through the upper X button in the dialog.
    ''' </summary>
    Private Sub ManageReportsDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs on every close, including the Cancel and Close buttons. Yes applies and closes, No
        ' closes without applying, and Cancel keeps the dialog open.
        If _model.IsDirty Then
            Dim Caption As String = MLString.ml_string(1372, "Save Changes?")
            Dim Message As String = MLString.ml_string(1373, "The current report settings have changed.  Do you want to save the changes?")
            Dim choice As DialogResult = CustomMessageBoxController.ShowMessage(CType(Me, ContainerControl), Message, "", Caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, False, True)
            If choice = Windows.Forms.DialogResult.Yes Then
                ApplyChanges()

            ElseIf choice = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True

            End If
        End If
    End Sub

    Private Sub ManageReportsDialog_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        EndEdit()
    End Sub

    Private Sub uiAdd_Click(sender As System.Object, e As System.EventArgs) Handles uiAdd.Click
        _mode = EditMode.Add
        ' CreateReport only supplies the starting values shown in the pane, because saving builds
        ' a fresh ReportSettings with its own GUID.
        BeginEdit(_model.CreateReport())
    End Sub

    Private Sub uiApply_Click(sender As System.Object, e As System.EventArgs) Handles uiApply.Click
        ApplyChanges()
        uiApply.Enabled = _model.IsDirty
    End Sub

    Private Sub uiCancel_Click(sender As System.Object, e As System.EventArgs) Handles uiCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiClose_Click(sender As System.Object, e As System.EventArgs) Handles uiClose.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiEdit_Click(sender As System.Object, e As System.EventArgs) Handles uiEdit.Click
        ' With no selection, such as an empty list, the dialog stays in list mode.
        If uiReportsList.SelectedValue Is Nothing Then
            Return
        End If
        Dim report As SettingsReportModel.ReportSettings = _model.GetReport(uiReportsList.SelectedValue.ToString)
        If report IsNot Nothing Then
            _mode = EditMode.Edit
            BeginEdit(report)
        End If
    End Sub

    Private Sub uiRemove_Click(sender As System.Object, e As System.EventArgs) Handles uiRemove.Click
        Try
            ' Close the edit pane in case the user is editing the report being removed
            BeginEdit(Nothing)
            Dim reportIdent As SettingsReportModel.ReportIdent = TryCast(uiReportsList.SelectedItem, SettingsReportModel.ReportIdent)

            If reportIdent IsNot Nothing Then
                _model.RemoveReport(reportIdent.ID)
            End If
        Finally
            ' Runs even if RemoveReport throws, so the pane closes and the list is rebound from
            ' the clone.
            EndEdit()
        End Try

    End Sub

    Private Sub uiCancelChanges_Click(sender As System.Object, e As System.EventArgs) Handles uiCancelChanges.Click
        EndEdit()
    End Sub

    Private Sub uiSaveChanges_Click(sender As System.Object, e As System.EventArgs) Handles uiSaveChanges.Click
        Dim entryArgs As New SettingsReportModel.ReportEntryEventArgs
        ' The report is built entirely from the pane's current values, and ID is filled in below
        ' according to _mode.
        Dim report As New SettingsReportModel.ReportSettings() With {.ID = String.Empty, _
                                                           .Name = uiReportName.Text, _
                                                           .ShowInputs = uiSetupControl.ShowInputs, _
                                                           .ShowParameters = uiSetupControl.ShowParameters, _
                                                           .UseOutputUserDescriptions = uiSetupControl.UseOutputUserDescription, _
                                                           .SelectedGroups = uiSetupControl.SelectedBlockGroups.ToList}

        If _mode = EditMode.Add Then
            report.ID = Guid.NewGuid.ToString()
            _model.AddReport(report, entryArgs)
        ElseIf _mode = EditMode.Edit Then
            ' The list is disabled while editing, so its selected value is still the report that
            ' was opened by uiEdit.
            report.ID = uiReportsList.SelectedValue.ToString()
            _model.EditReport(report, entryArgs)
        End If

        ' Errors from the model are only logged. EndEdit runs either way, so the pane closes and
        ' the list shows whatever the model now holds.
        If entryArgs.ErrorType <> SettingsReportModel.ReportEntryError.None Then
            log.WarnFormat("{0} - {1}", _mode, entryArgs.ErrorType)
        End If
        EndEdit()

    End Sub

End Class
