' Wraps a ZedGraph chart in a collapsible panel where the user picks a parameter, types a filter
' value and pins the Y-axis range. Choosing a parameter retitles and refreshes the chart, then
' raises ParameterChanged. The filter box remembers its text from entry in _FilterValue and raises
' FilterChanged only when the text differs. The Y min/max boxes feed UpdateYMinMax, which turns
' off auto-scaling for each end that has a value and raises YMinMaxChanged. The expand/collapse
' state lives in the toggle button's ImageIndex, where 0 means expanded.
Imports System.Windows.Forms
Imports System.Resources
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph

Public Class ParamGraphUC
    Implements IExpandCollapse


    'Added HideControl and ShowControl for using it via IExpandCollapse.
    Public Sub ShowExpandCollapseButton(ByVal show As Boolean)
        ' Hides or shows only the toggle button; the panels keep their current visibility.
        uiShowHide.Visible = show
    End Sub
    Public Event Expanded(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Collapsed(ByVal sender As Object, ByVal e As EventArgs)

    Public Event ParameterChanged()
    Public Event FilterChanged()
    Public Event YMinMaxChanged()
    ''' <summary>
    ''' Passed unchanged to ZGphUtils.AutoSizeYAxis when the auto-size button is clicked.
    ''' </summary>
    Private _autoYScaleType As Integer = 0


    ''' <summary>
    ''' Set to a ZedGraphUtils.SizeType vaue. The default is 0 - Use actual Min and Max.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoYScaleType() As Integer
        Get
            Return _autoYScaleType
        End Get
        Set(ByVal value As Integer)
            _autoYScaleType = value
        End Set
    End Property

    ''' <summary>
    ''' ParamId is the list index, not a parameter value, and Filter is always 0 whatever the filter
    ''' box holds.
    ''' </summary>
    Public Function GetGraphInfo() As RTMUCGraphInfo
        If uiParameter.SelectedIndex = -1 Then
            Return Nothing
        End If

        Dim newGraphInfo As RTMUCGraphInfo = New RTMUCGraphInfo

        newGraphInfo.ParamId = uiParameter.SelectedIndex
        newGraphInfo.Filter = 0
        newGraphInfo.Gph = Me.ucZGph.GetZedGraphControl

        Return newGraphInfo
    End Function
    Public Sub ShowControl() Implements IExpandCollapse.ShowControl
        ShowControls(True)
    End Sub
    Public Sub HideControl() Implements IExpandCollapse.HideControl
        ShowControls(False)
    End Sub
    ''' <summary>
    ''' Writes the text box and the axis directly, so MinAuto is left as it was until UpdateYMinMax
    ''' runs.
    ''' </summary>
    Public Sub SetYMin(ByVal ymin As String)
        uiYMin.Text = ymin
        ucZGph.uiGph.GraphPane.YAxis.Scale.Min = ymin
    End Sub

    Public Sub SetYMax(ByVal ymax As String)
        uiYMax.Text = ymax
        ucZGph.uiGph.GraphPane.YAxis.Scale.Max = ymax
    End Sub

    Public Function GetYMin() As String
        Return uiYMin.Text
    End Function

    Public Function GetYMax() As String
        Return uiYMax.Text
    End Function
    ''' <summary>
    ''' Sets both ends first so UpdateYMinMax compares the new pair rather than one new value
    ''' against one old value.
    ''' </summary>
    Public Sub SetYMinMax(ByVal ymin As String, ByVal ymax As String)
        Me.SetYMin(ymin)
        Me.SetYMax(ymax)
        UpdateYMinMax()
    End Sub

    Public Sub SetYMinMaxVisible(ByVal show As Boolean)
        uiPanelYMinMax.Visible = show

    End Sub

    Public Sub Unload()
        ucZGph.Destroy()
    End Sub

    Public Sub SetFilter(ByVal val As String)

        uiFilter.Text = val
        ' Makes the set value the baseline, so a programmatic set does not later count as a user
        ' change.
        SetOriginalFilterValue(val)

    End Sub

    Public Function GetFilter() As String
        Return uiFilter.Text
    End Function

    ''' <summary>
    ''' Dirty means the text differs from the value captured on entry, on Enter or on the last
    ''' SetFilter.
    ''' </summary>
    Private Function IsFilterDirty() As Boolean

        Return _FilterValue <> uiFilter.Text

    End Function

    Private Sub SetOriginalFilterValue(ByVal val As String)

        _FilterValue = val

    End Sub

    Private Sub uiParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiParameter.SelectedIndexChanged

        ucZGph.GetZedGraphControl.GraphPane.Title.Text = uiParameter.Text
        ZGphUtils.Refresh(ucZGph.GetZedGraphControl)
        RaiseEvent ParameterChanged()

    End Sub

    ''' <summary>
    ''' ImageIndex 0 is shown while the panels are visible, so a click in that state collapses them.
    ''' </summary>
    Private Sub uiShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiShowHide.Click

        If uiShowHide.ImageIndex = 0 Then
            ShowControls(False)
            RaiseEvent Collapsed(Me, Nothing)
        Else
            ShowControls(True)
            RaiseEvent Expanded(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the button image in step with the panels, which the click handler relies on to pick
    ''' the next action.
    ''' </summary>
    Private Sub ShowControls(ByVal vis As Boolean)
        uiPanelParams.Visible = vis
        ucZGph.Visible = vis

        If vis Then
            uiShowHide.ImageIndex = 0
        Else
            uiShowHide.ImageIndex = 1
        End If

    End Sub

    Private Sub uiYMin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiYMin.Leave
        Me.UpdateYMinMax()

    End Sub

    Private Sub uiYMax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiYMax.Leave
        Me.UpdateYMinMax()

    End Sub

    ''' <summary>
    ''' Enter applies the range immediately without leaving the box; the Leave handlers cover
    ''' tabbing or clicking away.
    ''' </summary>
    Private Sub uiYMin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiYMin.KeyDown
        If e.KeyCode = Keys.Enter Then
            UpdateYMinMax()
        End If

    End Sub

    Private Sub uiYMax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiYMax.KeyDown
        If e.KeyCode = Keys.Enter Then
            UpdateYMinMax()

        End If

    End Sub

    ''' <summary>
    ''' Update the y axis min max based on the text in the ymin and ymax text boxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateYMinMax()
        Try
            ' Example: min "10" and max "5" clears min and exits with no event, so the axis keeps
            ' its old range. If either box is blank, the comparison is skipped.
            If ((uiYMin.Text.Trim <> String.Empty) And (uiYMax.Text.Trim <> String.Empty)) AndAlso (CSng(uiYMin.Text) > CSng(uiYMax.Text)) Then
                uiYMin.Text = String.Empty
                Exit Sub
            End If

            Dim pane As GraphPane
            pane = ucZGph.GetZedGraphControl.GraphPane

            ' Each end is applied on its own, so min "" with max "5" pins only the top and leaves
            ' Min automatic.
            If uiYMin.Text.Trim <> String.Empty Then
                pane.YAxis.Scale.MinAuto = False
                pane.YAxis.Scale.Min = CSng(uiYMin.Text)
                ucZGph.RefreshGraph()
                RaiseEvent YMinMaxChanged()
            End If

            If uiYMax.Text.Trim <> String.Empty Then
                ucZGph.GetZedGraphControl.GraphPane.YAxis.Scale.MaxAuto = False
                ucZGph.GetZedGraphControl.GraphPane.YAxis.Scale.Max = CSng(uiYMax.Text)
                ucZGph.RefreshGraph()
                RaiseEvent YMinMaxChanged()
            End If

            pane = Nothing
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub ParamGraphUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Lets ZGphUtils compute the range, then copies it into the boxes in general ("g") format so
    ''' later edits start from the real axis values.
    ''' </summary>
    Private Sub uiAutoSizeVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAutoSizeVertical.Click
        Try
            'set the min and max
            ZGphUtils.AutoSizeYAxis(ucZGph.uiGph, AutoYScaleType)
            ucZGph.RefreshGraph()

            uiYMin.Text = String.Format("{0:g}", ucZGph.uiGph.GraphPane.YAxis.Scale.Min)
            uiYMax.Text = String.Format("{0:g}", ucZGph.uiGph.GraphPane.YAxis.Scale.Max)
            RaiseEvent YMinMaxChanged()
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Baseline for IsFilterDirty; starts empty, so any non-empty text counts as a change until a
    ''' baseline is set.
    ''' </summary>
    Private _FilterValue As String = String.Empty

    Private Sub uiFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiFilter.Enter
        SetOriginalFilterValue(uiFilter.Text)
    End Sub

    Private Sub uiFilter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiFilter.KeyUp

        ' Resets the baseline after raising, so a later Leave with the same text does not raise
        ' FilterChanged a second time.
        If e.KeyCode = Keys.Enter Then
            If IsFilterDirty() Then
                RaiseEvent FilterChanged()
                SetOriginalFilterValue(uiFilter.Text)
            End If

        End If

    End Sub

    Private Sub uiFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uiFilter.KeyPress
        ' Limits typed characters to decimal input; the same handler guards the Y min and max
        ' boxes below.
        NumericTextBoxHandler.OnKeyPress_Decimal(e, True)
    End Sub

    ''' <summary>
    ''' Only raise the event if the value is actually different, to prevent unnecessary refreshes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiFilter.Leave
        ' The baseline is not reset here, but the next Enter into the box recaptures it.
        If IsFilterDirty() Then
            RaiseEvent FilterChanged()
        End If

    End Sub

    Private Sub uiYMin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uiYMin.KeyPress

        NumericTextBoxHandler.OnKeyPress_Decimal(e, True)

    End Sub

    Private Sub uiYMax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uiYMax.KeyPress

        NumericTextBoxHandler.OnKeyPress_Decimal(e, True)


    End Sub
End Class
