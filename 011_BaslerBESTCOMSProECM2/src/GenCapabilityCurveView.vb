Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing.Drawing2D
Imports ZedGraph
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.BasePresenter
Imports Basler.BESTCOMSPro.MainLibrary.Utils
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary.ScreenUtils

''' <summary>
''' Reference guide for some of the ZedGraph objects:
''' ZedGraphControl:  The control that contains all the ZedGraph objects
''' 
''' + GraphPane  BaseClass: PaneBase  A pane is a basic grouping of rules for managing 
''' axes, titles, graph area and legend. One GraphPane is standard. Can contain more
''' than one if using master and slave panes.
'''     +YAxis
'''     + CurveItems
'''         + CurveItem  BaseClass: PropertyShape     Holds information about curves including datasets, line, legend, etc.
'''             +LineItem: CurveItem       This is the basic style of most plots. Has symbols, line, etc
'''             +StickItem: CurveItem      This style displays lines from zero to value (used for bar charts)
'''             +BarItem: CurveItem        A bar chart
'''         + List of CurveItem objects in that pane generically a CurveItem class
'''         + IPointList
'''         + IPointListEdit
'''         + PointPairList   A list of PointPair data
'''               PointPair   Basic X,Y data, low and high Y data, and a tag property
''' </summary>
''' <remarks></remarks>
Public Class GenCapabilityCurveView
    Inherits BaseMeterView


#Region "Events and delegates"
    ''' <summary>
    ''' Sender is always the view, never the radio button, so listeners cannot tell which button
    ''' changed.
    ''' </summary>
    Public Event GraphOrientationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region


#Region " Properties "
    Public ReadOnly Property ZedGraphControl() As ZedGraphControl
        Get
            ' Exposed so callers can add and clear curves on the pane directly.
            Return Me.uiZedGraphControl
        End Get
    End Property



    ''' <summary>
    ''' Get/set whether Curves are enabled or disabled.
    ''' M-0044518 - Disable curves in View instead of Presenter
    ''' This allows the Presenter to clear the curves.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property Enabled() As Boolean
        Get
            ' Declared Shadows, so code holding this view as a base type or Control reaches
            ' Control.Enabled and bypasses this. The getter reflects only the options panel, not
            ' the graph control.
            Return uiOptionsGroup.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.uiOptionsGroup.Enabled = value
            Me.uiZedGraphControl.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Get/Set Operating option enabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OperatingPointEnabled() As Boolean
        Get
            ' Disabling leaves the check state untouched, so ShowOperatingPoint can still read
            ' True while the box is greyed out.
            Return Me.uiShowOperatingPoint.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.uiShowOperatingPoint.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Get/Set show operating point option
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowOperatingPoint() As Boolean
        Get
            Return Me.uiShowOperatingPoint.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiShowOperatingPoint.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets Mel group enabled in the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Enabled controls the enabled status of all controls in this section of the graph.
    ''' Curveenabled property sets checkbox that determines if the MEL curve is displayed in the graph if the data is there</remarks>
    Public Property MelEnabled() As Boolean
        Get
            ' Disabling the group greys out its checkboxes but keeps their Checked values. The
            ' Show properties still report them.
            Return Me.uiMELGroup.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.uiMELGroup.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Get/Set MEL group0 active
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MelGroup0Active() As Boolean
        Get
            ' Only LEDState 1 reads as active. The designer also configures a third LED state, and
            ' any value other than 1 reads as False here.
            Return Me.uiMelSG0Active.LEDState = 1
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' The setter only ever writes 0 or 1.
                Me.uiMelSG0Active.LEDState = 1
            Else
                Me.uiMelSG0Active.LEDState = 0
            End If
        End Set
    End Property


    ''' <summary>
    ''' Getes/Sets MEL group 1 active
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MelGroup1Active() As Boolean
        Get
            Return Me.uiMelSG1Active.LEDState = 1
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.uiMelSG1Active.LEDState = 1
            Else
                Me.uiMelSG1Active.LEDState = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets Mel group 0 curve enabled (checkbox)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowMEL_Group0Curve() As Boolean
        Get
            Return Me.uiMelSG0.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiMelSG0.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets MEL group 1 curve enabled (checkbox)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowMEL_Group1Curve() As Boolean
        Get
            Return Me.uiMelSG1.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiMelSG1.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets UEL curve 0 enabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowUEL_Group0Curve() As Boolean
        Get
            Return Me.uiUelSG0.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiUelSG0.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets UEL curve 1 enabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowUEL_Group1Curve() As Boolean
        Get
            Return Me.uiUelSG1.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiUelSG1.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets UEL group enabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UelEnabled() As Boolean
        Get
            Return Me.uiUELGroup.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.uiUELGroup.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets UEL group 0
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UelGroup0Active() As Boolean
        Get
            Return Me.uiUelSG0Active.LEDState = 1
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.uiUelSG0Active.LEDState = 1
            Else
                Me.uiUelSG0Active.LEDState = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets UEL group 1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UelGroup1Active() As Boolean
        Get
            Return Me.uiUelSG1Active.LEDState = 1
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.uiUelSG1Active.LEDState = 1
            Else
                Me.uiUelSG1Active.LEDState = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets radio buttons on graph.
    ''' When True, real power is on the x axis.
    ''' When False, real power is on the y axis.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SetRealPowerOnXAxis() As Boolean
        Get
            Return Me.uiRealPowerOnX.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiRealPowerOnX.Checked = value
            ' Unchecking X alone would leave neither button checked. Checking Y explicitly keeps
            ' exactly one axis selected for both True and False.
            Me.uiRealPowerOnY.Checked = Not value
        End Set
    End Property
#End Region


#Region " Methods "
    ''' <summary>
    ''' if we make a view/presenter for each instance of a meter, we can automatically provide the VS Programer
    ''' then bind that controller to each instance of a view/presenter
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        ' Only defers to the base class. The view adds no setup of its own here.
        MyBase.Initialize(controller)
    End Sub

    ''' <summary>
    ''' Removes the "Set Default Menu" from graph right-click menu
    ''' Replace it with BESTCOMS version of menu that brings up graph properties
    ''' Localize it
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="menuStrip"></param>
    ''' <param name="mousePt"></param>
    ''' <param name="objState"></param>
    ''' <remarks></remarks>
    Private Sub uiZedGraphControl_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles uiZedGraphControl.ContextMenuBuilder
        ' Runs each time the right-click menu is built, so both steps repeat on every open.
        ZGphUtils.Menu.LocalizeZedGraphMenus(menuStrip)   'convert switch menu options to user-friendly terms, with icons
        ZGphUtils.Menu.RemoveZedGraphMenu(menuStrip, "set_default")
    End Sub


    ''' <summary>
    ''' This also fires when the setter below changes the value, not only on user clicks. Setting
    ''' the value it already holds raises nothing.
    ''' </summary>
    Private Sub uiRealPowerOnX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRealPowerOnX.CheckedChanged
        RaiseEvent GraphOrientationChanged(Me, e)
    End Sub


    ''' <summary>
    ''' Switching axes raises this handler and uiRealPowerOnX_CheckedChanged, because one button
    ''' unchecks as the other checks. GraphOrientationChanged therefore fires twice per switch, with
    ''' the intermediate state visible on the first call. Handlers should read SetRealPowerOnXAxis
    ''' rather than count events.
    ''' </summary>
    Private Sub uiRealPowerOnY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRealPowerOnY.CheckedChanged
        RaiseEvent GraphOrientationChanged(Me, e)
    End Sub


#End Region



End Class
