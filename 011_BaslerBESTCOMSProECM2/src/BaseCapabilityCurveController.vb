Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph

''' <summary>
''' P-Q capability curve screen of a limiter block with two settings groups (MEL, UEL). Plots
''' the limit, transfer and trip curves of each group, lists the limit points of each group in
''' a grid, and writes a point edited in a grid or dragged on the graph back to the block.
''' </summary>
Public MustInherit Class BaseCapabilityCurveController
    Inherits BaseFileRamFlashSettingsController

    ''' <summary>
    ''' Each value doubles as the index into the three curve arrays and as the Tag of its point
    ''' grid.
    ''' </summary>
    Public Enum SettingsGroup
        SG0 = 0
        SG1 = 1
    End Enum

    ''' <summary>Columns of the point grids (the view's column FieldNames).</summary>
    Public Enum TableColumns
        ''' <summary>
        ''' ToString of each member names a DataTable column in ReloadWorksheet, so a rename must
        ''' match the view's FieldNames.
        ''' </summary>
        Point
        Real
        Reactive
    End Enum

    ''' <summary>
    ''' P is plotted on the X axis and Q on the Y axis, both in per unit.
    ''' </summary>
    Public Class PQPoint
        Public Property P As Double
        Public Property Q As Double
    End Class

    Private WithEvents _view As BaseCapabilityCurveView
    ''' <summary>
    ''' Bounds of 1 give two elements per array, one per settings group.
    ''' </summary>
    Private ReadOnly _limitCurves(1) As LineItem
    Private ReadOnly _transferCurves(1) As LineItem
    Private ReadOnly _tripCurves(1) As LineItem
    ''' <summary>True while the user edits a point: the auto refresh leaves the curves alone.</summary>
    Private _editing As Boolean

    Protected MustOverride ReadOnly Property BlockName As String
    Protected MustOverride ReadOnly Property Curve1Legend As String
    Protected MustOverride ReadOnly Property Curve2Legend As String
    Protected MustOverride ReadOnly Property GraphTitle As String
    ''' <summary>
    ''' Read once at initialization and written back whenever the view's group check boxes change.
    ''' </summary>
    Protected MustOverride Property ShowSettingsGroup0Curve As Boolean
    Protected MustOverride Property ShowSettingsGroup1Curve As Boolean
    Protected MustOverride Function GetLimitCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
    Protected MustOverride Function GetTransferCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
    Protected MustOverride Function GetTripCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
    Protected MustOverride Sub UpdatePoint(ByVal group As SettingsGroup, ByVal pointNumber As Integer, ByVal point As PQPoint)

    Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        _view = TryCast(MyBase.View, BaseCapabilityCurveView)
        _view.ShowSettingsGroup0 = ShowSettingsGroup0Curve
        _view.ShowSettingsGroup1 = ShowSettingsGroup1Curve
        ' The graph is built after visibility is set; the curves are empty until the first
        ' RedrawCurves.
        CreateGraph()
    End Sub

    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ' Loads data once before auto refresh starts; each later ScreenUpdated, every 5000 ms,
        ' redraws unless an edit is in progress.
        MyBase.UpdateScreen()
        EnableFileRamFlash()
        MyBase.AutoRefreshTimeIntervalMS = 5000
        Me.StartAutoRefresh()
    End Sub

    Protected Overrides Sub EndRunAllRules()
        MyBase.EndRunAllRules()
        ' Disabling the view also blocks grid edits; IsCurveEditable separately blocks graph
        ' drags.
        _view.Enabled = Me.IsScreenEnabled
    End Sub

    ''' <summary>
    ''' A limit curve's points can be dragged on the graph; the transfer and trip curves follow
    ''' from them.
    ''' </summary>
    Public Function IsCurveEditable(ByVal curve As CurveItem) As Boolean
        ' IndexOf compares references, so only the two limit curves can be edited; the transfer
        ' and trip curves never can.
        Return Me.IsScreenEnabled AndAlso Array.IndexOf(_limitCurves, curve) >= 0
    End Function

    ''' <summary>
    ''' A row of a point grid was edited: group is the grid's Tag.
    ''' </summary>
    Public Sub UpdatePoint(ByVal group As Object, ByVal pointNumber As Object, ByVal real As Object, ByVal reactive As Object)
        ' The grid's boxed values are converted here; a value that cannot convert throws before
        ' _editing is cleared.
        UpdatePoint(CType(group, SettingsGroup), CInt(pointNumber), New PQPoint With {.P = CDbl(real), .Q = CDbl(reactive)})
        _editing = False
        ' The redraw reloads from the block, so the grid and graph show what GetLimitCurveData
        ' returns after the write.
        RedrawCurves()
    End Sub

    ''' <summary>
    ''' A point of a limit curve was dragged on the graph.
    ''' </summary>
    Public Sub UpdatePoint(ByVal curve As CurveItem, ByVal index As Integer)
        ' A curve's position in _limitCurves is its group number, e.g. curve 1 maps to SG1.
        Dim group As Integer = Array.IndexOf(_limitCurves, curve)
        If group >= 0 Then
            ' Grid rows are numbered from 1, so dragging the point at index 2 updates point 3.
            UpdatePoint(CType(group, SettingsGroup), index + 1, New PQPoint With {.P = curve.Points(index).X, .Q = curve.Points(index).Y})
        End If
        ' Cleared even when the curve is not a limit curve, so auto refresh resumes either way.
        _editing = False
        RedrawCurves()
    End Sub

    Private Sub CreateGraph()
        With _view.ZedGraphControl
            ZGphUtils.FormatGraph(_view.ZedGraphControl, Color.White)
            .IsEnableZoom = False
            .GraphPane.Title.Text = GraphTitle
            .GraphPane.XAxis.Title.Text = String.Join(" ", ml_string(519, "Real Power"), ml_string(610, "(pu)"))
            .GraphPane.YAxis.Title.Text = String.Join(" ", ml_string(521, "Reactive Power"), ml_string(610, "(pu)"))
            .GraphPane.XAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            .GraphPane.CurveList.Clear()
            ' The limit curves are added first; they alone get symbols and legend text.
            _limitCurves(0) = .GraphPane.AddCurve(Curve1Legend, New PointPairList, Color.Blue, SymbolType.Circle)
            _limitCurves(1) = .GraphPane.AddCurve(Curve2Legend, New PointPairList, Color.Red, SymbolType.Square)
            For group As Integer = 0 To 1
                ' Each group's transfer curve is dashed and its trip curve dotted, both in the
                ' group's limit color. Their empty labels keep them out of the legend.
                Dim lineColor As Color = _limitCurves(group).Color
                _transferCurves(group) = .GraphPane.AddCurve(String.Empty, New PointPairList, lineColor, SymbolType.None)
                _transferCurves(group).Line.Style = Drawing2D.DashStyle.Dash
                _tripCurves(group) = .GraphPane.AddCurve(String.Empty, New PointPairList, lineColor, SymbolType.None)
                _tripCurves(group).Line.Style = Drawing2D.DashStyle.Dot
            Next
        End With
    End Sub

    Private Sub BaseCapabilityCurveController_ScreenUpdated() Handles MyBase.ScreenUpdated
        ' Skipping the redraw while editing keeps a refresh from overwriting a drag or a grid edit
        ' in progress.
        If Not _editing Then
            RedrawCurves()
        End If
    End Sub

    ''' <summary>
    ''' Reloads both groups' curves and point grids from the block.
    ''' </summary>
    Private Sub RedrawCurves()
        For group As Integer = 0 To 1
            Dim sg As SettingsGroup = CType(group, SettingsGroup)
            ' ToList lets one call feed both the limit curve and the grid.
            Dim limit As List(Of PQPoint) = GetLimitCurveData(sg).ToList()
            FillCurve(_limitCurves(group), limit)
            FillCurve(_transferCurves(group), GetTransferCurveData(sg))
            FillCurve(_tripCurves(group), GetTripCurveData(sg))
            ReloadWorksheet(sg, limit)
        Next
        UpdateCurveVisibility()
    End Sub

    Private Shared Sub FillCurve(ByVal curve As CurveItem, ByVal points As IEnumerable(Of PQPoint))
        ' Clearing first replaces the old points rather than appending to them.
        curve.Clear()
        For Each pt As PQPoint In points
            curve.AddPoint(pt.P, pt.Q)
        Next
    End Sub

    Private Sub ReloadWorksheet(ByVal group As SettingsGroup, ByVal points As List(Of PQPoint))
        Dim table As New DataTable
        table.Columns.Add(TableColumns.Point.ToString, GetType(Integer))
        table.Columns.Add(TableColumns.Real.ToString, GetType(Double))
        table.Columns.Add(TableColumns.Reactive.ToString, GetType(Double))
        For index As Integer = 0 To points.Count - 1
            ' Point numbers start at 1, matching the numbers UpdatePoint expects.
            table.Rows.Add(index + 1, points(index).P, points(index).Q)
        Next
        If group = SettingsGroup.SG0 Then
            _view.BindSG0Data(table)
        Else
            _view.BindSG1Data(table)
        End If
    End Sub

    Private Sub UpdateCurveVisibility()
        ' Indexed by group, like the curve arrays.
        Dim visible() As Boolean = {_view.ShowSettingsGroup0, _view.ShowSettingsGroup1}
        For group As Integer = 0 To 1
            For Each curve As CurveItem In {_limitCurves(group), _transferCurves(group), _tripCurves(group)}
                curve.IsVisible = visible(group)
            Next
            ' Hiding the label also removes the group's legend entry.
            _limitCurves(group).Label.IsVisible = visible(group)
        Next
        ' One refresh after both groups are updated.
        ZGphUtils.Refresh(_view.ZedGraphControl)
    End Sub

    Private Sub _view_BeginPointEdit(sender As Object, e As EventArgs) Handles _view.BeginPointEdit
        ' Only the two UpdatePoint overloads clear this flag again.
        _editing = True
    End Sub

    Private Sub _view_SettingsGroupVisibilityChanged(sender As Object, e As EventArgs) Handles _view.SettingsGroupVisibilityChanged
        ' Stored back so the block remembers which groups are shown.
        ShowSettingsGroup0Curve = _view.ShowSettingsGroup0
        ShowSettingsGroup1Curve = _view.ShowSettingsGroup1
        UpdateCurveVisibility()
    End Sub

    Private Sub _view_ShowBlockHelp(sender As Object, e As EventArgs) Handles _view.ShowBlockHelp
        Dim helpView As New BlockHelpView
        ' The help is shown over this screen's view for the block named by BlockName.
        helpView.Show(MyBase.View, MyBase.App, BlockName)
    End Sub

End Class
