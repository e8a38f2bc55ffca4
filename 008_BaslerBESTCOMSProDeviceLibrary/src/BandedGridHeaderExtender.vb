' Adds image buttons to the band and column headers of a DevExpress banded grid view, and shows
' and clicks them there. Callers register buttons by header name through AddButton. The
' constructor hooks the view's custom-draw, MouseUp and MouseMove events, so painting, tooltips
' and clicks all follow the same path: find the first ButtonInfo whose HeaderName matches the band
' or column Name, ask the visibility delegate, then act. CalcButtonRect recomputes the button
' rectangle from the header's current layout on every paint and every hit test, so the drawn
' button and the clickable area stay aligned. Dispose detaches the handlers and disposes the
' registered images.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' One instance serves one view for its whole life; Dispose must be called to remove the four
''' handlers it attaches to that view.
''' </summary>
Friend Class BandedGridHeaderExtender
    Implements IDisposable

#Region " Declarations "
    ' Button information class
    Friend Class ButtonInfo
        ' Button name assigned by control
        Public Property Name() As String
        ' Button image
        Public Property ButtonImage() As Image
        ' Button size rect
        Public Property ButtonSize() As Size
        ' Band name to which to attach button
        Public Property HeaderName() As String
        ' Editor info arguments to render button
        Public Property InfoArgs() As EditorButtonObjectInfoArgs
        ' Indicates if button displaces to left origin
        Public Property IsLeft() As Boolean = False
        ''' <summary>
        ''' Text put on the band's or column's ToolTip while the pointer is over this button and the
        ''' visibility delegate returns True.
        ''' </summary>
        Public Property ToolTip() As String
    End Class
    ''' <summary>
    ''' Passed to both delegates. Band hits fill only Band and column hits fill only Column. HitTest
    ''' is filled only in the click arguments. Handled is read back after the click delegate
    ''' returns.
    ''' </summary>
    Friend Class ButtonEventArgs
        Inherits EventArgs
        ' Button name assigned by control
        Public Property ButtonName() As String
        ' Band reference
        Public Property Band() As GridBand
        ' Column reference
        Public Property Column() As BandedGridColumn
        ' Hit test
        Public Property HitTest() As BandedGridHitTest
        ' Indicates if event was processed
        Public Property Handled() As Boolean
    End Class
    ''' <summary>
    ''' Consulted on every paint, hover and click. If no delegate was supplied, no button is ever
    ''' drawn, shows a tooltip or fires a click.
    ''' </summary>
    Public Delegate Function IsButtonVisibleDel(ByVal e As ButtonEventArgs) As Boolean
    ''' <summary>
    ''' Called from OnMouseUp only when the release point lies inside a visible button's rectangle.
    ''' </summary>
    Public Delegate Sub ButtonClickDel(ByVal e As ButtonEventArgs)

    ' Declaration for view 
    Private _view As BandedGridView
    ' Obligatory button painter
    Private _customButtonPainter As SkinEditorButtonPainter
    ' Default button size
    Private _buttonSize As Size
    ' Logger
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.GridBandHeaderExtender")

    ' External visibility check
    Private _isButtonVisible As IsButtonVisibleDel
    ' External click handler
    Private _buttonClick As ButtonClickDel
#End Region

#Region "Private Buttons As ICollection(Of ButtonInfo) Property"
    ''' <summary>
    ''' Order matters: every handler stops at the first entry whose HeaderName matches, so a later
    ''' button for the same header is never used.
    ''' </summary>
    Private _Buttons As ICollection(Of ButtonInfo)
    ' Collection of buttons
    Private Property Buttons() As ICollection(Of ButtonInfo)
        Get
            Return Me._Buttons
        End Get
        Set(ByVal value As ICollection(Of ButtonInfo))
            Me._Buttons = value
        End Set
    End Property
#End Region

