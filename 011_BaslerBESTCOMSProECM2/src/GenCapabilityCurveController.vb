' Draws a generator capability chart in ZedGraph: a unit half-circle, the live operating point,
' and the SG0 and SG1 curves of the MEL and UEL blocks, with either real power P or reactive power
' Q on the horizontal axis. InitializeController copies the saved display toggles into the view
' before CreateGraph, because the axis setup and the unit curve both depend on the chosen
' orientation. When connected, auto refresh is started, and the ScreenUpdated handler rereads the
' three logic blocks from the file configuration, rebuilds the point lists and redraws once at the
' end. Destroy writes the toggles back to user settings and empties the curves.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports ZedGraph

Partial Public Class GenCapabilityCurveController
    Inherits BaseEZSettingsMeterController
    Private ReadOnly sg0Legend As String = MLString.ml_string(588, "SG0")
    Private ReadOnly sg1Legend As String = MLString.ml_string(589, "SG1")

#Region "View and Model Variables"
    Private WithEvents _view As GenCapabilityCurveView
    ''' <summary>
    ''' Curve for the operating point. ScreenUpdated moves only its first point, together with the
    ''' pane's first graph object, which is placed beside that point.
    ''' </summary>
    Private _powerCurve As CurveItem
    Private _unitCurve As CurveItem
    ''' <summary>
    ''' Limit curves, one per settings group. ScreenUpdated clears and refills them without null
    ''' checks, so they must exist before the first update runs.
    ''' </summary>
    Private _melCurveSG0, _melCurveSG1 As CurveItem
    Private _uelCurveSG0, _uelCurveSG1 As CurveItem
#End Region

