' Edits a capability curve of real versus reactive power for two settings groups, both as grid
' rows and as points on a ZedGraph chart. The controller passed to Initialize receives every
' committed edit through UpdatePoint and decides whether a clicked chart curve is editable, so
' Initialize has to run before any grid editor closes or the chart is clicked. Grid and chart
' edits are bracketed by BeginPointEdit and EndPointEdit events. Checkbox toggles, help clicks and
' configuration state changes are only relayed outward as events for the owner to act on.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports DevExpress.XtraGrid.Views.Grid

Public Class BaseCapabilityCurveView
    Implements IFileRamFlashView

#Region "Members"

    ''' <summary>
    ''' Set only by Initialize; it is Nothing before then, or when the controller given is not a
    ''' BaseCapabilityCurveController.
    ''' </summary>
    Private _controller As BaseCapabilityCurveController

#End Region

#Region "Events"

    Public Event BeginPointEdit(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ConfigChanged(ByVal obj As Object, ByVal e As ConfigType) _
       Implements IFileRamFlashView.ConfigChanged

    Public Event EndPointEdit(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event SettingsGroupVisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ShowBlockHelp(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Properties"

    Public ReadOnly Property ZedGraphControl() As ZedGraph.ZedGraphControl
        Get
            Return uiZedGraphControl
        End Get
    End Property

    ''' <summary>
    ''' The getter reports only the chart's state, while the setter switches the chart and both
    ''' group panels together, so they stay in step when set through this property.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return uiZedGraphControl.Enabled
        End Get

        Set(ByVal value As Boolean)
            uiZedGraphControl.Enabled = value
            uiGroup0.Enabled = value
            uiGroup1.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a value that differs from the current check state fires CheckedChanged, and so
    ''' SettingsGroupVisibilityChanged, just as a user click would.
    ''' </summary>
    Public Property ShowSettingsGroup0() As Boolean
        Get
            Return uiShowSettingsGroup0.Checked
        End Get

        Set(ByVal value As Boolean)
            uiShowSettingsGroup0.Checked = value
        End Set
    End Property
    Public Property ShowSettingsGroup1() As Boolean
        Get
            Return uiShowSettingsGroup1.Checked
        End Get

        Set(ByVal value As Boolean)
            uiShowSettingsGroup1.Checked = value
        End Set
    End Property

#End Region

#Region "Constructors/Initialization/Destructor"

    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        ' TryCast yields Nothing instead of throwing when the controller is of another type.
        _controller = TryCast(controller, BaseCapabilityCurveController)
    End Sub
#End Region

#Region "Methods"

    Public Sub BindSG0Data(ByVal table As DataTable)
        uiSG0GridControl.DataSource = table
        uiSG0View.BestFitColumns()
        ' The tag identifies the settings group, and GridView_HiddenEditor passes it to
        ' UpdatePoint so the controller knows which group the edited row belongs to.
        uiSG0View.Tag = BaseCapabilityCurveController.SettingsGroup.SG0
    End Sub
    Public Sub BindSG1Data(ByVal table As DataTable)
        uiSG1GridControl.DataSource = table
        uiSG1View.BestFitColumns()
        ' Same tagging as SG0, so both grids can share one set of editor handlers.
        uiSG1View.Tag = BaseCapabilityCurveController.SettingsGroup.SG1
    End Sub

    Public Function GetFileRamFlashUC() As FileRamFlashUC Implements IFileRamFlashView.GetFileRamFlashUC
        Return uiFileRamFlashControl
    End Function

#End Region

#Region "Event Handlers"

    Private Sub BaseCapabilityCurveView_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim delimiter As String = String.Empty
        delimiter = " "
        ' Each caption is built from two localized pieces joined by a single space, for example
        ' "Reactive Power" and "(pu)" from the fallback texts giving "Reactive Power (pu)".
        colReactiveSG0.Caption = String.Join(delimiter, ml_string(521, "Reactive Power"), ml_string(610, "(pu)"))
        colReactiveSG1.Caption = String.Join(delimiter, ml_string(521, "Reactive Power"), ml_string(610, "(pu)"))
        colRealSG0.Caption = String.Join(delimiter, ml_string(519, "Real Power"), ml_string(610, "(pu)"))
        colRealSG1.Caption = String.Join(delimiter, ml_string(519, "Real Power"), ml_string(610, "(pu)"))
    End Sub

    Private Sub GridView_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As ColumnHeaderCustomDrawEventArgs) Handles uiSG0View.CustomDrawColumnHeader, uiSG1View.CustomDrawColumnHeader
        ' The caption is measured wrapped to the header cell width, so a long caption on two lines
        ' measures about twice the single-line height.
        Dim csr = e.Graphics.MeasureString(e.Column.Caption, e.Column.AppearanceHeader.Font, e.Info.CaptionRect.Width)
        Dim hOrg = CInt(Math.Max(csr.Height, e.Info.CaptionRect.Height))
        ' The new height is the larger of the measured height and SG0's current height, so headers
        ' only grow and SG1 never ends up shorter than SG0. Example: a 20 px caption rect, 34 px
        ' of wrapped text and a 25 px SG0 height give 34.
        CType(sender, GridView).ColumnPanelRowHeight = Math.Max(hOrg, uiSG0View.ColumnPanelRowHeight)
    End Sub

    Private Sub GridView_HiddenEditor(ByVal sender As Object, ByVal e As EventArgs) Handles uiSG0View.HiddenEditor, uiSG1View.HiddenEditor
        Dim source = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If source IsNot Nothing Then
            ' Runs after the cell editor closes, so the focused row already holds the edited
            ' value; the point number, real value and reactive value are sent together with the
            ' group tag.
            _controller.UpdatePoint(source.Tag, source.GetFocusedRowCellValue(BaseCapabilityCurveController.TableColumns.Point.ToString), source.GetFocusedRowCellValue(BaseCapabilityCurveController.TableColumns.Real.ToString), source.GetFocusedRowCellValue(BaseCapabilityCurveController.TableColumns.Reactive.ToString))
            RaiseEvent EndPointEdit(Me, e)
        End If
    End Sub

    Private Sub GridView_ShowingEditor(ByVal sender As Object, ByVal e As CancelEventArgs) Handles uiSG0View.ShowingEditor, uiSG1View.ShowingEditor
        ' In the factory configuration every cell is read-only. Otherwise only two cells are
        ' locked: the Real column of point 1 and any column whose name starts with Reactive on
        ' point 6.
        If uiFileRamFlashControl.ConfigurationType <> ConfigType.ConfigFactory Then
            Dim source = TryCast(sender, GridView)
            If source IsNot Nothing Then
                ' Example: with Point = 1 focused in the Real column the editor is cancelled,
                ' while Point = 1 in a Reactive column can still be edited.
                If CInt(source.GetFocusedRowCellValue(BaseCapabilityCurveController.TableColumns.Point.ToString)) = 1 Then
                    If source.FocusedColumn.FieldName.Equals(BaseCapabilityCurveController.TableColumns.Real.ToString) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                If CInt(source.GetFocusedRowCellValue(BaseCapabilityCurveController.TableColumns.Point.ToString)) = 6 Then
                    If source.FocusedColumn.FieldName.StartsWith(BaseCapabilityCurveController.TableColumns.Reactive.ToString) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Else
            e.Cancel = True
        End If
        ' BeginPointEdit is raised only when the editor will actually open, so it pairs with the
        ' EndPointEdit raised from GridView_HiddenEditor.
        If e.Cancel = False Then
            RaiseEvent BeginPointEdit(Me, e)
        End If
    End Sub

    Private Sub uiFileRamFlashControl_EvtStateChanged(ByVal Sender As Object, ByVal cfgType As ConfigType) Handles uiFileRamFlashControl.EvtStateChanged
        ' Relays the configuration state change with this view as sender and the new ConfigType
        ' unchanged.
        RaiseEvent ConfigChanged(Me, cfgType)
    End Sub

    Private Sub uiHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiHelp.Click
        RaiseEvent ShowBlockHelp(Me, e)
    End Sub

    Private Sub uiShowSettingsGroup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiShowSettingsGroup1.CheckedChanged, uiShowSettingsGroup0.CheckedChanged
        RaiseEvent SettingsGroupVisibilityChanged(sender, e)
    End Sub

    Private Sub uiZedGraphControl_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles uiZedGraphControl.ContextMenuBuilder
        ' Menu items are localized first, then the item keyed "set_default" is removed from the
        ' chart's context menu.
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
    End Sub

    Private Function uiZedGraphControl_MouseDownEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean Handles uiZedGraphControl.MouseDownEvent
        ' This event handler does no editing itself.  It is used
        ' so the application can detect when a point has been selected
        ' by the user and enable point editing based on the selected
        ' series and point index                                        Fix# 2298

        Dim handled As Boolean = False
        Dim pt As New System.Drawing.Point

        ' Copies the click position into a point for the nearest-point search.
        pt.X = e.X : pt.Y = e.Y

        Dim curve As ZedGraph.CurveItem = Nothing
        ' Find the nearest data point to the X and Y where the mouse was clicked.
        Dim index As Integer
        ' FindNearestPoint fills curve and index by reference. When nothing is near, handled stays
        ' False and the chart's own mouse handling goes on.
        If uiZedGraphControl.GraphPane.FindNearestPoint(pt, curve, index) AndAlso curve IsNot Nothing Then
            ' If the nearest point belongs to an editable curve, enable point editing.
            If _controller.IsCurveEditable(curve) Then
                RaiseEvent BeginPointEdit(Me, e)
                handled = False
            Else
                handled = True
            End If
        End If
        ' The event is considered handled if the user clicks on an item
        ' that contains data that cannot be edited.
        Return handled
    End Function

    Private Function uiZedGraphControl_PointEditEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal pane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String Handles uiZedGraphControl.PointEditEvent
        ' The user has completed point editing so the values of the selected point is sent to the current controller
        ' for updating the point data in the model.
        _controller.UpdatePoint(curve, iPt)
        ' A fresh EventArgs is raised because this handler receives no event arguments of its own.
        RaiseEvent EndPointEdit(Me, New EventArgs)
        ' Returns the text of Boolean.TrueString as the handler's string result.
        Return Boolean.TrueString
    End Function

#End Region

End Class