#Region " Methods "

    ' Constructor
    Public Sub New(ByVal view As BandedGridView, ByVal buttonVisibleDelegate As IsButtonVisibleDel, ByVal buttonClickDelegate As ButtonClickDel)
        ' Created before SubscribeToEvents, so the handlers never iterate a Nothing collection.
        Me.Buttons = New List(Of ButtonInfo)()
        Me._view = view
        ' This size drives all hit-test and drawing geometry; ButtonInfo.ButtonSize is used only
        ' to shift a left button's caption. Both are 14x14.
        Me._buttonSize = New Size(14, 14)
        Me._isButtonVisible = buttonVisibleDelegate
        Me._buttonClick = buttonClickDelegate

        ' Create button painter and calculate buttons state
        CreateButtonPainter()
        ' Create event handlers
        SubscribeToEvents()
    End Sub

    ' Add button
    Public Sub AddButton(ByVal name As String, ByVal buttonImage As Image, ByVal toolTip As String, ByVal headerName As String, Optional isLeft As Boolean = False)
        ' Each button gets its own EditorButton and info args, because the draw code overwrites
        ' their bounds, state and image on every paint.
        Dim customButt As New EditorButton(ButtonPredefines.Glyph)
        ' Images passed here are disposed by Dispose, so the caller must not rely on them after
        ' the extender is disposed.
        Dim buttonInfo As New ButtonInfo() With {.Name = name, .ButtonImage = buttonImage, .ButtonSize = New Size(14, 14), .HeaderName = headerName, .InfoArgs = New EditorButtonObjectInfoArgs(customButt, New AppearanceObject()), .IsLeft = isLeft, .ToolTip = toolTip}
        Buttons.Add(buttonInfo)
    End Sub

    ' Calculate custom button's click rectangle
    Private Function CalcButtonRect(ByVal columnArgs As HeaderObjectInfoArgs, ByVal gr As Graphics, Optional isLeft As Boolean = False) As Rectangle
        ' The button is centred vertically: Y + Height\2 - 7. Example: header bounds X=100, Y=0,
        ' width 120 (Right=220), height 30, with inner elements 20 wide. The right-side rectangle
        ' is (220-20-14-2=184, 8, 14, 14), and the left-side one is (102, 8, 14, 14).
        Dim bounds As Rectangle = columnArgs.Bounds
        'Subtract all other painted elements in the header from n Bounds width.
        Dim commonInnerWidth As Integer = CalcInnerElementsMinWidth(columnArgs, gr)
        If isLeft = True Then
            Return New Rectangle(bounds.Left + 2, bounds.Y + bounds.Height \ 2 - Me._buttonSize.Height \ 2, Me._buttonSize.Width, Me._buttonSize.Height)
        Else
            Return New Rectangle(bounds.Right - commonInnerWidth - Me._buttonSize.Width - 2, bounds.Y + bounds.Height \ 2 - Me._buttonSize.Height \ 2, Me._buttonSize.Width, Me._buttonSize.Height)
        End If
    End Function

    Private Function CalcInnerElementsMinWidth(ByVal columnArgs As HeaderObjectInfoArgs, ByVal gr As Graphics) As Integer
        ' Uses only the width of the minimum size the inner elements report for this Graphics.
        Return columnArgs.InnerElements.CalcMinSize(gr, True).Width
    End Function

    ' Create button painter to interfere in buttons rendering state
    Private Sub CreateButtonPainter()
        ' Captures the active look and feel of UserLookAndFeel.Default at construction time, so
        ' the buttons are painted with that skin's button style.
        Me._customButtonPainter = New SkinEditorButtonPainter(UserLookAndFeel.Default.ActiveLookAndFeel)
    End Sub

    ' Check if point is within button rectangle
    Private Function IsButtonRect(ByVal point As Point, ByVal button As ButtonInfo, ByVal hitInfo As BandedGridHitInfo) As Boolean
        Dim result As Boolean = False
        ' Hit testing happens outside a paint event, so a temporary Graphics is borrowed from
        ' GraphicsInfo for measuring and released in Finally.
        Dim gInfo As New GraphicsInfo()
        Try
            gInfo.AddGraphics(Nothing)
            ' Reads the header layout the view calculated and runs it through the same
            ' CalcButtonRect as painting, so the clickable area matches the drawn button.
            Dim viewInfo As BandedGridViewInfo = TryCast(hitInfo.View.GetViewInfo(), BandedGridViewInfo)
            Dim columnArgs As HeaderObjectInfoArgs = Nothing
            If hitInfo.HitTest = BandedGridHitTest.Band Then
                columnArgs = viewInfo.BandsInfo.Item(hitInfo.Band)
            ElseIf hitInfo.HitTest = BandedGridHitTest.Column Then
                columnArgs = viewInfo.ColumnsInfo(hitInfo.Column)
            End If
            ' Any hit other than a band or column header leaves the result False.
            If columnArgs IsNot Nothing Then result = (CalcButtonRect(columnArgs, gInfo.Graphics, button.IsLeft).Contains(point))
        Finally
            gInfo.ReleaseGraphics()
        End Try
        Return result
    End Function

    ' Mouse up event
    Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim view As BandedGridView = TryCast(sender, BandedGridView)
        If view IsNot Nothing Then
            ' Converts the release point into a band, column or other header hit, and only band
            ' and column hits are processed.
            Dim viewInfo As BandedGridHitInfo = view.CalcHitInfo(e.Location)

            If viewInfo.HitTest = BandedGridHitTest.Band Then
                For Each button As ButtonInfo In Buttons
                    ' Band headers are matched by Band.Name, so the HeaderName given to AddButton
                    ' must equal that Name.
                    If button.HeaderName = viewInfo.Band.Name Then
                        If IsButtonRect(e.Location, button, viewInfo) Then
                            Dim customButtonArgs As New ButtonEventArgs() With {.Band = viewInfo.Band, .ButtonName = button.Name}
                            ' Visibility is checked again at click time, so a button the delegate
                            ' hides cannot be clicked even if its rectangle is hit.
                            If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                                Dim args As New ButtonEventArgs() With {.Band = viewInfo.Band, .HitTest = viewInfo.HitTest, .ButtonName = button.Name}
                                If Me._buttonClick IsNot Nothing Then
                                    Me._buttonClick(args)
                                End If
                                ' Copies the delegate's Handled flag to the DevExpress mouse
                                ' arguments, letting the handler stop the grid's own header click
                                ' processing.
                                DXMouseEventArgs.GetMouseArgs(e).Handled = args.Handled
                            End If
                        End If
                        ' Leaves after the first matching header name whether or not the point was
                        ' on the button.
                        Exit For
                    End If
                Next button
            ElseIf viewInfo.HitTest = BandedGridHitTest.Column Then
                For Each button As ButtonInfo In Buttons

                    ' Column headers are matched by Column.Name, following the same first-match
                    ' rule as bands.
                    If String.Compare(button.HeaderName, viewInfo.Column.Name) = 0 Then
                        If IsButtonRect(e.Location, button, viewInfo) Then
                            Dim customButtonArgs As New ButtonEventArgs() With {.Column = viewInfo.Column, .ButtonName = button.Name}
                            If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                                Dim args As New ButtonEventArgs() With {.Column = viewInfo.Column, .HitTest = viewInfo.HitTest, .ButtonName = button.Name}
                                If Me._buttonClick IsNot Nothing Then
                                    Me._buttonClick(args)
                                End If
                                DXMouseEventArgs.GetMouseArgs(e).Handled = args.Handled
                            End If
                        End If
                        Exit For
                    End If
                Next button

            End If
        End If
    End Sub

    ' Mouse Move event
    Private Sub OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim view As BandedGridView = TryCast(sender, BandedGridView)
        If view IsNot Nothing Then
            ' Tooltips change only while the pointer is inside a button rectangle. Moving off the
            ' button leaves the last tooltip on the band or column.
            Dim viewInfo As BandedGridHitInfo = view.CalcHitInfo(e.Location)
            If viewInfo.HitTest = BandedGridHitTest.Band Then
                For Each button As ButtonInfo In Buttons
                    If button.HeaderName = viewInfo.Band.Name Then
                        If IsButtonRect(e.Location, button, viewInfo) Then
                            Dim customButtonArgs As New ButtonEventArgs() With {.Band = viewInfo.Band, .ButtonName = button.Name}
                            If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                                viewInfo.Band.ToolTip = button.ToolTip
                            Else
                                ' Clears the tooltip when the delegate hides the button, so a
                                ' hidden button shows no tooltip.
                                viewInfo.Band.ToolTip = String.Empty
                            End If
                        End If
                        Exit For
                    End If
                Next button
            ElseIf viewInfo.HitTest = BandedGridHitTest.Column Then
                For Each button As ButtonInfo In Buttons
                    If String.Compare(button.HeaderName, viewInfo.Column.Name) = 0 Then
                        If IsButtonRect(e.Location, button, viewInfo) Then
                            Dim customButtonArgs As New ButtonEventArgs() With {.Column = viewInfo.Column, .ButtonName = button.Name}
                            If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                                viewInfo.Column.ToolTip = button.ToolTip
                            Else
                                viewInfo.Column.ToolTip = String.Empty
                            End If
                        End If
                        Exit For
                    End If
                Next button
            End If

        End If
    End Sub

    ' Custom draw event
    Private Sub OnCustomDrawBandHeader(ByVal sender As Object, ByVal e As BandHeaderCustomDrawEventArgs)
        ' Takes over painting of every band header that has a band, not only those with buttons.
        If e.Band IsNot Nothing Then
            For Each button As ButtonInfo In Buttons
                If String.Compare(button.HeaderName, e.Band.Name) = 0 Then
                    Dim customButtonArgs As New ButtonEventArgs() With {.Band = e.Band, .ButtonName = button.Name}
                    If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                        ' Draw band
                        If button.IsLeft = True Then
                            Dim bndHeaderStart As Point = e.Bounds.Location
                            ' Moves a left button's caption right by ButtonSize.Width + 6 = 20 px
                            ' and keeps its vertical offset. Example: header bounds at (50,10) and
                            ' caption Y=16 give a caption origin of (70,16).
                            bndHeaderStart.Offset(button.ButtonSize.Width + 6, CInt(e.Info.CaptionRect.Y - e.Bounds.Y))
                            Dim bndCaptionSize As Size = e.Info.CaptionRect.Size
                            e.Info.CaptionRect = New Rectangle(bndHeaderStart, bndCaptionSize)
                        End If
                        ' The header is painted first so the button is drawn on top of it.
                        e.Painter.DrawObject(e.Info)

                        ' Draw custom button
                        DrawCustomButton(e, button)
                        ' Marks the event handled so the grid does not repaint the header over the
                        ' button.
                        e.Handled = True
                    End If
                    Exit For
                End If
            Next button
            ' Headers without a matching or visible button are painted with the default painter
            ' here and also marked handled.
            If Not e.Handled Then
                e.Painter.DrawObject(e.Info)
                e.Handled = True
            End If
        End If
    End Sub

    ' Custom draw event
    Private Sub OnCustomDrawColumnHeader(ByVal sender As Object, ByVal e As ColumnHeaderCustomDrawEventArgs)
        If e.Column IsNot Nothing Then
            For Each button As ButtonInfo In Buttons
                If String.Compare(button.HeaderName, e.Column.Name) = 0 Then
                    ' A column that is not a BandedGridColumn reaches the delegate with Column set
                    ' to Nothing.
                    Dim customButtonArgs As New ButtonEventArgs() With {.Column = TryCast(e.Column, BandedGridColumn), .ButtonName = button.Name}
                    If Me._isButtonVisible IsNot Nothing AndAlso Me._isButtonVisible(customButtonArgs) Then
                        ' Draw column header
                        If button.IsLeft = True Then
                            Dim bndHeaderStart As Point = e.Bounds.Location
                            bndHeaderStart.Offset(button.ButtonSize.Width + 6, CInt(e.Info.CaptionRect.Y - e.Bounds.Y))
                            Dim bndCaptionSize As Size = e.Info.CaptionRect.Size
                            e.Info.CaptionRect = New Rectangle(bndHeaderStart, bndCaptionSize)
                        End If
                        e.Painter.DrawObject(e.Info)

                        ' Draw custom button
                        DrawCustomButton(e, button)
                        e.Handled = True
                    End If
                    Exit For
                End If
            Next button
            If Not e.Handled Then
                e.Painter.DrawObject(e.Info)
                e.Handled = True
            End If
        End If
    End Sub

    ' Subscribe to events
    Private Sub SubscribeToEvents()
        ' Attached once from the constructor. UnsubscribeFromEvents removes exactly these four
        ' handlers.
        AddHandler Me._view.CustomDrawBandHeader, AddressOf OnCustomDrawBandHeader
        AddHandler Me._view.CustomDrawColumnHeader, AddressOf OnCustomDrawColumnHeader
        AddHandler Me._view.MouseUp, AddressOf OnMouseUp
        AddHandler Me._view.MouseMove, AddressOf OnMouseMove
    End Sub

    ' Unsubscribe from events
    Private Sub UnsubscribeFromEvents()
        RemoveHandler Me._view.CustomDrawBandHeader, AddressOf OnCustomDrawBandHeader
        RemoveHandler Me._view.CustomDrawColumnHeader, AddressOf OnCustomDrawColumnHeader
        RemoveHandler Me._view.MouseUp, AddressOf OnMouseUp
        RemoveHandler Me._view.MouseMove, AddressOf OnMouseMove
    End Sub

