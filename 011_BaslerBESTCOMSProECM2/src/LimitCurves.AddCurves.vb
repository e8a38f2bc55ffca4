Imports ZedGraph

' The curve-creating parts of the limit curve screens: each graph's curves are added empty, with
' their legends, and filled by the screen's LoadCurves / ScreenUpdated.

Partial Public Class OELCurveController
    ''' <summary>
    ''' There are eight curves: four kinds for SG0, then the same four for SG1. Both groups share
    ''' colors per kind, and SG1 is told apart only by square markers. Each legend joins its parts
    ''' with one space, and only "Limit" and the group names go through ml_string; the other labels
    ''' are fixed text.
    ''' </summary>
    Private Sub AddCurves()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        Dim sg0 As String = ml_string(588, "SG0")
        Dim sg1 As String = ml_string(589, "SG1")
        ' Each curve starts with an empty PointPairList, so it exists and shows in the legend
        ' before any data arrives. Later loads fill the points of the LineItem kept in each field.
        _limitCurveSG0 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), sg0), New PointPairList, Color.Blue, SymbolType.None)
        _transferManualSG0 = pane.AddCurve(String.Join(" ", "Transfer to Manual", sg0), New PointPairList, Color.Green, SymbolType.None)
        _transferRedundantSG0 = pane.AddCurve(String.Join(" ", "Transfer to Redundant", sg0), New PointPairList, Color.Orange, SymbolType.None)
        _tripSG0 = pane.AddCurve(String.Join(" ", "Trip", sg0), New PointPairList, Color.Red, SymbolType.None)
        _limitCurveSG1 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), sg1), New PointPairList, Color.Blue, SymbolType.Square)
        _transferManualSG1 = pane.AddCurve(String.Join(" ", "Transfer to Manual", sg1), New PointPairList, Color.Green, SymbolType.Square)
        _transferRedundantSG1 = pane.AddCurve(String.Join(" ", "Transfer to Redundant", sg1), New PointPairList, Color.Orange, SymbolType.Square)
        _tripSG1 = pane.AddCurve(String.Join(" ", "Trip", sg1), New PointPairList, Color.Red, SymbolType.Square)
    End Sub
End Class

Partial Public Class OEL3StepCurveController
    Private Sub AddCurves()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        ' Only two limit curves are added here, told apart by both color and marker: blue circles
        ' for SG0 and red squares for SG1.
        _limitCurveSG0 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), ml_string(588, "SG0")), New PointPairList, Color.Blue, SymbolType.Circle)
        _limitCurveSG1 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), ml_string(589, "SG1")), New PointPairList, Color.Red, SymbolType.Square)
    End Sub
End Class

Partial Public Class HXLCurveController
    Private Sub AddCurves()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        ' These are the same two curves as the three-step OEL graph, with the same colors and
        ' markers.
        _limitCurveSG0 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), ml_string(588, "SG0")), New PointPairList, Color.Blue, SymbolType.Circle)
        _limitCurveSG1 = pane.AddCurve(String.Join(" ", ml_string(600, "Limit"), ml_string(589, "SG1")), New PointPairList, Color.Red, SymbolType.Square)
    End Sub
End Class

Partial Public Class GenCapabilityCurveController
    ''' <summary>
    ''' The operating point: one point, with its label as the first entry of GraphObjList.
    ''' </summary>
    Private Sub AddPowerCurve()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        Dim points As New PointPairList
        ' The single point starts at the origin with no legend text. The curve stays hidden until
        ' it is made visible.
        points.Add(0, 0)
        _powerCurve = pane.AddCurve(String.Empty, points, Color.Black, SymbolType.Circle)
        _powerCurve.IsVisible = False
        ' The label sits at 0.01, 0.01 in axis units, left-aligned and vertically centered. It
        ' starts hidden, like its point.
        Dim label As New TextObj("P, Q", 0.01, 0.01, CoordType.AxisXYScale, AlignH.Left, AlignV.Center)
        label.IsVisible = False
        ' Insert at 0, rather than Add, keeps the label first even when other objects are already
        ' in the list.
        pane.GraphObjList.Insert(0, label)
    End Sub

    Private Sub AddMELCurve()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        ' Both MEL curves are blue, and the SG1 one is marked with squares.
        _melCurveSG0 = pane.AddCurve(String.Join(" ", "MEL", ml_string(588, "SG0")), New PointPairList, Color.Blue, SymbolType.None)
        _melCurveSG1 = pane.AddCurve(String.Join(" ", "MEL", ml_string(589, "SG1")), New PointPairList, Color.Blue, SymbolType.Square)
    End Sub

    Private Sub AddUELCurve()
        Dim pane As GraphPane = _view.ZedGraphControl.GraphPane
        ' Both UEL curves are red, so the UEL pair differs from the MEL pair by color.
        _uelCurveSG0 = pane.AddCurve(String.Join(" ", "UEL", ml_string(588, "SG0")), New PointPairList, Color.Red, SymbolType.None)
        _uelCurveSG1 = pane.AddCurve(String.Join(" ", "UEL", ml_string(589, "SG1")), New PointPairList, Color.Red, SymbolType.Square)
    End Sub
End Class