#Region "Controller Initialization Methods"
    ''' <summary>
    ''' The order matters here: the view is cast, then the user's toggles are copied into it, then
    ''' the graph is built from those toggles, and only then is refreshing started.
    ''' </summary>
    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(View, GenCapabilityCurveView)

        ' Initialize the view's trace mode settings
        _view.ShowOperatingPoint = UserSettings.Get().ECM2_CapabilityCurve.ShowOperatingPoint
        _view.ShowMEL_Group0Curve = UserSettings.Get().ECM2_CapabilityCurve.ShowMEL_Group0
        _view.ShowMEL_Group1Curve = UserSettings.Get().ECM2_CapabilityCurve.ShowMEL_Group1
        _view.ShowUEL_Group0Curve = UserSettings.Get().ECM2_CapabilityCurve.ShowUEL_Group0
        _view.ShowUEL_Group1Curve = UserSettings.Get().ECM2_CapabilityCurve.ShowUEL_Group1
        _view.SetRealPowerOnXAxis = UserSettings.Get().ECM2_CapabilityCurve.PlotWithRealPowerOnXAxis

        ' This must follow the toggle copies, because InitializeAxes and AddUnitCurve read
        ' SetRealPowerOnXAxis to choose the axis titles, which axis is pinned at zero, and how the
        ' half-circle is oriented.
        CreateGraph()

        ' Auto refresh is started only while the application is connected. The interval comes from
        ' the user's meter refresh setting.
        If app.IsConnected Then
            ' Start screen auto update
            AutoRefreshTimeIntervalMS = UserSettings.Get().Core.MeterRefreshInterval
            StartAutoRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors InitializeController by storing the view's toggles, including the current
    ''' orientation, so the screen reopens the same way. Each curve is then emptied and released
    ''' before the base teardown runs.
    ''' </summary>
    Public Overrides Sub Destroy()
        If _view IsNot Nothing Then
            ' Save the view's trace mode settings
            UserSettings.Get().ECM2_CapabilityCurve.ShowOperatingPoint = _view.ShowOperatingPoint
            UserSettings.Get().ECM2_CapabilityCurve.ShowMEL_Group0 = _view.ShowMEL_Group0Curve
            UserSettings.Get().ECM2_CapabilityCurve.ShowMEL_Group1 = _view.ShowMEL_Group1Curve
            UserSettings.Get().ECM2_CapabilityCurve.ShowUEL_Group0 = _view.ShowUEL_Group0Curve
            UserSettings.Get().ECM2_CapabilityCurve.ShowUEL_Group1 = _view.ShowUEL_Group1Curve
            UserSettings.Get().ECM2_CapabilityCurve.PlotWithRealPowerOnXAxis = _view.SetRealPowerOnXAxis
        End If

        ' The null checks let teardown proceed even if graph creation never assigned a given
        ' curve.
        If _powerCurve IsNot Nothing Then
            _powerCurve.Clear()
            _powerCurve = Nothing
        End If

        If _unitCurve IsNot Nothing Then
            _unitCurve.Clear()
            _unitCurve = Nothing
        End If

        If _melCurveSG0 IsNot Nothing Then
            _melCurveSG0.Clear()
            _melCurveSG0 = Nothing
        End If

        If _melCurveSG1 IsNot Nothing Then
            _melCurveSG1.Clear()
            _melCurveSG1 = Nothing
        End If

        If _uelCurveSG0 IsNot Nothing Then
            _uelCurveSG0.Clear()
            _uelCurveSG0 = Nothing
        End If

        If _uelCurveSG1 IsNot Nothing Then
            _uelCurveSG1.Clear()
            _uelCurveSG1 = Nothing
        End If

        MyBase.Destroy()
    End Sub

    ''' <summary>
    ''' The pane is formatted, titled and given its axes before any curves are added. InitializeAxes
    ''' also calls AddUnitCurve, and AddUnitCurve first removes its earlier curve, so the repeat
    ''' call below still leaves a single unit curve.
    ''' </summary>
    Private Sub CreateGraph()
        ZGphUtils.FormatGraph(_view.ZedGraphControl, Color.WhiteSmoke)
        _view.ZedGraphControl.IsEnableZoom = False
        _view.ZedGraphControl.GraphPane.Title.Text = MLString.ml_string(591, "Generator Capability Curve")
        _view.ZedGraphControl.GraphPane.Title.FontSpec.Size = 18

        InitializeAxes()

        AddUnitCurve()
        AddPowerCurve()
        AddMELCurve()
        AddUELCurve()
    End Sub

    ''' <summary>
    ''' Also used as the orientation-change handler, so it rewrites the titles and scale flags for
    ''' whichever layout is selected and rebuilds the unit curve to match. The P axis is pinned at 0
    ''' with MinAuto turned off, while the Q axis autoscales so that negative values remain visible.
    ''' </summary>
    Private Sub InitializeAxes()
        With _view.ZedGraphControl

            ' Modify Axis min/max so that we don't get 0 value on axes
            .GraphPane.XAxis.Scale.MinGrace = 0.01
            .GraphPane.YAxis.Scale.MinGrace = 0.01

            ' P on X: the X axis starts at 0 and Q runs vertically. The Else branch swaps the
            ' roles and also turns on a vertical zero line at Q = 0.
            If _view.SetRealPowerOnXAxis Then
                .GraphPane.XAxis.Title.Text = "P"
                .GraphPane.XAxis.Title.FontSpec.Size = 18
                .GraphPane.XAxis.Scale.Min = 0
                .GraphPane.XAxis.Scale.MinAuto = False

                .GraphPane.YAxis.Title.Text = "Q"
                .GraphPane.YAxis.Title.FontSpec.Size = 18
                .GraphPane.YAxis.Title.FontSpec.Angle = -270
                .GraphPane.YAxis.Scale.MinAuto = True
            Else
                .GraphPane.XAxis.Title.Text = "Q"
                .GraphPane.XAxis.Title.FontSpec.Size = 18
                .GraphPane.XAxis.Scale.MinAuto = True

                .GraphPane.YAxis.Title.Text = "P"
                .GraphPane.YAxis.Title.FontSpec.Size = 18
                .GraphPane.YAxis.Title.FontSpec.Angle = -270
                .GraphPane.YAxis.Scale.Min = 0
                .GraphPane.YAxis.Scale.MinAuto = False

                '================================
                'Added this line per DE14579
                .GraphPane.XAxis.MajorGrid.IsZeroLine = True
                '================================
            End If
        End With

        AddUnitCurve()
    End Sub

    ''' <summary>
    ''' Builds a half-circle of radius 1 in axis units. With P on X, each point is (cos a, sin a),
    ''' so a = 0 gives (1, 0) and a = 90 gives about (0, 1): the right half. With Q on X, each point
    ''' is (sin a, cos a), so a = -90 gives (-1, 0) and a = 0 gives (0, 1): the upper half.
    ''' </summary>
    Private Sub AddUnitCurve()
        If _unitCurve IsNot Nothing Then
            _view.ZedGraphControl.GraphPane.CurveList.Remove(_unitCurve)
        End If

        ' formulation from Gen_PQ to PV conversion
        Dim pts As New List(Of ZGphPoint)
        Dim angle As Double
        ' A Double loop in steps of 0.1 degree gives roughly 1,800 points; floating-point
        ' accumulation can decide whether the exact 90 endpoint is included.
        For angle = -90.0 To 90.0 Step 0.1
            If _view.SetRealPowerOnXAxis Then
                ' for screen 22.1.7
                pts.Add(New ZGphPoint(Math.Cos(angle * Math.PI / 180.0), Math.Sin(angle * Math.PI / 180.0))) 'rotated
            Else
                ' for screen 23.1.7
                pts.Add(New ZGphPoint(Math.Sin(angle * Math.PI / 180.0), Math.Cos(angle * Math.PI / 180.0))) 'rotated
            End If
        Next
        ' The returned curve is kept so that the next call can remove it from the pane before
        ' drawing again.
        _unitCurve = ZGphUtils.Line.Show(_view.ZedGraphControl, pts, Color.Black, "unitCurve", String.Empty)
    End Sub
