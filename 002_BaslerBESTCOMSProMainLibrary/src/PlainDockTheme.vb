Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' The plainest docking theme: DockPanelSuite 3.x shows no content until its DockPanel has a
''' theme, and the docking library ships none. Panes get a caption and a row of tabs drawn as
''' plain text, docked windows are laid out by the library itself, and the float windows are
''' made by FloatWindowFactory. The skin given by the designer is kept as the theme's skin.
''' </summary>
Public Class PlainDockTheme
    Inherits ThemeBase

    ''' <summary>
    ''' Without a skin argument, a new default DockPanelSkin is used, so Skin is never left unset by
    ''' this path.
    ''' </summary>
    Public Sub New()
        Me.New(New DockPanelSkin())
    End Sub

    ''' <summary>
    ''' Skin is assigned before any factory is registered. Every factory slot on Extender is filled
    ''' here, so the DockPanel only uses the plain parts below once this theme is applied to it.
    ''' </summary>
    Public Sub New(ByVal dockSkin As DockPanelSkin)
        Skin = dockSkin
        ' One factories object serves twelve roles. It has no fields, so sharing it among all
        ' panes and panels carries no state between them.
        Dim factories As New PlainDockFactories()
        With Extender
            .AutoHideStripFactory = factories
            .AutoHideWindowFactory = factories
            .DockIndicatorFactory = factories
            .DockOutlineFactory = factories
            .DockPaneCaptionFactory = factories
            .DockPaneFactory = factories
            .DockPaneSplitterControlFactory = factories
            .DockPaneStripFactory = factories
            .DockWindowFactory = factories
            ' PlainDockFactories does not implement the float window factory interface, so this
            ' one slot takes a separate object.
            .FloatWindowFactory = New FloatWindowFactory()
            .PaneIndicatorFactory = factories
            .PanelIndicatorFactory = factories
            .WindowSplitterControlFactory = factories
        End With
    End Sub

    ''' <summary>
    ''' Each Create method returns a new object on every call. Four of them (auto-hide window, dock
    ''' indicator, pane splitter, window splitter) return the library's own base types unchanged;
    ''' the rest return the plain classes nested in this theme.
    ''' </summary>
    Private Class PlainDockFactories
        Implements DockPanelExtender.IAutoHideStripFactory, DockPanelExtender.IAutoHideWindowFactory,
            DockPanelExtender.IDockIndicatorFactory, DockPanelExtender.IDockOutlineFactory,
            DockPanelExtender.IDockPaneCaptionFactory, DockPanelExtender.IDockPaneFactory,
            DockPanelExtender.IDockPaneSplitterControlFactory, DockPanelExtender.IDockPaneStripFactory,
            DockPanelExtender.IDockWindowFactory, DockPanelExtender.IPaneIndicatorFactory,
            DockPanelExtender.IPanelIndicatorFactory, DockPanelExtender.IWindowSplitterControlFactory

        Public Function CreateAutoHideStrip(panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
            Return New PlainAutoHideStrip(panel)
        End Function

        Public Function CreateAutoHideWindow(panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
            Return New DockPanel.AutoHideWindowControl(panel)
        End Function

        ''' <summary>
        ''' The drag handler's indicator is the library's own, and it hosts the pane and panel
        ''' indicators made by the two methods further down.
        ''' </summary>
        Public Function CreateDockIndicator(dockDragHandler As DockPanel.DockDragHandler) As DockPanel.DockDragHandler.DockIndicator Implements DockPanelExtender.IDockIndicatorFactory.CreateDockIndicator
            Return New DockPanel.DockDragHandler.DockIndicator(dockDragHandler)
        End Function

        Public Function CreateDockOutline() As DockOutlineBase Implements DockPanelExtender.IDockOutlineFactory.CreateDockOutline
            Return New PlainDockOutline()
        End Function

        Public Function CreateDockPaneCaption(pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
            Return New PlainDockPaneCaption(pane)
        End Function

        ''' <summary>
        ''' The four CreateDockPane overloads match PlainDockPane's four constructors one to one and
        ''' pass their arguments on unchanged, so panes behave as library panes apart from the
        ''' ActiveContent override.
        ''' </summary>
        Public Function CreateDockPane(content As IDockContent, previousPane As DockPane, alignment As DockAlignment, proportion As Double, show As Boolean) As DockPane Implements DockPanelExtender.IDockPaneFactory.CreateDockPane
            Return New PlainDockPane(content, previousPane, alignment, proportion, show)
        End Function

        Public Function CreateDockPane(content As IDockContent, visibleState As DockState, show As Boolean) As DockPane Implements DockPanelExtender.IDockPaneFactory.CreateDockPane
            Return New PlainDockPane(content, visibleState, show)
        End Function

        Public Function CreateDockPane(content As IDockContent, floatWindow As FloatWindow, show As Boolean) As DockPane Implements DockPanelExtender.IDockPaneFactory.CreateDockPane
            Return New PlainDockPane(content, floatWindow, show)
        End Function

        Public Function CreateDockPane(content As IDockContent, floatWindowBounds As Rectangle, show As Boolean) As DockPane Implements DockPanelExtender.IDockPaneFactory.CreateDockPane
            Return New PlainDockPane(content, floatWindowBounds, show)
        End Function

        Public Function CreateSplitterControl(pane As DockPane) As DockPane.SplitterControlBase Implements DockPanelExtender.IDockPaneSplitterControlFactory.CreateSplitterControl
            Return New DockPane.SplitterControlBase(pane)
        End Function

        Public Function CreateDockPaneStrip(pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
            Return New PlainDockPaneStrip(pane)
        End Function

        Public Function CreateDockWindow(dockPanel As DockPanel, dockState As DockState) As DockWindow Implements DockPanelExtender.IDockWindowFactory.CreateDockWindow
            Return New PlainDockWindow(dockPanel, dockState)
        End Function

        ''' <summary>
        ''' The theme argument is not used; the indicator's look comes only from its own size.
        ''' </summary>
        Public Function CreatePaneIndicator(theme As ThemeBase) As DockPanel.IPaneIndicator Implements DockPanelExtender.IPaneIndicatorFactory.CreatePaneIndicator
            Return New PlainPaneIndicator()
        End Function

        ''' <summary>
        ''' The edge style is handed to the indicator, which returns it from its hit test.
        ''' </summary>
        Public Function CreatePanelIndicator(style As DockStyle, theme As ThemeBase) As DockPanel.IPanelIndicator Implements DockPanelExtender.IPanelIndicatorFactory.CreatePanelIndicator
            Return New PlainPanelIndicator(style)
        End Function

        Public Function CreateSplitterControl(host As ISplitterHost) As SplitterBase Implements DockPanelExtender.IWindowSplitterControlFactory.CreateSplitterControl
            Return New SplitterBase()
        End Function
    End Class

    ''' <summary>
    ''' A library pane whose only change is what happens after its active content is set.
    ''' </summary>
    Private Class PlainDockPane
        Inherits DockPane

        Public Sub New(content As IDockContent, previousPane As DockPane, alignment As DockAlignment, proportion As Double, show As Boolean)
            MyBase.New(content, previousPane, alignment, proportion, show)
        End Sub

        Public Sub New(content As IDockContent, visibleState As DockState, show As Boolean)
            MyBase.New(content, visibleState, show)
        End Sub

        Public Sub New(content As IDockContent, floatWindow As FloatWindow, show As Boolean)
            MyBase.New(content, floatWindow, show)
        End Sub

        Public Sub New(content As IDockContent, floatWindowBounds As Rectangle, show As Boolean)
            MyBase.New(content, floatWindowBounds, show)
        End Sub

        ''' <summary>
        ''' The docking library finds the active window through Windows focus hooks, which it leaves out
        ''' under Mono; resuming the panel's layout makes it look again, so ActiveDocumentChanged follows
        ''' the tab shown.
        ''' </summary>
        Public Overrides Property ActiveContent As IDockContent
            Get
                Return MyBase.ActiveContent
            End Get
            Set(value As IDockContent)
                ' The base setter runs first, so the layout pass below already sees the new
                ' content.
                MyBase.ActiveContent = value
                ' A pane may not be attached to a panel yet, and then there is no layout to redo.
                If DockPanel IsNot Nothing Then
                    ' Suspend and resume are paired so the panel's layout suspension ends where it
                    ' began. The False arguments confine the call to the panel itself, not all of
                    ' its windows, and request no immediate layout.
                    DockPanel.SuspendLayout(False)
                    DockPanel.ResumeLayout(False, False)
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A plain pass-through to the library's DockWindow, kept so the window factory returns a type
    ''' of this theme.
    ''' </summary>
    Private Class PlainDockWindow
        Inherits DockWindow

        Public Sub New(dockPanel As DockPanel, dockState As DockState)
            MyBase.New(dockPanel, dockState)
        End Sub
    End Class

    ''' <summary>
    ''' The pane's caption: its text on the control colour.
    ''' </summary>
    Private Class PlainDockPaneCaption
        Inherits DockPaneCaptionBase

        Public Sub New(pane As DockPane)
            MyBase.New(pane)
        End Sub

        ''' <summary>
        ''' Caption height is the font height plus 6 pixels of padding. For example, a 13-pixel font
        ''' gives a 19-pixel caption.
        ''' </summary>
        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 6
        End Function

        ''' <summary>
        ''' The library calls this when the pane's caption text or state changes; repainting is
        ''' enough because OnPaint reads DockPane.CaptionText fresh each time.
        ''' </summary>
        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub

        ''' <summary>
        ''' The base paints first, and then the whole caption is cleared and only the text is drawn.
        ''' The text is centred vertically and cut with an ellipsis when wider than the caption.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(SystemColors.Control)
            TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, ClientRectangle, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

    ''' <summary>
    ''' The pane's tabs: one cell per content, as wide as its tab text, the active one raised.
    ''' </summary>
    Private Class PlainDockPaneStrip
        Inherits DockPaneStripBase

        Public Sub New(pane As DockPane)
            MyBase.New(pane)
        End Sub

        ''' <summary>
        ''' The tab row is the font height plus 8 pixels, two more than the caption, so tab text has
        ''' room inside its border.
        ''' </summary>
        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function

        ' The library reports a content added, removed, activated or renamed here; the base does nothing.
        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub

        ''' <summary>
        ''' Left empty because tabs are never offset: GetTabBounds always starts at x = 0, so tabs
        ''' beyond the right edge stay clipped rather than scrolled into view.
        ''' </summary>
        Protected Overrides Sub EnsureTabVisible(content As IDockContent)
        End Sub

        ''' <summary>
        ''' Walks the tabs in order, summing widths until the requested tab is reached; each width
        ''' is the measured tab text plus 12 pixels. For example, with text widths 50 and 70, the
        ''' first tab is (0, 0, 62, Height) and the second (62, 0, 82, Height). A tab not in Tabs
        ''' gets Rectangle.Empty.
        ''' </summary>
        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            Dim left As Integer = 0
            For Each item As Tab In Tabs
                Dim width As Integer = TextRenderer.MeasureText(item.Content.DockHandler.TabText, Font).Width + 12
                If item Is tab Then
                    Return New Rectangle(left, 0, width, Height)
                End If
                left += width
            Next
            Return Rectangle.Empty
        End Function

        ''' <summary>
        ''' Returns the position in Tabs of the first tab whose bounds contain the point, or -1 if
        ''' none does. Each GetTabBounds call walks the tabs again, so the cost grows with the
        ''' square of the tab count.
        ''' </summary>
        Protected Overrides Function HitTest(point As Point) As Integer
            Dim index As Integer = 0
            For Each item As Tab In Tabs
                If GetTabBounds(item).Contains(point) Then
                    Return index
                End If
                index += 1
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Used by the library while dragging a tab. The bounds are converted to screen coordinates
        ''' because the outline is drawn over the screen, not this control. Index is taken as a
        ''' valid position in Tabs.
        ''' </summary>
        Public Overrides Function GetOutline(index As Integer) As Drawing2D.GraphicsPath
            Dim path As New Drawing2D.GraphicsPath()
            path.AddRectangle(RectangleToScreen(GetTabBounds(Tabs(index))))
            Return path
        End Function

        ''' <summary>
        ''' Bounds are recomputed per tab from GetTabBounds, so painting and hit testing always
        ''' agree.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(SystemColors.Control)
            For Each item As Tab In Tabs
                Dim bounds As Rectangle = GetTabBounds(item)
                ' The pane's active content is matched by reference, and its tab is filled with
                ' the window colour to set it off from the control-coloured rest.
                If item.Content Is DockPane.ActiveContent Then
                    e.Graphics.FillRectangle(SystemBrushes.Window, bounds)
                End If
                ' Width and height are reduced by one so the right and bottom border lines fall
                ' inside the tab's own bounds instead of on the next tab's first pixel.
                e.Graphics.DrawRectangle(SystemPens.ControlDark, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                TextRenderer.DrawText(e.Graphics, item.Content.DockHandler.TabText, Font, bounds, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Auto-hidden contents are listed by name along the panel's edge.
    ''' </summary>
    Private Class PlainAutoHideStrip
        Inherits AutoHideStripBase

        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
        End Sub

        ''' <summary>
        ''' Same height rule as the pane caption: font height plus 6 pixels.
        ''' </summary>
        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 6
        End Function

        ' The strip spans the whole panel: it stays behind the docked windows, or it hides them.
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            ' The last child index is the back of the parent's z-order. Checking first means a
            ' layout pass that finds the strip already at the back does not reorder the controls
            ' again.
            If Parent IsNot Nothing AndAlso Parent.Controls.GetChildIndex(Me) <> Parent.Controls.Count - 1 Then SendToBack()
        End Sub

        ''' <summary>
        ''' Every auto-hidden tab gets an empty rectangle, so none has an area of its own on the
        ''' strip.
        ''' </summary>
        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            Return Rectangle.Empty
        End Function

        ''' <summary>
        ''' No point maps to any content, so the base strip never finds an auto-hidden content under
        ''' the mouse.
        ''' </summary>
        Protected Overrides Function HitTest(point As Point) As IDockContent
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Both overrides are empty, so no outline of the drop position appears while a window is
    ''' dragged.
    ''' </summary>
    Private Class PlainDockOutline
        Inherits DockOutlineBase

        Protected Overrides Sub OnShow()
        End Sub

        Protected Overrides Sub OnClose()
        End Sub
    End Class

    ''' <summary>
    ''' Drop target over a pane: a 3 by 3 grid whose edge cells dock to that side and whose centre
    ''' cell docks as a tab.
    ''' </summary>
    Private Class PlainPaneIndicator
        Inherits Control
        Implements DockPanel.IPaneIndicator

        ''' <summary>
        ''' The indicator is three cells square, giving a 72 by 72 pixel control.
        ''' </summary>
        Private Const CellSize As Integer = 24

        Public Sub New()
            Size = New Size(CellSize * 3, CellSize * 3)
        End Sub

        ''' <summary>
        ''' Stored for the library, which sets and reads it; nothing in this class reads it.
        ''' </summary>
        Public Property Status As DockStyle Implements DockPanel.IHitTest.Status

        ''' <summary>
        ''' The point arrives in screen coordinates and is converted to client coordinates; integer
        ''' division then gives the grid cell. For example, local (30, 50) becomes cell (1, 2),
        ''' which is Bottom. The four corner cells and any point outside the control return None.
        ''' </summary>
        Public Function HitTest(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            Dim local As Point = PointToClient(pt)
            If Not ClientRectangle.Contains(local) Then
                Return DockStyle.None
            End If
            Select Case New Point(local.X \ CellSize, local.Y \ CellSize)
                Case New Point(1, 0)
                    Return DockStyle.Top
                Case New Point(0, 1)
                    Return DockStyle.Left
                Case New Point(2, 1)
                    Return DockStyle.Right
                Case New Point(1, 2)
                    Return DockStyle.Bottom
                Case New Point(1, 1)
                    Return DockStyle.Fill
            End Select
            Return DockStyle.None
        End Function

        ''' <summary>
        ''' A new path is built on every read, covering the whole control, so the library's display
        ''' region is the full 3 by 3 square.
        ''' </summary>
        Public ReadOnly Property DisplayingGraphicsPath As Drawing2D.GraphicsPath Implements DockPanel.IPaneIndicator.DisplayingGraphicsPath
            Get
                Dim path As New Drawing2D.GraphicsPath()
                path.AddRectangle(ClientRectangle)
                Return path
            End Get
        End Property

        ''' <summary>
        ''' The interface members share names with Control's own members, so they are implemented
        ''' privately under other names and forward to the Control values; the same holds for every
        ''' I-prefixed property below.
        ''' </summary>
        Private ReadOnly Property IBottom As Integer Implements DockPanel.IPaneIndicator.Bottom
            Get
                Return Bottom
            End Get
        End Property

        Private ReadOnly Property IClientRectangle As Rectangle Implements DockPanel.IPaneIndicator.ClientRectangle
            Get
                Return ClientRectangle
            End Get
        End Property

        Private ReadOnly Property IHeight As Integer Implements DockPanel.IPaneIndicator.Height
            Get
                Return Height
            End Get
        End Property

        Private ReadOnly Property ILeft As Integer Implements DockPanel.IPaneIndicator.Left
            Get
                Return Left
            End Get
        End Property

        ''' <summary>
        ''' The setter moves the real control, which is how the library positions the indicator over
        ''' the target pane.
        ''' </summary>
        Private Property ILocation As Point Implements DockPanel.IPaneIndicator.Location
            Get
                Return Location
            End Get
            Set(value As Point)
                Location = value
            End Set
        End Property

        Private ReadOnly Property IRight As Integer Implements DockPanel.IPaneIndicator.Right
            Get
                Return Right
            End Get
        End Property

        Private ReadOnly Property ITop As Integer Implements DockPanel.IPaneIndicator.Top
            Get
                Return Top
            End Get
        End Property

        ''' <summary>
        ''' The library shows and hides the indicator through this, and changes reach the control's
        ''' own Visible.
        ''' </summary>
        Private Property IVisible As Boolean Implements DockPanel.IPaneIndicator.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property IWidth As Integer Implements DockPanel.IPaneIndicator.Width
            Get
                Return Width
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Drop target at one edge of the dock panel: docks to that edge.
    ''' </summary>
    Private Class PlainPanelIndicator
        Inherits Control
        Implements DockPanel.IPanelIndicator

        ''' <summary>
        ''' Fixed when the factory creates the indicator; it is the only answer HitTest can give
        ''' besides None.
        ''' </summary>
        Private ReadOnly _style As DockStyle

        Public Sub New(style As DockStyle)
            _style = style
            ' A single 24 by 24 pixel cell, the same as one cell of the pane indicator.
            Size = New Size(24, 24)
        End Sub

        Public Property Status As DockStyle Implements DockPanel.IHitTest.Status

        ''' <summary>
        ''' A hidden indicator never matches, even when the point lies inside its client rectangle.
        ''' Otherwise the screen point is converted to client coordinates and tested against the
        ''' whole control.
        ''' </summary>
        Public Function HitTest(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            Return If(Visible AndAlso ClientRectangle.Contains(PointToClient(pt)), _style, DockStyle.None)
        End Function

        ''' <summary>
        ''' Forwards to Control.Bounds, which the library reads when placing the indicator at its
        ''' panel edge.
        ''' </summary>
        Private ReadOnly Property IBounds As Rectangle Implements DockPanel.IPanelIndicator.Bounds
            Get
                Return Bounds
            End Get
        End Property

        Private ReadOnly Property IHeight As Integer Implements DockPanel.IPanelIndicator.Height
            Get
                Return Height
            End Get
        End Property

        ''' <summary>
        ''' As with the pane indicator, setting this moves the real control.
        ''' </summary>
        Private Property ILocation As Point Implements DockPanel.IPanelIndicator.Location
            Get
                Return Location
            End Get
            Set(value As Point)
                Location = value
            End Set
        End Property

        Private Property IVisible As Boolean Implements DockPanel.IPanelIndicator.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property IWidth As Integer Implements DockPanel.IPanelIndicator.Width
            Get
                Return Width
            End Get
        End Property
    End Class
End Class