#Region "Bands"
    ' Draw custom button
    Private Sub DrawCustomButton(ByVal e As BandHeaderCustomDrawEventArgs, ByVal button As ButtonInfo)
        ' Prepare args for rendering
        SetUpButtonInfoArgs(e, button)
        ' Render button
        button.InfoArgs.Button.Kind = ButtonPredefines.Glyph
        button.InfoArgs.Button.Image = button.ButtonImage
        ' Draws the skinned button frame from the prepared arguments. The glyph image is drawn
        ' separately below.
        Me._customButtonPainter.DrawObject(button.InfoArgs)
        Dim cPainter As New CustomPainterB(Me._customButtonPainter)
        ' DrawKindImage is protected on EditorButtonPainter, so the nested wrapper exposes it to
        ' paint the image inside the button bounds.
        cPainter.PDrawKindImage(button.InfoArgs, button.InfoArgs.Bounds)
    End Sub

    ' Set up args for rendering button
    Private Sub SetUpButtonInfoArgs(ByVal e As BandHeaderCustomDrawEventArgs, ByVal button As ButtonInfo)
        Dim args As EditorButtonObjectInfoArgs = button.InfoArgs
        args.Cache = e.Cache
        ' Bounds are recomputed on every paint from the header's current layout, so resizing the
        ' band or column moves the button.
        args.Bounds = CalcButtonRect(e.Info, e.Graphics, button.IsLeft)
        Dim state As ObjectState = ObjectState.Normal
        ' A band whose Tag holds an ObjectState uses that state for its button, for example to
        ' show it hot or pressed. Any other Tag gives Normal.
        If TypeOf e.Band.Tag Is ObjectState Then state = CType(e.Band.Tag, ObjectState)
        args.State = state
    End Sub
