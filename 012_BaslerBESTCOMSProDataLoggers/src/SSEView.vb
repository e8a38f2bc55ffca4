' SSEView is a child form that wraps a graph control (uiSSEControl) together with a docked
' phase-compensation panel and a white-noise options panel. Menu check items write display options
' straight into the graph, and SetOptions copies the graph's current options back onto those check
' items. File, refresh and close actions are not handled here; they are passed to whoever listens
' to MenuItemClicked. When the form is shown it sets its icon and MDI parent and decides which
' panels to show, and it saves the phase panel's dock state back to user settings whenever that
' state changes.
Option Strict On

Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports Basler.TracerX
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Friend Class SSEView

#Region "Constructor"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <remarks></remarks>
    Public Sub New(owner As Form, phaseCompController As IPhaseCompensationController, Optional isWhiteNoiseResponse As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' May be Nothing; the Shown handler only uses it as the MDI parent when it is an MDI
        ' container.
        _owner = owner
        uiPhaseCompensationControl.Initialize(phaseCompController)
        ' Cached so the Shown handler can disable and hide the phase-compensation panel for legacy
        ' devices.
        _isLegacyDevice = phaseCompController.IsLegacyDevice()
        _isWhiteNoiseResponse = isWhiteNoiseResponse
    End Sub

    ''' <summary>
    ''' Private constructor used by the designer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        ' This path leaves _owner as Nothing and both flags False, so Shown hides the white-noise
        ' panel and restores the phase panel from settings.
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region
    Private ReadOnly _isLegacyDevice As Boolean
    Private ReadOnly _isWhiteNoiseResponse As Boolean

#Region "Private variables"
    Private ReadOnly _owner As Form 'main form that contains this MDI form

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.SSEView")
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns the graph control's own option collection, so reads reflect the graph's live
    ''' configuration.
    ''' </summary>
    Friend ReadOnly Property Options As GraphOptions
        Get
            Return uiSSEControl.Options
        End Get
    End Property

    Sub InitializeWhiteNoiseOptions(properties As WhiteNoiseResponseProperties)
        uiWhiteNoiseOptions.Initialize(properties)
    End Sub

    ''' <summary>
    ''' Passes processImmediately through unchanged; most menu handlers below pass True.
    ''' </summary>
    Sub SetOption(id As GraphOption, val As Object, Optional processImmediately As Boolean = False)
        uiSSEControl.SetOption(id, val, processImmediately)
    End Sub

    ''' <summary>
    ''' Sets the menu options to match the way the SSEControl is currently configured.
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetOptions()
        ' Each check item mirrors one graph option; an option that is absent counts as False.
        uiSnapToPoints.Checked = Options.IsTrue(GraphOption.SnapCursor, False)
        uiDisplayPoints.Checked = Options.IsTrue(GraphOption.ShowDataPoints, False)
        uiShowPointValues.Checked = Options.IsTrue(GraphOption.ShowDataPointsOnMouseOver, False)
        ' ConnectingLineType is stored as an integer: 0 None, 1 Interpolated, 2 Smooth, 3 Step.
        ' For example, a stored 3 checks only Step, and a missing option defaults to 0 (None). The
        ' line-type handlers below store enum values that must equal these integers, or the menu
        ' and graph will disagree.
        uiLineTypeNone.Checked = Options.ValueInteger(GraphOption.ConnectingLineType, 0) = 0
        uiLineTypeStep.Checked = Options.ValueInteger(GraphOption.ConnectingLineType, 0) = 3
        uiLineTypeInterpolated.Checked = Options.ValueInteger(GraphOption.ConnectingLineType, 0) = 1
        uiLineTypeSmooth.Checked = Options.ValueInteger(GraphOption.ConnectingLineType, 0) = 2
        ' Inverted because the menu item means "hide" while the option means "show".
        uiHideGridLines.Checked = Not Options.IsTrue(GraphOption.ShowGridLines, False)
        uiNormalizePhaseAngles.Checked = Options.IsTrue(GraphOption.NormalizePhaseAngle, False)

        'make sure the grapgh reads all its options before we add variables
        uiSSEControl.ProcessAllOptions()
    End Sub

    Sub ShowCurves(curves As SSECurveGroupCollection)
        uiSSEControl.ShowCurves(curves)
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub SSEView_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Forwards the close to the listener as FormClose; the close is never cancelled here.
        RaiseEvent MenuItemClicked(Me, MenuItems.FormClose)
    End Sub

    Private Sub SSEView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Using log.VerboseCall
            ' The icon is embedded in another assembly that is loaded by name; Assembly.Load
            ' throws if that assembly cannot be found.
            Dim resourceAssembly = System.Reflection.Assembly.Load("Basler.BESTCOMSPro.MainLibrary")
            Me.Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico", resourceAssembly)
            ' If the owner is not an MDI container, the view stays a standalone top-level form.
            If _owner IsNot Nothing AndAlso _owner.IsMdiContainer Then
                Me.MdiParent = _owner
            End If

            If _isLegacyDevice Then
                uiPhaseCompensationPanel.Enabled = False
                uiPhaseCompensationPanel.Visibility = DockVisibility.Hidden
            Else
                ' The saved integer is cast back to DockVisibility;
                ' uiPhaseCompensationPanel_VisibilityChanged keeps the saved value up to date.
                uiPhaseCompensationPanel.Visibility = CType(UserSettings.Get().SSEView.PhaseCompensationDockState, DockVisibility)
            End If
            If _isWhiteNoiseResponse Then
                uiWhiteNoisePanel.Visibility = DockVisibility.Visible
            Else
                uiWhiteNoisePanel.Visibility = DockVisibility.Hidden
            End If
        End Using
    End Sub

    Private Sub uiPhaseCompensationPanel_VisibilityChanged(sender As Object, e As VisibilityChangedEventArgs) Handles uiPhaseCompensationPanel.VisibilityChanged
        ' Only saves when the panel is enabled and the form is visible. This stops the forced hide
        ' on legacy devices, and any change made before the form appears, from overwriting the
        ' user's saved preference.
        If uiPhaseCompensationPanel.Enabled AndAlso Me.Visible Then
            UserSettings.Get().SSEView.PhaseCompensationDockState = CInt(uiPhaseCompensationPanel.Visibility)
        End If
    End Sub

    Private Sub uiWhiteNoiseOptions_PropertiesChanged(sender As Object, e As EventArgs) Handles uiWhiteNoiseOptions.PropertiesChanged
        ' Reuses the menu event with RefreshWhiteNoise so the listener can recompute the response.
        RaiseEvent MenuItemClicked(Me, MenuItems.RefreshWhiteNoise)
    End Sub

    Private Sub uiFileClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiFileClose.ItemClick
        ' Close raises FormClosing, which in turn reports FormClose to the listener.
        Me.Close()
    End Sub

    Private Sub uiFileSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiFileSave.ItemClick
        RaiseEvent MenuItemClicked(Me, MenuItems.FileSave)
    End Sub

    Private Sub uiFileSaveAs_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiFileSaveAs.ItemClick
        RaiseEvent MenuItemClicked(Me, MenuItems.FileSaveAs)
    End Sub

    Private Sub uiViewChannelProperties_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiViewChannelProperties.ItemClick
        RaiseEvent MenuItemClicked(Me, MenuItems.ViewChannelDataProperties)
    End Sub

    Private Sub uiRefreshData_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiRefreshData.ItemClick
        RaiseEvent MenuItemClicked(Me, MenuItems.Refresh)
    End Sub

    Private Sub uiSnapToPoints_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiSnapToPoints.CheckedChanged
        ' Unlike the other toggles, this passes False, so the snap change is not processed
        ' immediately.
        uiSSEControl.SetOption(GraphOption.SnapCursor, uiSnapToPoints.Checked, False)
    End Sub

    Private Sub uiDisplayPoints_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiDisplayPoints.CheckedChanged
        uiSSEControl.SetOption(GraphOption.ShowDataPoints, uiDisplayPoints.Checked, True)
    End Sub

    Private Sub uiShowPointValues_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiShowPointValues.CheckedChanged
        uiSSEControl.SetOption(GraphOption.ShowDataPointsOnMouseOver, uiShowPointValues.Checked, True)
    End Sub

    Private Sub uiLineTypeNone_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiLineTypeNone.CheckedChanged
        ' Each line-type handler acts only when its item becomes checked, so unchecking the
        ' previous choice sets nothing and only the newly selected type reaches the graph.
        If uiLineTypeNone.Checked Then uiSSEControl.SetOption(GraphOption.ConnectingLineType, ZGphUtils.Line.LineType.None, True)
    End Sub

    Private Sub uiLineTypeInterpolated_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiLineTypeInterpolated.CheckedChanged
        If uiLineTypeInterpolated.Checked Then uiSSEControl.SetOption(GraphOption.ConnectingLineType, ZGphUtils.Line.LineType.Normal, True)
    End Sub

    Private Sub uiLineTypeStep_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiLineTypeStep.CheckedChanged
        If uiLineTypeStep.Checked Then uiSSEControl.SetOption(GraphOption.ConnectingLineType, ZGphUtils.Line.LineType.Step, True)
    End Sub

    Private Sub uiLineTypeSmooth_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiLineTypeSmooth.CheckedChanged
        If uiLineTypeSmooth.Checked Then uiSSEControl.SetOption(GraphOption.ConnectingLineType, ZGphUtils.Line.LineType.Smooth, True)
    End Sub

    Private Sub uiHideGridLines_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiHideGridLines.CheckedChanged
        ' Inverted again: checking "hide" stores ShowGridLines = False.
        uiSSEControl.SetOption(GraphOption.ShowGridLines, Not uiHideGridLines.Checked, True)
    End Sub

    Private Sub uiSetBackgroundColor_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiSetBackgroundColor.ItemClick
        ' If the dialog is cancelled, the background is left unchanged; the Using block disposes
        ' the dialog either way.
        Using dlg As New ColorDialog()
            If dlg.ShowDialog() = DialogResult.OK Then
                uiSSEControl.SetOption(GraphOption.BackgroundColor, dlg.Color, True)
            End If
        End Using
    End Sub

    Private Sub uiSetFreqScale_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiSetFreqScale.ItemClick
        ' Frequency is on the X axis, gain on Y, and phase on Y2; the graph control asks for the
        ' scale itself.
        uiSSEControl.SetGraphScale(SSEControl.Axis.XAxis)
    End Sub

    Private Sub uiSetGainScale_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiSetGainScale.ItemClick
        uiSSEControl.SetGraphScale(SSEControl.Axis.YAxis)
    End Sub

    Private Sub uiSetPhaseScale_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiSetPhaseScale.ItemClick
        uiSSEControl.SetGraphScale(SSEControl.Axis.Y2Axis)
    End Sub
    Private Sub uiNormalizePhaseAngles_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles uiNormalizePhaseAngles.CheckedChanged
        uiSSEControl.SetOption(GraphOption.NormalizePhaseAngle, uiNormalizePhaseAngles.Checked, True)
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Single outgoing event; listeners use the id to tell the actions apart.
    ''' </summary>
    Friend Event MenuItemClicked(sender As Object, id As MenuItems)

    ''' <summary>
    ''' These numeric values are what listeners receive, so changing them changes the contract with
    ''' any listener that compares against the numbers.
    ''' </summary>
    Friend Enum MenuItems
        FileSave = 0
        FileSaveAs = 1
        FormClose = 6
        View = 100
        ViewChannelDataProperties = 101
        Refresh = 102
        RefreshWhiteNoise = 200
    End Enum

#End Region

End Class
