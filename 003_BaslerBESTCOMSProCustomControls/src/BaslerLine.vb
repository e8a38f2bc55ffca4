' Draws a vertical or horizontal line, optionally with arrowheads at both ends, straight onto the
' control's surface and sizes the control to fit it. Every property setter, resize, color change
' and paint calls DrawLine. DrawLine clears the background, draws with the fore color (the gray
' text color when disabled) and sets Size. OnResize derives the length from the new size with the
' same 9-pixel arrow margin that DrawLine adds. The size DrawLine sets therefore reproduces the
' same length, and the resize round trip settles.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class BaslerLine
    Inherits UserControl
    ''' <summary>
    ''' False by default, which gives a vertical line.
    ''' </summary>
    Private _isHorizontal As Boolean = False
    ''' <summary>
    ''' Line length in pixels, not counting the 9-pixel arrow margin; OnResize overwrites it from
    ''' the control size.
    ''' </summary>
    Private _length As Integer = 100
    Private _penWidth As Single = 1
    Private _showArrows As Boolean = False

    <Category("Basler Properties"), DefaultValue(False), Description("Set True if the line is to be a horizontal line.")> _
    Public Property IsHorizontal() As Boolean
        Get
            Return _isHorizontal
        End Get
        Set(ByVal value As Boolean)
            _isHorizontal = value
            DrawLine()
        End Set
    End Property

    <Category("Basler Properties"), DefaultValue(100), Description("Length of the line.")> _
    Public Property Length() As Integer
        Get
            Return _length
        End Get
        Set(ByVal value As Integer)
            _length = value
            DrawLine()
        End Set
    End Property

    <Category("Basler Properties"), DefaultValue(1), Description("Pen width for the line.")> _
    Public Property PenWidth() As Single
        Get
            Return _penWidth
        End Get
        Set(ByVal value As Single)
            _penWidth = value
            DrawLine()
        End Set
    End Property

    <Category("Basler Properties"), DefaultValue(False), Description("Set True to display arrows at each end of the line.")> _
    Public Property ShowArrows() As Boolean
        Get
            Return _showArrows
        End Get
        Set(ByVal value As Boolean)
            _showArrows = value
            DrawLine()
        End Set
    End Property


    ''' <summary>
    ''' Hidden from the property grid and from IntelliSense, but still forwarded to the base
    ''' TabIndex.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property TabIndex() As Integer
        Get
            Return MyBase.TabIndex
        End Get
        Set(ByVal value As Integer)
            MyBase.TabIndex = value
        End Set
    End Property


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Draws through DrawLine's own Graphics rather than the one passed in e.
        DrawLine()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Example: horizontal with arrows and a width of 109 gives a length of 100, which DrawLine
        ' turns back into a width of 100 + 9.
        If (_isHorizontal) Then
            If (ShowArrows) Then
                _length = Me.Width - 9
            Else
                _length = Me.Width
            End If
        Else
            If (ShowArrows) Then
                _length = Me.Height - 9
            Else
                _length = Me.Height
            End If
        End If

        MyBase.OnResize(e)

        DrawLine()
    End Sub

    Private Sub BaslerLine_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        DrawLine()
    End Sub

    Private Sub BaslerLine_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ForeColorChanged
        DrawLine()
    End Sub

    Private Sub DrawLine()
        ' make a new pen of specified color and pen width
        Using myPen As New Pen(Me.ForeColor, _penWidth)
            If (Not Me.Enabled) Then
                myPen.Color = SystemColors.GrayText
            End If

            ' Get a graph for the panel.
            Using myGraph As Graphics = Me.CreateGraphics()
                ' Erase any previous line.
                myGraph.Clear(BackColor)
                ' Draw a line on the panel's graph.

                Dim penWidthInt As Integer = CInt(_penWidth)
                ' CInt rounds halves to even, so a pen width of 1 gives 0 and the plain line sits
                ' on the edge, while a pen width of 3 gives 2.
                Dim penWidthHalfInt As Integer = CInt(_penWidth / 2)

                If (Not _isHorizontal) Then
                    If (_showArrows) Then
                        ' Trace with pen width 1 and length 100: the shaft runs at x = CInt(10 /
                        ' 2) = 5 from y 4 to 104. The control becomes 10 by 109, and the
                        ' arrowheads then use width 9, height 108 and half 5.
                        myGraph.DrawLine(myPen, CInt((penWidthInt + 9) / 2), 4, CInt((penWidthInt + 9) / 2), _length + 4)
                        Me.Size = New Size(penWidthInt + 9, _length + 9)

                        Dim width As Integer = Me.Width - 1
                        Dim height As Integer = Me.Height - 1
                        Dim half As Integer = CInt(Me.Width / 2)
                        Dim left As Integer = 1
                        Dim top As Integer = 1

                        ' The top arrowhead strokes run from the tip at (half, 1) out to both
                        ' sides at y = half; the bottom pair mirrors them from (half, height).
                        myGraph.DrawLine(myPen, half, top, left, half)
                        myGraph.DrawLine(myPen, half, top, width, half)
                        myGraph.DrawLine(myPen, half, height, left, height - half + 1)
                        myGraph.DrawLine(myPen, half, height, width, height - half + 1)
                    Else
                        myGraph.DrawLine(myPen, penWidthHalfInt, 0, penWidthHalfInt, _length)
                        ' The control shrinks to exactly the pen width by the length, so any
                        ' resize to another width is replaced here.
                        Me.Size = New Size(penWidthInt, _length)
                    End If
                Else
                    If (_showArrows) Then
                        ' Same layout turned sideways: the shaft is centred in a band penWidth + 9
                        ' high, starts 4 pixels in, and the arrow tips sit at x = 1 and x = width.
                        myGraph.DrawLine(myPen, 4, CInt((penWidthInt + 9) / 2), _length + 4, CInt((penWidthInt + 9) / 2))
                        Me.Size = New Size(_length + 9, penWidthInt + 9)

                        Dim width As Integer = Me.Width - 1
                        Dim height As Integer = Me.Height - 1
                        Dim half As Integer = CInt(Me.Height / 2)
                        Dim left As Integer = 1
                        Dim top As Integer = 1

                        myGraph.DrawLine(myPen, left, half, half, top)
                        myGraph.DrawLine(myPen, left, half, half, height)
                        myGraph.DrawLine(myPen, width, half, width - half + 1, top)
                        myGraph.DrawLine(myPen, width, half, width - half + 1, height)
                    Else
                        myGraph.DrawLine(myPen, 0, penWidthHalfInt, _length, penWidthHalfInt)
                        Me.Size = New Size(_length, penWidthInt)
                    End If
                End If
            End Using
        End Using
    End Sub
End Class
