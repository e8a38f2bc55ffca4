' Drives a settings report screen that lists every input and parameter port of the blocks in one
' configuration, along with each port's assignment and description. Initialize loads the persisted
' filters and saved report definitions from user settings, binds the report list to the view, and
' then builds the report. Refresh and LoadReport rebuild the view's data set from the block list,
' and each rebuild first writes the current filters back to user settings. SelectReport copies a
' saved report's filters into the controller. CheckSaveReportSettings compares the current filters
' with that report and offers to store any changes.
Option Strict On
Option Infer On

Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.TreeViewCollection
Imports Basler.BESTCOMSPro.ScreenLibrary.SettingsReportModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

Public Class SettingsReportController
	Inherits BaseDataController

	' Variables

	Private _app As IApplication
	''' <summary>
	''' Suppresses Refresh while Initialize runs, because _view is only assigned partway through
	''' initialization.
	''' </summary>
	Private _isInitializing As Boolean
	Private _view As SettingsReportView
	''' <summary>
	''' Saved report definitions, read from user settings XML and written back on every report
	''' rebuild and on SaveReportSettings.
	''' </summary>
	Private _reports As SettingsReportModel

	' Properties

	Friend Property Configuration As ConfigType = ConfigType.Curr
	''' <summary>
	''' Nothing disables group filtering in LoadReport. LoadConfigSettings assigns a deferred LINQ
	''' query here, which is re-evaluated each time it is enumerated.
	''' </summary>
	Friend Property SelectedBlockGroups As IEnumerable(Of BlockGroups.BlockGroup)
	Friend Property ShowInputs As Boolean = True
	Friend Property ShowParameters As Boolean = True
	Friend Property UseOutputUserDescription As Boolean = True

	' Methods

	Protected Overrides Sub Initialize(ByVal app As IApplication, ByVal viewNameSuffix As String, ByVal viewText As String, ByVal viewName As String, ByVal viewType As TreeViewLoadType, ByVal controllerName As String, ByVal templateName As String)
		' The Finally clears the flag even if initialization throws. The trailing Refresh runs
		' only when initialization succeeded.
		Try
			' save flag
			_isInitializing = True

			' Must exist before LoadConfigSettings, which fills it from the settings XML.
			_reports = New SettingsReportModel

			' load config
			LoadConfigSettings()

			' initialize base member
			MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)

			' init
			_app = app
			' View is read only after base initialization has run.
			_view = CType(View, SettingsReportView)

			' init reports
			_view.BindReportsList(_reports.GetList)
		Finally
			' reset flag
			_isInitializing = False
		End Try

		' refresh control
		Refresh()
	End Sub

	''' <summary>
	''' Yes stores the current filters into the report, Cancel sets e.Cancel so the caller can abort
	''' its change, and No discards the edits. Custom or unknown reports never prompt.
	''' </summary>
	Friend Sub CheckSaveReportSettings(ByVal id As String, ByVal e As System.ComponentModel.CancelEventArgs)
		' check if report changed
		If IsReportDirty(id) Then
			Dim caption = ml_string(1374, "Save Report Settings?")
			Dim msg = ml_string(1373, "The current report settings have changed.  Do you want to save the changes?")

			Dim result = CustomMessageBoxController.ShowMessage(_view, msg, "", caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, False, True)
			If result = Windows.Forms.DialogResult.Yes Then
				SaveReportSettings(id)
			ElseIf result = Windows.Forms.DialogResult.Cancel Then
				' cancel change
				e.Cancel = True
			End If
		End If
	End Sub

	''' <summary>
	''' The order of the filter entries fixes the FilterIndex values tested below.
	''' </summary>
	Friend Sub ExportReport()
		' init file types
		Dim filter = ml_string(1286, "CSV Files (*.csv)|*.csv")
		filter &= "|"
		filter &= ml_string(1375, "XLS Document (*.xls)|*.xls")
		filter &= "|"
		filter &= ml_string(995, "All Files (*.*)|*.*")

		Dim args As New FileUtils.FileDialogArguments
		args.InitialDirectory = UserSettings.Get.Core.EventFilePath
		args.Filter = filter

		' open save dialog
		Dim result = FileUtils.ShowSaveFileDialog(args)
		If result = Windows.Forms.DialogResult.OK Then
			' FilterIndex is 1-based: 1 is CSV, 2 is XLS, and 3 (all files) falls to plain text
			' export.
			Select Case args.FilterIndex
				Case 1
					' CSV
					_view.uiReport.ExportToCsv(args.FileName)

				Case 2
					' XLS
					_view.uiReport.ExportToXls(args.FileName)

				Case Else
					' all other
					_view.uiReport.ExportToText(args.FileName)
			End Select
		End If
	End Sub

	Friend Sub ManageReports()
		Using dlg As New ManageReportsDialog
			' The dialog edits _reports directly, and the list is rebound only when it returns OK.
			If dlg.ShowDialog(_view, _reports) = Windows.Forms.DialogResult.OK Then
				' rebind report list
				_view.BindReportsList(_reports.GetList())
			End If
		End Using
	End Sub

	Friend Sub Refresh()
		' Called by Initialize after the flag is cleared, so the first build still happens.
		If _isInitializing Then Return

		' clear datasource
		_view.ReportDataSet.Clear()

		' refresh report
		LoadReport()
	End Sub

	Friend Sub SelectReport(ByVal id As String)
		' get selected report in list
		Dim report = _reports.GetReport(id)
		' Custom reports and unknown ids leave the current filters untouched and trigger no
		' rebuild.
		If report IsNot Nothing AndAlso Not report.IsCustom Then
			' strip down to selected report values
			ShowInputs = report.ShowInputs
			ShowParameters = report.ShowParameters
			UseOutputUserDescription = report.UseOutputUserDescriptions
			' ToList stores a new list rather than the report's own collection.
			SelectedBlockGroups = report.SelectedGroups.ToList

			' refresh report
			Refresh()
		End If
	End Sub

	Friend Sub ShowPrintPreview()
		' process print preview
		App.ProcessShellCommand(MainLibrary.ShellCommands.Command.PrintPreview, Nothing)
	End Sub

	''' <summary>
	''' Any single difference between a non-custom report and the current filters marks it dirty.
	''' Custom or unknown reports are always clean.
	''' </summary>
	Private Function IsReportDirty(ByVal id As String) As Boolean
		Dim result As Boolean = False
		Dim report = _reports.GetReport(id)
		If report IsNot Nothing AndAlso Not report.IsCustom Then
			If report.ShowInputs.Equals(ShowInputs) Then
				If report.ShowParameters.Equals(ShowParameters) Then
					If report.UseOutputUserDescriptions.Equals(UseOutputUserDescription) Then
						' Dirty when a current group ID is missing from the report, or when the
						' counts differ. For example, current {1,2} against report {1,3}
						' intersects to {1}, and 1≠2 makes it dirty. Current {1,2} against report
						' {2,1} gives 2=2 with equal counts, so it is clean; order does not
						' matter.
						If Not SelectedBlockGroups.Select(Function(grp) grp.GroupId).Intersect(report.SelectedGroups.Select(Function(grp) grp.GroupId)).Count.Equals(SelectedBlockGroups.Select(Function(grp) grp).Count) OrElse Not SelectedBlockGroups.Count.Equals(report.SelectedGroups.Count) Then
							result = True
						End If
					Else
						result = True
					End If
				Else
					result = True
				End If
			Else
				result = True
			End If
		End If

		Return result
	End Function

	''' <summary>
	''' Persists the settings first, then adds one BlockPort row per reported port and finally
	''' accepts the changes.
	''' </summary>
	Private Sub LoadReport()
		' save the report settings
		SaveConfigSettings()

		For Each currentBlock In _app.BlockList(Configuration)
			With currentBlock
				If Not currentBlock Is Nothing Then
					' if this block is not part of the selected groups, then skip
					If SelectedBlockGroups IsNot Nothing AndAlso currentBlock.GroupNumber > 0 AndAlso Not SelectedBlockGroups.Where(Function(group) group.GroupId = currentBlock.GroupNumber).Select(Function(group) group).Any Then
						Continue For
					End If

					' Extract Inputs
					For Each iO As IBlockIO In CType(currentBlock, Block).get_InputList(Configuration, True)
						If Not iO Is Nothing Then
							Try
								' if this port is an input
								' and show inputs is not checked then skip
								If iO.Type = PortType.Input AndAlso Not ShowInputs Then
									Continue For
								ElseIf iO.Type = PortType.Parameter AndAlso Not ShowParameters Then
									Continue For
								End If

								' create a new row
								Dim row = _view.ReportDataSet.BlockPort.NewBlockPortRow()

								' set block and port info
								row.BlockNumber = .BlockNumber
								row.PortNumber = iO.IONumber
								row.PortType = CInt(iO.Type)
								row.BlockName = .BlockName
								row.PortName = iO.ShortName
								' This is the default description, which the source output's
								' description may replace below.
								row.Description = iO.get_UserDescription(Configuration)

								' get assignment
								If iO.IsAssigned(Configuration) Then
									Using assignment = iO.get_Assignment(Configuration)
										Select Case assignment.Type
											Case AssignmentType.Input
												' input assignment
												Dim sourceBlock = _app.BlockList.GetBlock(assignment.BlockName)
												' Assignment stays unset unless the source block
												' exists, the assigned port is an output, and the
												' source block is assigned in this configuration.
												If sourceBlock IsNot Nothing AndAlso
													assignment.PortType = PortType.Output AndAlso
													sourceBlock.get_IsAssigned(Configuration) Then
													Dim blockIO = sourceBlock.GetOutput(assignment.PortNumber)

													' output of a block
													row.Assignment = blockIO.Name

													' set description
													If UseOutputUserDescription Then
														row.Description = blockIO.get_UserDescription(Configuration)
													End If
												End If

											' Literal assignments show their string value.
											Case AssignmentType.Literal
												' literal assignment
												row.Assignment = iO.Assignment.StringValue
										End Select
									End Using
								End If

								' add row to table
								_view.ReportDataSet.BlockPort.Rows.Add(row)
							Catch ex As Exception
								' A failing port is logged with its name and gets no row, and the
								' loop continues with the next port.
								ex.Data.Add("Port", iO.Name)
								Log.Error(ex)
							End Try
						End If
					Next
				End If
			End With
		Next

		' accept the changes
		_view.ReportDataSet.AcceptChanges()
	End Sub

	''' <summary>
	''' Restores the filters and the report cache. It also rebuilds SelectedBlockGroups from a
	''' per-group-ID map of flags.
	''' </summary>
	Private Sub LoadConfigSettings()
		ShowInputs = UserSettings.Get.SettingsReport.ShowInputs
		UseOutputUserDescription = UserSettings.Get.SettingsReport.ShowOutputUserDescriptions
		ShowParameters = UserSettings.Get.SettingsReport.ShowParameters

		' load report cache
		_reports.FromXml(UserSettings.Get.SettingsReport.Reports)

		' parse block group setting
		Dim groups As New BlockGroups
		' These IDs are later joined against groups.Groups, so the result follows that list's
		' order and IDs of unknown groups drop out.
		Dim selectedGroupIds = New List(Of Integer)

		' A missing map means nothing was saved yet, so every group is selected. Otherwise a group
		' is selected only if its string key exists and is True.
		If UserSettings.Get.SettingsReport.SelectedBlockGroups IsNot Nothing Then
			' apply setting
			For Each group In groups.Groups
				If UserSettings.Get.SettingsReport.SelectedBlockGroups.ContainsKey(CStr(group.GroupId)) AndAlso
					UserSettings.Get.SettingsReport.SelectedBlockGroups(CStr(group.GroupId)) Then
					selectedGroupIds.Add(group.GroupId)
				End If
			Next
		Else
			' select everything
			selectedGroupIds = (From group In groups.Groups Select group.GroupId).ToList
		End If

		' convert to groups
		SelectedBlockGroups = From group In groups.Groups Join selected In selectedGroupIds On group.GroupId Equals selected _
							  Select group
	End Sub

	''' <summary>
	''' Runs on every LoadReport, so the filters persist after each rebuild.
	''' </summary>
	Private Sub SaveConfigSettings()
		UserSettings.Get.SettingsReport.ShowInputs = ShowInputs
		UserSettings.Get.SettingsReport.ShowOutputUserDescriptions = UseOutputUserDescription
		UserSettings.Get.SettingsReport.ShowParameters = ShowParameters
		UserSettings.Get.SettingsReport.Reports = _reports.ToXml

		' clear current selections
		For Each group In New BlockGroups().Groups
			' Every known group is first reset to False so deselected groups persist. For example,
			' saved {1:T,2:T} with selection {2} becomes {1:F,2:T}.
			If UserSettings.Get.SettingsReport.SelectedBlockGroups.ContainsKey(CStr(group.GroupId)) Then
				UserSettings.Get.SettingsReport.SelectedBlockGroups(CStr(group.GroupId)) = False
			Else
				UserSettings.Get.SettingsReport.SelectedBlockGroups.Add(CStr(group.GroupId), False)
			End If
		Next

		' set new selections
		If SelectedBlockGroups IsNot Nothing Then
			For Each group In SelectedBlockGroups
				If UserSettings.Get.SettingsReport.SelectedBlockGroups.ContainsKey(CStr(group.GroupId)) Then
					UserSettings.Get.SettingsReport.SelectedBlockGroups(CStr(group.GroupId)) = True
				Else
					UserSettings.Get.SettingsReport.SelectedBlockGroups.Add(CStr(group.GroupId), True)
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Writes the report XML immediately; the controller's own filters persist on the next rebuild.
	''' </summary>
	Private Sub SaveReportSettings(ByVal id As String)
		Dim report = _reports.GetReport(id)
		If report IsNot Nothing AndAlso Not report.IsCustom Then
			' update report values
			report.ShowInputs = ShowInputs
			report.ShowParameters = ShowParameters
			report.UseOutputUserDescriptions = UseOutputUserDescription
			report.SelectedGroups = SelectedBlockGroups.ToList

			' update report collection
			_reports.UpdateReport(report)

			' save settings
			UserSettings.Get.SettingsReport.Reports = _reports.ToXml
		End If
	End Sub
End Class
