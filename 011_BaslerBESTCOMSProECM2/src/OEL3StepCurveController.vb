' Drives the three-step OEL curve screen for one of two blocks, chosen by the numeric view suffix.
' It plots one limit curve for each of settings groups 0 and 1 on a ZedGraph pane, with time on X
' and per-unit field current on Y. InitializeController picks the block, restores each group's
' show flag from user settings and builds the graph. OnEndInitialization then marks setup done,
' updates the screen and starts a five-second auto refresh. Screen updates reload both curves
' while the screen is enabled, and toggling a group hides its curve and legend entry and writes
' the choice back to user settings.
Imports System.Drawing
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph
Imports Basler.ConfigSettings


Public Class OEL3StepCurveController
    Inherits BaseFileRamFlashSettingsController

    Private Const PropBagId As String = "OEL_3STP"
    Private WithEvents _view As OEL3StepCurveView

    ''' <summary>
    ''' Stays False until OnEndInitialization, so the LoadCurves call made from CreateGraph during
    ''' InitializeController leaves visibility untouched.
    ''' </summary>
    Private _initializationComplete As Boolean
    ''' <summary>
    ''' Stays NA unless the view suffix is 0 or 1; it selects which block the curves, help and saved
    ''' flags belong to.
    ''' </summary>
    Private oelpBlock As OEL3STPLogicBlock.OEL_3STPBlocks = OEL3STPLogicBlock.OEL_3STPBlocks.NA

    ''' <summary>
    ''' One graph item per settings group; LoadCurves calls Clear on them, so they must exist before
    ''' it runs.
    ''' </summary>
    Private _limitCurveSG0 As CurveItem
    Private _limitCurveSG1 As CurveItem

    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(MyBase.View, OEL3StepCurveView)
        ' CInt throws on a non-numeric suffix; any number other than 0 or 1 leaves the block NA
        ' and the show flags unset here.
        Select Case CInt(viewNameSuffix)
            Case 0
                oelpBlock = OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_00
                _view.ShowSettingsGroup0 = UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP00_Group0
                _view.ShowSettingsGroup1 = UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP00_Group1
            Case 1
                oelpBlock = OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_01
                _view.ShowSettingsGroup0 = UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP01_Group0
                _view.ShowSettingsGroup1 = UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP01_Group1
        End Select
        ' Runs after the block is chosen, because the first curve load inside it reads from that
        ' block.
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
        ' Set before UpdateScreen so that visibility updates reached from the refresh are applied
        ' instead of skipped.
        _initializationComplete = True
        ' update the screen on load
        MyBase.UpdateScreen()
        EnableFileRamFlash()
        ' 5000 ms gives a refresh every five seconds.
        MyBase.AutoRefreshTimeIntervalMS = 5000
        Me.StartAutoRefresh()
    End Sub

    Protected Overrides ReadOnly Property PropertyBagID As String
        Get
            Return PropBagId
        End Get
    End Property

    ''' <summary>
    ''' The null checks cover a controller torn down before its curves were created.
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
            .GraphPane.Title.Text = MLString.ml_string(621, "3 Step OEL Curve")
            .GraphPane.Title.FontSpec.Size = 18
            .GraphPane.XAxis.Scale.MinGrace = 0.01
            .GraphPane.YAxis.Scale.MinGrace = 0.01
            .GraphPane.XAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            .GraphPane.XAxis.Title.Text = MLString.ml_string(598, "Time (seconds)")
            .GraphPane.XAxis.Title.FontSpec.Size = 18
            .GraphPane.YAxis.Title.Text = String.Join(separationChar,
                MLString.ml_string(620, "Field Current"),
                MLString.ml_string(610, "(pu)")
                )
            .GraphPane.YAxis.Title.FontSpec.Size = 18
        End With
        ' AddCurves must come first because LoadCurves clears and refills the curve fields.
        AddCurves()
        LoadCurves()
    End Sub

    Private Sub _view_SettingsGroupVisibilityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _view.SettingsGroupVisibilityChanged
        UpdateCurveVisibility()
        ' Saves the flags under this block's keys; with block NA nothing is saved, though the
        ' curves still update.
        Select Case oelpBlock
            Case OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_00
                UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP00_Group0 = _view.ShowSettingsGroup0
                UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP00_Group1 = _view.ShowSettingsGroup1
            Case OEL3STPLogicBlock.OEL_3STPBlocks.OEL_3STP_01
                UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP01_Group0 = _view.ShowSettingsGroup0
                UserSettings.Get.ECM2_LimitCurves.ShowOEL_3STP01_Group1 = _view.ShowSettingsGroup1
        End Select
    End Sub

    Private Sub _view_ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles _view.ShowBlockHelp
        ' The logic block is built only to look up its name and is disposed when the Using ends.
        Using block As New OEL3STPLogicBlock(MyBase.App, ConfigurationType, oelpBlock)
            Dim helpView As New Basler.BESTCOMSPro.MainLibrary.BlockHelpView
            helpView.Show(MyBase.View, MyBase.App, block.GetBlockName)

        End Using
    End Sub

    Private Sub OELCurveController_ScreenUpdated() Handles MyBase.ScreenUpdated
        LoadCurves()
    End Sub

    Private Sub LoadCurves()
        ' While the screen is disabled, the curves keep whatever points they last had.
        If Me.IsScreenEnabled() Then
            Using block As New OEL3STPLogicBlock(MyBase.App, MyBase.ConfigurationType, oelpBlock)
                _limitCurveSG0.Clear()
                ' Each PointF becomes one graph point, X then Y; an empty curve leaves the item
                ' empty.
                Array.ForEach((block.GetLimitCurve(OEL3STPLogicBlock.SettingsGroup.SG0)).ToArray, Sub(ByVal pt As PointF)
                                                                                                      _limitCurveSG0.AddPoint(pt.X, pt.Y)
                                                                                                  End Sub)
                _limitCurveSG1.Clear()
                Array.ForEach((block.GetLimitCurve(OEL3STPLogicBlock.SettingsGroup.SG1)).ToArray, Sub(ByVal pt As PointF)
                                                                                                      _limitCurveSG1.AddPoint(pt.X, pt.Y)
                                                                                                  End Sub)
            End Using
            UpdateCurveVisibility()
        End If
    End Sub

    Private Sub UpdateCurveVisibility()
        ' Skipped during initialization; each curve and its legend label are shown or hidden
        ' together, then the control is redrawn.
        If _initializationComplete Then
            _limitCurveSG0.IsVisible = _view.ShowSettingsGroup0
            _limitCurveSG0.Label.IsVisible = _view.ShowSettingsGroup0

            _limitCurveSG1.IsVisible = _view.ShowSettingsGroup1
            _limitCurveSG1.Label.IsVisible = _view.ShowSettingsGroup1

            ZGphUtils.Refresh(_view.ZedGraphControl)
        End If
    End Sub
End Class