#End Region

#Region "Controller Model Update Methods"
    ''' <summary>
    ''' Runs on each screen update. Each block is opened from the file configuration and disposed by
    ''' its Using, and all three sections follow the same pattern: when the block is assigned,
    ''' refresh its data; in every case, set visibility and the view's enabled state from
    ''' assignment.
    ''' </summary>
    Private Sub GenCapabilityCurveController_ScreenUpdated() Handles Me.ScreenUpdated
        ' Update the power curve object as needed
        Using block = New MetGenLogicBlock(App, ConfigType.File)

            If _powerCurve IsNot Nothing Then
                ' When the block is unassigned, the point keeps its last coordinates and is only
                ' hidden.
                Dim assigned As Boolean = block.IsAssigned()
                If assigned Then
                    ' Arrow changed 13250
                    ' Update the location of the power curve point
                    If _view.SetRealPowerOnXAxis Then
                        _powerCurve.Points(0).X = block.MW
                        _powerCurve.Points(0).Y = block.MVAR
                        ' The label is offset by 0.01 on both axes and left-aligned, so its text
                        ' starts just beside the point. For example, MW 0.8 and MVAR 0.3 with P on
                        ' X put the point at (0.8, 0.3) and the label at (0.81, 0.31).
                        _view.ZedGraphControl.GraphPane.GraphObjList(0).Location = New Location(block.MW + 0.01, block.MVAR + 0.01, CoordType.AxisXYScale, AlignH.Left, AlignV.Center)

                    Else
                        _powerCurve.Points(0).Y = block.MW
                        _powerCurve.Points(0).X = block.MVAR
                        _view.ZedGraphControl.GraphPane.GraphObjList(0).Location = New Location(block.MVAR + 0.01, block.MW + 0.01, CoordType.AxisXYScale, AlignH.Left, AlignV.Center)
                    End If
                End If
                '  set the visibility property
                _powerCurve.IsVisible = assigned AndAlso _view.ShowOperatingPoint
                ' The point and its label share one visibility rule, while OperatingPointEnabled
                ' is set from assignment alone, independent of the user's show toggle.
                _view.ZedGraphControl.GraphPane.GraphObjList(0).IsVisible = assigned AndAlso _view.ShowOperatingPoint
                _view.OperatingPointEnabled = assigned
            End If
        End Using

        ' Update the MEL curve point
        Using block = New MEL_LogicBlock(App, ConfigType.File)
            Dim assigned As Boolean = block.IsAssigned()

            If assigned Then
                ' The curve is cleared and refilled on every update, so changed settings,
                ' including a different number of points, replace the old curve. The lambda swaps
                ' P and Q to suit the orientation.
                _melCurveSG0.Clear()
                Array.ForEach(block.GetCurveList(MEL_LogicBlock.SettingsGroup.SG0).ToArray, Sub(pt)
                                                                                                 If _view.SetRealPowerOnXAxis Then
                                                                                                     _melCurveSG0.AddPoint(pt.P, pt.Q)
                                                                                                 Else
                                                                                                     _melCurveSG0.AddPoint(pt.Q, pt.P)
                                                                                                 End If
                                                                                             End Sub)

                _melCurveSG1.Clear()
                Array.ForEach(block.GetCurveList(MEL_LogicBlock.SettingsGroup.SG1).ToArray, Sub(pt)
                                                                                                 If _view.SetRealPowerOnXAxis Then
                                                                                                     _melCurveSG1.AddPoint(pt.P, pt.Q)
                                                                                                 Else
                                                                                                     _melCurveSG1.AddPoint(pt.Q, pt.P)
                                                                                                 End If
                                                                                             End Sub)

                ' Only SG0 and SG1 are handled; any other value leaves both active flags as they
                ' were.
                Select Case block.GetActiveSettingsGroup()
                    Case MEL_LogicBlock.SettingsGroup.SG0
                        _view.MelGroup0Active = True
                        _view.MelGroup1Active = False
                    Case MEL_LogicBlock.SettingsGroup.SG1
                        _view.MelGroup0Active = False
                        _view.MelGroup1Active = True
                End Select
            Else
                ' When the block is unassigned, neither group is marked active, and the old points
                ' stay in the curves but are hidden below.
                _view.MelGroup0Active = False
                _view.MelGroup1Active = False
            End If

            _melCurveSG0.IsVisible = assigned AndAlso _view.ShowMEL_Group0Curve
            _melCurveSG1.IsVisible = assigned AndAlso _view.ShowMEL_Group1Curve
            ' Hiding the label also removes the curve's legend entry.
            _melCurveSG0.Label.IsVisible = assigned AndAlso _view.ShowMEL_Group0Curve
            _melCurveSG1.Label.IsVisible = assigned AndAlso _view.ShowMEL_Group1Curve
            _view.MelEnabled = assigned
        End Using

        ' Update the UEL curve object as needed
        Using block = New UEL_LogicBlock(App, ConfigType.File)
            Dim assigned As Boolean = block.IsAssigned()

            ' Same pattern as the MEL section, applied to the UEL block's two settings groups.
            If assigned Then
                _uelCurveSG0.Clear()
                Array.ForEach(block.GetCurveList(UEL_LogicBlock.SettingsGroup.SG0).ToArray, Sub(pt)
                                                                                                 If _view.SetRealPowerOnXAxis Then
                                                                                                     _uelCurveSG0.AddPoint(pt.P, pt.Q)
                                                                                                 Else
                                                                                                     _uelCurveSG0.AddPoint(pt.Q, pt.P)
                                                                                                 End If
                                                                                             End Sub)

                _uelCurveSG1.Clear()
                Array.ForEach(block.GetCurveList(UEL_LogicBlock.SettingsGroup.SG1).ToArray, Sub(pt)
                                                                                                 If _view.SetRealPowerOnXAxis Then
                                                                                                     _uelCurveSG1.AddPoint(pt.P, pt.Q)
                                                                                                 Else
                                                                                                     _uelCurveSG1.AddPoint(pt.Q, pt.P)
                                                                                                 End If
                                                                                             End Sub)

                Select Case block.GetActiveSettingsGroup()
                    Case UEL_LogicBlock.SettingsGroup.SG0
                        _view.UelGroup0Active = True
                        _view.UelGroup1Active = False
                    Case UEL_LogicBlock.SettingsGroup.SG1
                        _view.UelGroup0Active = False
                        _view.UelGroup1Active = True
                End Select
            Else
                _view.UelGroup0Active = False
                _view.UelGroup1Active = False
            End If

            _uelCurveSG0.IsVisible = assigned AndAlso _view.ShowUEL_Group0Curve
            _uelCurveSG1.IsVisible = assigned AndAlso _view.ShowUEL_Group1Curve
            _uelCurveSG0.Label.IsVisible = assigned AndAlso _view.ShowUEL_Group0Curve
            _uelCurveSG1.Label.IsVisible = assigned AndAlso _view.ShowUEL_Group1Curve
            _view.UelEnabled = assigned
        End Using

        ' A single refresh after all three blocks, so the chart redraws once per update.
        ZGphUtils.Refresh(_view.ZedGraphControl)
    End Sub

    ''' <summary>
    ''' Only the axes and the unit curve are rebuilt here. The operating point and the MEL and UEL
    ''' points take the new orientation when ScreenUpdated next runs, since it checks
    ''' SetRealPowerOnXAxis for every point.
    ''' </summary>
    Private Sub _view_GraphOrientationChanged(sender As Object, e As EventArgs) Handles _view.GraphOrientationChanged
        InitializeAxes()
    End Sub

#End Region

#Region "Controller Rule Methods"
    ''' <summary>
    ''' The message is set before the check so it is ready whenever the rule fails. The result is
    ''' False if any of the three blocks is unassigned.
    ''' </summary>
    Private Function CheckRule_AllBlocksScreenAvailable(ruleid As String) As Boolean
        _rules.ScreenRules.SetRuleMessage(ruleid, MLString.ml_string(453, "This screen is disabled because one or more blocks associated with the screen are not assigned to the current configuration"))
        Using block1 = New MetGenLogicBlock(App, ConfigType.File)
            Using block2 = New MEL_LogicBlock(App, ConfigType.File)
                Using block3 = New UEL_LogicBlock(App, ConfigType.File)
                    ' OrElse stops at the first unassigned block, and the nested Usings still
                    ' dispose all three blocks on the early Return.
                    If Not block1.IsAssigned() OrElse Not block2.IsAssigned() OrElse Not block3.IsAssigned() Then
                        Return False
                    End If
                End Using
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Checks the blocks in the order MetGen, MEL, UEL. A later block is opened only if every
    ''' earlier one was valid.
    ''' </summary>
    Private Function CheckRule_AllBlockVersionsValid(ruleid As String) As Boolean
        _rules.ScreenRules.SetRuleMessage(ruleid, ScreenDisabledInvalidBlockVersionMessage)
        Dim blockValid = True
        Using block1 As New MetGenLogicBlock(App, ConfigType.File)
            blockValid = block1.IsBlockValid
        End Using
        If blockValid Then
            Using block2 As New MEL_LogicBlock(App, ConfigType.File)
                blockValid = block2.IsBlockValid
            End Using
        End If
        If blockValid Then
            Using block3 As New UEL_LogicBlock(App, ConfigType.File)
                blockValid = block3.IsBlockValid
            End Using
        End If
        Return blockValid
    End Function

    Protected Overrides Sub EndRunAllRules()
        MyBase.EndRunAllRules()
        ' Applied after the base class has evaluated all rules, so the view's enabled state
        ' follows the combined result.
        _view.Enabled = IsScreenEnabled
    End Sub
#End Region


End Class
