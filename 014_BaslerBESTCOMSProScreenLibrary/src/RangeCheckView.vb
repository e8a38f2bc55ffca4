Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary

Public Class RangeCheckView
    Inherits BaseSettingsView

    ''' <summary>
    ''' Values match the index of each option in uiRangeOptions.
    ''' </summary>
    Friend Enum ValidationMode
        OutsideRange = 0
        InsideRange = 1
    End Enum

    Dim _controller As RangeCheckController
    Dim _loading As Boolean = False
    Dim _config As ConfigType = ConfigType.NONE

    ''' <summary>
    ''' Initialize all the controls on the view
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(controller As BaseController)

        'Cast the controller so that it's recognized correctly
        _controller = controller

        MyBase.Initialize(controller)

        'Initialize the min, max values (don't pass them into the constructor because it's not set yet)
        uiMinValue.Text = (0).ToString
        uiMaxValue.Text = (0).ToString

        'If we're connected to the device
        If (controller.App.IsConnected = True) Then

            'Enable what is available
            uiConfigSelect.UpdateAvailableState(True, True, True)

            'Default the file selector to RAM
            _config = ConfigType.RAM

        Else

            ' Only the file source is offered when disconnected, and _config stays NONE.
            uiConfigSelect.UpdateAvailableState(True, False, False)

        End If

        uiConfigSelect.ConfigurationType = _config

    End Sub

    Friend Sub BindData(ByVal table As MainLibrary.BlockGroupsDataSet.BlockGroupsDataTable)

        With uiBlockGroup

            ' Binding raises SelectedIndexChanged. While this flag is set, ValidateSelection keeps
            ' Run and Save disabled.
            _loading = True

            'Assign the list of groups
            .DataSource = table
            .DisplayMember = table.NameColumn.ColumnName
            .ValueMember = table.GroupIDColumn.ColumnName

            _loading = False

        End With

    End Sub

    ''' <summary>
    ''' Load the default settings from the user profile if one exists.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadDefaults() As Boolean

        Dim retValue As Boolean = False
        Dim sSetting As String
        Dim Values() As String
        Dim I As Integer

        sSetting = AppDatabase.ReadSettingShared(AppSettingsEnum.RangeCheckSelection, Boolean.FalseString)

        ' The default Boolean.FalseString means no selection has been saved. Otherwise the text is
        ' "group|min|max|option", e.g. "3|0.5|10|1".
        If (sSetting <> Boolean.FalseString) Then

            Values = sSetting.Split("|"c)

            I = 0

            ' Fields are read by position: fields past the fourth are ignored, and missing ones
            ' leave the current values as they are.
            For Each s As String In Values

                I = I + 1

                Select Case I

                    Case 1

                        'Block Group.
                        Dim iBlock As Integer
                        iBlock = -1

                        If (Integer.TryParse(s, iBlock) = True) Then
                            uiBlockGroup.SelectedValue = iBlock
                            ' Only a parsed block group or range option counts as loaded defaults.
                            ' Min and max values alone do not stop Shown from selecting the first
                            ' group.
                            retValue = True
                        End If

                    Case 2

                        'Minimum value.
                        Dim sngMinVal As Single
                        sngMinVal = 0

                        If (Single.TryParse(s, sngMinVal) = True) Then
                            uiMinValue.Text = sngMinVal.ToString
                        End If

                    Case 3

                        'Maximum value.
                        Dim sngMaxVal As Single
                        sngMaxVal = 0

                        If (Single.TryParse(s, sngMaxVal) = True) Then
                            uiMaxValue.Text = sngMaxVal.ToString
                        End If

                    Case 4

                        'Range Options.
                        Dim iRangeOption As Integer
                        iRangeOption = -1

                        If (Integer.TryParse(s, iRangeOption) = True) Then
                            uiRangeOptions.SelectedIndex = iRangeOption
                            retValue = True
                        End If

                End Select

            Next

        End If

        Return retValue

    End Function

    Private Sub ValidateSelection()

        ' Run and Save stay disabled unless the selected value parses as an integer group ID.
        Me.uiRun.Enabled = False
        Me.uiSave.Enabled = False

        Dim selValue As Integer

        If (_loading = False) AndAlso
           (Integer.TryParse(Convert.ToString(uiBlockGroup.SelectedValue), selValue) = True) Then
            Me.uiRun.Enabled = True
            Me.uiSave.Enabled = True
        End If

    End Sub

    Private Sub RangeCheckView_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If (LoadDefaults() = False) Then
            'Show the first item if a group is not already selected.
            uiBlockGroup.SelectedIndex = 0
        End If

        ' Called directly because setting a value or index that is already selected raises no
        ' SelectedIndexChanged.
        ValidateSelection()

    End Sub

    Private Sub uiBlockGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiBlockGroup.SelectedIndexChanged

        ValidateSelection()

    End Sub

    Private Sub uiConfigSelect_EvtStateChanged(Sender As Object, cfgType As Utilities.ConfigType) Handles uiConfigSelect.EvtStateChanged
        ' Keeps the source passed to GenerateReport in step with the selector.
        _config = cfgType
    End Sub

    Private Sub uiExport_Click(sender As Object, e As EventArgs) Handles uiExport.Click

        Using saveDialog As New System.Windows.Forms.SaveFileDialog() With {.Filter = "CSV (*.csv)|*.csv"}

            Dim result = saveDialog.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then

                'Save the file
                MainLibrary.FileExport.SaveCsvFile(saveDialog.FileName, uiPortsList)

            End If

        End Using

    End Sub

    Private Sub uiRun_Click(sender As Object, e As EventArgs) Handles uiRun.Click

        'Get the min and the max value
        Dim minVal As Single
        Dim maxVal As Single

        ' Text that fails to parse is treated as 0, so an empty box checks against zero.
        If (Single.TryParse(uiMinValue.Text, minVal) = False) Then
            minVal = 0
        End If

        If (Single.TryParse(uiMaxValue.Text, maxVal) = False) Then
            maxVal = 0
        End If

        Dim nValidationMode As ValidationMode = ValidationMode.OutsideRange

        ' Index 1 is InsideRange. Any other index, including -1 for no selection, means
        ' OutsideRange.
        If uiRangeOptions.SelectedIndex = 1 Then
            nValidationMode = ValidationMode.InsideRange
        End If

        'Generate the report
        Dim results As DataTable = _controller.GenerateReport(Convert.ToInt32(uiBlockGroup.SelectedValue), minVal, maxVal, _config, nValidationMode)

        'Set the current report
        uiPortsList.DataSource = results

    End Sub

    Private Sub uiSave_Click(sender As Object, e As EventArgs) Handles uiSave.Click

        'Format Settings.
        'BlockGroupId.
        'MinValue.
        'MaxValue.
        'SelectedRangeOption.

        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.RangeCheckSelection, String.Format("{0}|{1}|{2}|{3}", uiBlockGroup.SelectedValue.ToString, uiMinValue.Text, uiMaxValue.Text, uiRangeOptions.SelectedIndex))

    End Sub

End Class