#End Region

#Region "Columns"
    ' Draw custom button
    Private Sub DrawCustomButton(ByVal e As ColumnHeaderCustomDrawEventArgs, ByVal button As ButtonInfo)
        ' Prepare args for rendering
        SetUpButtonInfoArgs(e, button)
        ' Render button
        button.InfoArgs.Button.Kind = ButtonPredefines.Glyph
        button.InfoArgs.Button.Image = button.ButtonImage
        Me._customButtonPainter.DrawObject(button.InfoArgs)
        Dim cPainter As New CustomPainterB(Me._customButtonPainter)
        cPainter.PDrawKindImage(button.InfoArgs, button.InfoArgs.Bounds)
    End Sub

    ' Set up args for rendering button
    Private Sub SetUpButtonInfoArgs(ByVal e As ColumnHeaderCustomDrawEventArgs, ByVal button As ButtonInfo)
        Dim args As EditorButtonObjectInfoArgs = button.InfoArgs

        args.Cache = e.Cache
        args.Bounds = CalcButtonRect(e.Info, e.Graphics, button.IsLeft)
        Dim state As ObjectState = ObjectState.Normal
        ' Same rule as for bands: a column Tag holding an ObjectState sets the button state, and
        ' anything else gives Normal.
        If TypeOf e.Column.Tag Is ObjectState Then state = CType(e.Column.Tag, ObjectState)
        args.State = state
    End Sub
