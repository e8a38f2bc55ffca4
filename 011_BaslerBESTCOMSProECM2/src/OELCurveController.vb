' Drives the OEL curve screen for one of two blocks, chosen by the numeric view suffix. For each
' of settings groups 0 and 1 it plots four curves: limit, transfer to manual, transfer to
' redundant and trip. Per-unit field current runs on X and time on Y. InitializeController picks
' the block, restores the group show flags from user settings and builds the graph, and
' OnEndInitialization marks setup done, updates the screen and starts a five-second auto refresh.
' On each screen update the curves reload only when the configuration type or a saved block-state
' snapshot has changed, and group toggles are written back to user settings.
Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports ZedGraph
Imports System.Drawing
Imports System.IO

Public Class OELCurveController
	Inherits BaseFileRamFlashSettingsController

	Private Const PropBagId As String = "OELP"
	Private WithEvents _view As OELCurveView

	''' <summary>
	''' False until OnEndInitialization, so the LoadCurves call inside CreateGraph neither sets
	''' visibility nor redraws yet.
	''' </summary>
	Private _initializationComplete As Boolean
	''' <summary>
	''' Stays NA unless the view suffix is 0 or 1.
	''' </summary>
	Private oelpBlock As OELPLogicBlock.OELPBlocks = OELPLogicBlock.OELPBlocks.NA

	''' <summary>
	''' Eight graph items, four per settings group; LoadCurves clears and refills every one, so all
	''' must exist before it runs.
	''' </summary>
	Private _limitCurveSG0 As CurveItem
	Private _limitCurveSG1 As CurveItem
	Private _transferManualSG0 As CurveItem
	Private _transferManualSG1 As CurveItem
	Private _transferRedundantSG0 As CurveItem
	Private _transferRedundantSG1 As CurveItem
	Private _tripSG0 As CurveItem
	Private _tripSG1 As CurveItem
	''' <summary>
	''' Snapshot of the block state taken right after the last reload and compared on the next
	''' screen update; Destroy closes it.
	''' </summary>
	Private _blockState As IO.Stream
	''' <summary>
	''' Starts as NA, so the first valid screen update differs from it and forces a reload without
	''' consulting the still-null snapshot.
	''' </summary>
	Private _lastConfigType As ConfigType = ConfigType.NA

	Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
		MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
		_view = TryCast(MyBase.View, OELCurveView)
		' CInt throws on a non-numeric suffix; any number other than 0 or 1 leaves the block NA
		' and the show flags unset here.
		Select Case CInt(viewNameSuffix)
			Case 0
				oelpBlock = OELPLogicBlock.OELPBlocks.OELP_00
				_view.ShowSettingsGroup0 = UserSettings.Get.ECM2_LimitCurves.ShowOELP00_Group0
				_view.ShowSettingsGroup1 = UserSettings.Get.ECM2_LimitCurves.ShowOELP00_Group1
			Case 1
				oelpBlock = OELPLogicBlock.OELPBlocks.OELP_01
				_view.ShowSettingsGroup0 = UserSettings.Get.ECM2_LimitCurves.ShowOELP01_Group0
				_view.ShowSettingsGroup1 = UserSettings.Get.ECM2_LimitCurves.ShowOELP01_Group1
		End Select
		CreateGraph()
	End Sub

	''' <summary>
	''' Once initialization is complete, we fire off the first run rule sequence. This is to get a
	''' proper posting of information on any custom controls and/or properties, "enabling/disabling"
	''' ensuring range, etc.
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub OnEndInitialization()
		MyBase.OnEndInitialization()
		' Set before UpdateScreen so that visibility updates reached from the refresh are not
		' skipped.
		_initializationComplete = True
		' update the screen on load
		MyBase.UpdateScreen()
		EnableFileRamFlash()
		MyBase.AutoRefreshTimeIntervalMS = 5000
		Me.StartAutoRefresh()
	End Sub

	Protected Overrides ReadOnly Property PropertyBagID As String
		Get
			Return PropBagId
		End Get
	End Property

	''' <summary>
	''' The null checks cover teardown before the graph was built; the snapshot stream is closed
	''' along with the curves.
	''' </summary>
	Public Overrides Sub Destroy()
		If _limitCurveSG0 IsNot Nothing Then
			_limitCurveSG0.Clear()
			_limitCurveSG0 = Nothing
		End If
		If _limitCurveSG1 IsNot Nothing Then
			_limitCurveSG1.Clear()
			_limitCurveSG1 = Nothing
		End If
		If _transferManualSG0 IsNot Nothing Then
			_transferManualSG0.Clear()
			_transferManualSG0 = Nothing
		End If
		If _transferManualSG1 IsNot Nothing Then
			_transferManualSG1.Clear()
			_transferManualSG1 = Nothing
		End If
		If _transferRedundantSG0 IsNot Nothing Then
			_transferRedundantSG0.Clear()
			_transferRedundantSG0 = Nothing
		End If
		If _transferRedundantSG1 IsNot Nothing Then
			_transferRedundantSG1.Clear()
			_transferRedundantSG1 = Nothing
		End If
		If _tripSG0 IsNot Nothing Then
			_tripSG0.Clear()
			_tripSG0 = Nothing
		End If
		If _tripSG1 IsNot Nothing Then
			_tripSG1.Clear()
			_tripSG1 = Nothing
		End If
		If _blockState IsNot Nothing Then
			_blockState.Close()
			_blockState = Nothing
		End If
		MyBase.Destroy()
	End Sub

	Protected Overrides Sub EndRunAllRules()
		MyBase.EndRunAllRules()
		' Greys out the whole view whenever the rules leave the screen disabled.
		_view.Enabled = Me.IsScreenEnabled
	End Sub

	Private Sub CreateGraph()
		Dim separationChar As String = " "
		With _view.ZedGraphControl
			ZGphUtils.FormatGraph(_view.ZedGraphControl, Color.White)
			.IsEnableZoom = False
			.GraphPane.Title.Text = MLString.ml_string(604, "OEL Curve")
			.GraphPane.Title.FontSpec.Size = 18
			.GraphPane.XAxis.Scale.MinGrace = 0.01
			.GraphPane.YAxis.Scale.MinGrace = 0.01
			.GraphPane.XAxis.MajorGrid.IsVisible = True
			.GraphPane.YAxis.MajorGrid.IsVisible = True
			.GraphPane.XAxis.Title.Text = String.Join(separationChar,
				MLString.ml_string(620, "Field Current"),
				MLString.ml_string(610, "(pu)")
				)
			.GraphPane.XAxis.Title.FontSpec.Size = 18
			.GraphPane.YAxis.Title.Text = MLString.ml_string(598, "Time (seconds)")
			.GraphPane.YAxis.Title.FontSpec.Size = 18
			' The time axis is capped at 60 seconds with auto scaling turned off, so curve points
			' above 60 s fall outside the visible pane.
			.GraphPane.YAxis.Scale.Max = 60
			.GraphPane.YAxis.Scale.MaxAuto = False
		End With
		' AddCurves must come first because LoadCurves clears and refills all eight curve fields.
		AddCurves()
		LoadCurves()
	End Sub

	Private Sub _view_SettingsGroupVisibilityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _view.SettingsGroupVisibilityChanged
		UpdateCurveVisibility()
		' Saves the flags under this block's keys; with block NA nothing is saved, though the
		' curves still update.
		Select Case oelpBlock
			Case OELPLogicBlock.OELPBlocks.OELP_00
				UserSettings.Get.ECM2_LimitCurves.ShowOELP00_Group0 = _view.ShowSettingsGroup0
				UserSettings.Get.ECM2_LimitCurves.ShowOELP00_Group1 = _view.ShowSettingsGroup1
			Case OELPLogicBlock.OELPBlocks.OELP_01
				UserSettings.Get.ECM2_LimitCurves.ShowOELP01_Group0 = _view.ShowSettingsGroup0
				UserSettings.Get.ECM2_LimitCurves.ShowOELP01_Group1 = _view.ShowSettingsGroup1
		End Select
	End Sub

	Private Sub _view_ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles _view.ShowBlockHelp
		' The logic block is built only to look up its name and is disposed when the Using ends.
		Using block As New OELPLogicBlock(MyBase.App, ConfigurationType, oelpBlock)
			Dim helpView As New BlockHelpView
			helpView.Show(MyBase.View, MyBase.App, block.GetBlockName)

		End Using
	End Sub

	Private Sub OELCurveController_ScreenUpdated() Handles MyBase.ScreenUpdated
		Using block As New OELPLogicBlock(MyBase.App, ConfigurationType, oelpBlock)
			' An invalid block never triggers a reload, and the snapshot is left as it was.
			If block.IsBlockValid Then
				' OrElse short-circuits, so when the configuration type changed
				' HasBlockStateChanged is not called, which matters on the first pass while
				' _blockState is Nothing. For example, switching the configuration type reloads
				' the curves even if the block state is identical.
				If Not _lastConfigType.Equals(ConfigurationType) OrElse block.HasBlockStateChanged(_blockState) Then
					LoadCurves()
					' A fresh stream receives the state captured after the reload, so the next
					' comparison is made against what is now drawn.
					_blockState = New MemoryStream
					block.GetBlockState(_blockState)
					_lastConfigType = ConfigurationType
				End If
			End If
		End Using
	End Sub

	Private Sub LoadCurves()
		' While the screen is disabled, all eight curves keep whatever points they last had.
		If Me.IsScreenEnabled() Then
			Using block As New OELPLogicBlock(MyBase.App, MyBase.ConfigurationType, oelpBlock)
				_limitCurveSG0.Clear()
				' Each PointF becomes one graph point, X then Y; the same pattern repeats for
				' every curve and group below.
				Array.ForEach((block.GetLimitCurve(OELPLogicBlock.SettingsGroup.SG0)).ToArray, Sub(ByVal pt As PointF)
					_limitCurveSG0.AddPoint(pt.X, pt.Y)
				End Sub)
				_transferManualSG0.Clear()
				Array.ForEach((block.GetTransferToManualCurve(OELPLogicBlock.SettingsGroup.SG0)).ToArray, Sub(ByVal pt As PointF)
					_transferManualSG0.AddPoint(pt.X, pt.Y)
				End Sub)
				_transferRedundantSG0.Clear()
				Array.ForEach((block.GetTransferToRedundantCurve(OELPLogicBlock.SettingsGroup.SG0)).ToArray, Sub(ByVal pt As PointF)
					_transferRedundantSG0.AddPoint(pt.X, pt.Y)
				End Sub)
				_tripSG0.Clear()
				Array.ForEach((block.GetTripCurve(OELPLogicBlock.SettingsGroup.SG0)).ToArray, Sub(ByVal pt As PointF)
					_tripSG0.AddPoint(pt.X, pt.Y)
				End Sub)

				_limitCurveSG1.Clear()
				Array.ForEach((block.GetLimitCurve(OELPLogicBlock.SettingsGroup.SG1)).ToArray, Sub(ByVal pt As PointF)
					_limitCurveSG1.AddPoint(pt.X, pt.Y)
				End Sub)
				_transferManualSG1.Clear()
				Array.ForEach((block.GetTransferToManualCurve(OELPLogicBlock.SettingsGroup.SG1)).ToArray, Sub(ByVal pt As PointF)
					_transferManualSG1.AddPoint(pt.X, pt.Y)
				End Sub)
				_transferRedundantSG1.Clear()
				Array.ForEach((block.GetTransferToRedundantCurve(OELPLogicBlock.SettingsGroup.SG1)).ToArray, Sub(ByVal pt As PointF)
					_transferRedundantSG1.AddPoint(pt.X, pt.Y)
				End Sub)
				_tripSG1.Clear()
				Array.ForEach((block.GetTripCurve(OELPLogicBlock.SettingsGroup.SG1)).ToArray, Sub(ByVal pt As PointF)
					_tripSG1.AddPoint(pt.X, pt.Y)
				End Sub)
			End Using
			UpdateCurveVisibility()
		End If
	End Sub

	Private Sub UpdateCurveVisibility()
		' Also skipped while the screen is disabled; each group's four curves and their labels all
		' follow that group's single show flag.
		If _initializationComplete AndAlso Me.IsScreenEnabled Then
			_limitCurveSG0.IsVisible = _view.ShowSettingsGroup0
			_transferManualSG0.IsVisible = _view.ShowSettingsGroup0
			_transferRedundantSG0.IsVisible = _view.ShowSettingsGroup0
			_tripSG0.IsVisible = _view.ShowSettingsGroup0
			_limitCurveSG0.Label.IsVisible = _view.ShowSettingsGroup0
			_transferManualSG0.Label.IsVisible = _view.ShowSettingsGroup0
			_transferRedundantSG0.Label.IsVisible = _view.ShowSettingsGroup0
			_tripSG0.Label.IsVisible = _view.ShowSettingsGroup0

			_limitCurveSG1.IsVisible = _view.ShowSettingsGroup1
			_transferManualSG1.IsVisible = _view.ShowSettingsGroup1
			_transferRedundantSG1.IsVisible = _view.ShowSettingsGroup1
			_tripSG1.IsVisible = _view.ShowSettingsGroup1
			_limitCurveSG1.Label.IsVisible = _view.ShowSettingsGroup1
			_transferManualSG1.Label.IsVisible = _view.ShowSettingsGroup1
			_transferRedundantSG1.Label.IsVisible = _view.ShowSettingsGroup1
			_tripSG1.Label.IsVisible = _view.ShowSettingsGroup1

			ZGphUtils.Refresh(_view.ZedGraphControl)
		End If
	End Sub
End Class
