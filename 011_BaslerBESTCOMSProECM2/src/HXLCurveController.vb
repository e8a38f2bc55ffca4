' Plots the HXL limit curves for settings groups SG0 and SG1 on a chart with time on a log axis
' against volts/hertz, and ties the screen to the HXL_P block's file, RAM and flash settings.
' InitializeController restores the per-group visibility toggles and builds the graph.
' OnEndInitialization then sets _initializationComplete, loads the screen, enables file/RAM/flash
' handling and starts a 5-second auto refresh. Every ScreenUpdated reloads both curves from the
' block, and UpdateCurveVisibility applies the toggles only after initialization has finished.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports ZedGraph
Partial Public Class HXLCurveController
    Inherits BaseFileRamFlashSettingsController
    ''' <summary>
    ''' This is the same property bag ID that HXLConfigurationController uses.
    ''' </summary>
    Private Const PropBagId = "HXL_P"

    Private WithEvents _view As HXLCurveView
    ''' <summary>
    ''' Stays False until OnEndInitialization. UpdateCurveVisibility does nothing while it is False,
    ''' which covers the LoadCurves call that CreateGraph makes during InitializeController.
    ''' </summary>
    Private _initializationComplete As Boolean
    Private _block As HXLPLogicBlock.HXL_PBlocks = HXLPLogicBlock.HXL_PBlocks.HXL_P
    Private _limitCurveSG0 As CurveItem
    Private _limitCurveSG1 As CurveItem

#Region "Controller Initialization Methods"
    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(View, HXLCurveView)
        ''' Initialize the view's trace mode settings
        _view.ShowSettingsGroup0 = UserSettings.Get().ECM2_LimitCurves.ShowHXL_Group0
        _view.ShowSettingsGroup1 = UserSettings.Get().ECM2_LimitCurves.ShowHXL_Group1

        CreateGraph()
    End Sub

    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ' Set before UpdateScreen, so any curve reload that follows also applies visibility and
        ' refreshes the graph.
        _initializationComplete = True

        ''' get the current flash settings
        UpdateScreen()
        EnableFileRamFlash()
        AutoRefreshTimeIntervalMS = 5000
        StartAutoRefresh()
    End Sub

    Protected Overrides ReadOnly Property PropertyBagID As String
        Get
            Return PropBagId
        End Get
    End Property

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
        _view.Enabled = IsScreenEnabled
    End Sub

    Private Sub CreateGraph()
        ' Despite its name, hyphen holds a single space, so the Y title joins to "Volts/Hertz
        ' (pu)" in English.
        Dim hyphen As String = " "
        With _view.ZedGraphControl
            ZGphUtils.FormatGraph(_view.ZedGraphControl, Color.White)
            .IsEnableZoom = False
            ''' Initialize the axes
            .GraphPane.Title.Text = "HXL "
            .GraphPane.Title.Text &= MLString.ml_string(235, "Curve")
            .GraphPane.Title.FontSpec.Size = 18

            .GraphPane.XAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            ' A log time axis spreads times that range over several decades of seconds across the
            ' chart.
            .GraphPane.XAxis.Type = AxisType.Log
            .GraphPane.YAxis.Scale.MinGrace = 0.01

            .GraphPane.XAxis.Title.Text = MLString.ml_string(598, "Time (seconds)")
            .GraphPane.XAxis.Title.FontSpec.Size = 18

            .GraphPane.YAxis.Title.Text = String.Join(hyphen, {MLString.ml_string(619, "Volts/Hertz"), MLString.ml_string(610, "(pu)")})
            .GraphPane.YAxis.Title.FontSpec.Size = 18

        End With

        ''' Initialize the limit curves
        AddCurves()
        ' AddCurves must run first, because LoadCurves clears and fills _limitCurveSG0 and
        ' _limitCurveSG1 without null checks.
        LoadCurves()
    End Sub


#End Region

    ''' <summary>
    ''' The toggles are applied right away and saved to user settings immediately, not in Destroy.
    ''' </summary>
    Private Sub _view_SettingsGroupVisibilityChanged(sender As Object, e As EventArgs) Handles _view.SettingsGroupVisibilityChanged
        ''' Update the curve visibility
        UpdateCurveVisibility()

        ''' Save the new trace mode settings
        UserSettings.Get().ECM2_LimitCurves.ShowHXL_Group0 = _view.ShowSettingsGroup0
        UserSettings.Get().ECM2_LimitCurves.ShowHXL_Group1 = _view.ShowSettingsGroup1
    End Sub

    Private Sub _view_ShowBlockHelp(sender As Object, e As EventArgs) Handles _view.ShowBlockHelp
        Using block = New HXLPLogicBlock(App, ConfigurationType, _block)
            Dim helpView As New MainLibrary.BlockHelpView
            helpView.Show(View, App, block.GetBlockName)
        End Using
    End Sub

    '' this handler is needed to refresh the graph from flash or file after a reset
    Private Sub OELCurveController_ScreenUpdated() Handles Me.ScreenUpdated
        LoadCurves()
    End Sub

    Private Sub LoadCurves()
        ' When the screen is disabled, the previous points are kept, but visibility is still
        ' reapplied below.
        If IsScreenEnabled() Then
            ''' HXL Curves
            Using block = New HXLPLogicBlock(App, ConfigurationType, _block)
                _limitCurveSG0.Clear()
                ' Points are plotted as the block gives them, with X as time and Y as volts/hertz
                ' and no orientation swap. Clearing first means each reload replaces the points
                ' rather than appending to them.
                Array.ForEach(block.GetLimitCurve(HXLPLogicBlock.SettingsGroup.SG0).ToArray, Sub(pt) _limitCurveSG0.AddPoint(pt.X, pt.Y))

                _limitCurveSG1.Clear()
                Array.ForEach(block.GetLimitCurve(HXLPLogicBlock.SettingsGroup.SG1).ToArray, Sub(pt) _limitCurveSG1.AddPoint(pt.X, pt.Y))
            End Using
        End If
        UpdateCurveVisibility()
    End Sub

    Private Sub UpdateCurveVisibility()

        ' Before OnEndInitialization this skips both the visibility changes and the redraw.
        If _initializationComplete Then
            _limitCurveSG0.IsVisible = _view.ShowSettingsGroup0
            _limitCurveSG0.Label.IsVisible = _view.ShowSettingsGroup0
            _limitCurveSG1.IsVisible = _view.ShowSettingsGroup1
            _limitCurveSG1.Label.IsVisible = _view.ShowSettingsGroup1
            ZGphUtils.Refresh(_view.ZedGraphControl)

        End If
    End Sub

End Class