#End Region
#End Region

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Calls the disposing path that releases the handlers and the images.
        Dispose(True)
    End Sub

    Private disposedValue As Boolean   ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated Dispose calls do nothing after the first.
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                ' remove delegates
                UnsubscribeFromEvents()

                If Buttons IsNot Nothing Then
                    ' Disposes each registered image and clears the reference, so a second pass
                    ' could not touch a disposed image.
                    For Each button As ButtonInfo In Buttons
                        If button.ButtonImage IsNot Nothing Then
                            button.ButtonImage.Dispose()
                            button.ButtonImage = Nothing
                        End If
                    Next
                End If
            End If
        End If
        ' Set even when disposing is False, so a later call with True would skip the cleanup.
        Me.disposedValue = True
    End Sub

#End Region

    ''' <summary>
    ''' Thin subclass that passes the skin painter to the base EditorButtonPainter and exposes its
    ''' protected DrawKindImage.
    ''' </summary>
    Private Class CustomPainterB
        Inherits EditorButtonPainter
        Public Sub New(ByVal buttonPainter As ObjectPainter)
            MyBase.New(buttonPainter)
        End Sub

        Public Sub PDrawKindImage(ByVal e As EditorButtonObjectInfoArgs, ByVal rect As Rectangle)
            MyBase.DrawKindImage(e, rect)
        End Sub
    End Class
End Class
