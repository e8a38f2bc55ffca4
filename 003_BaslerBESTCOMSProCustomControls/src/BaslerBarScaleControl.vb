' Draws a horizontal bar whose length is proportional to Value between MinValue and MaxValue. The
' bar is coloured by the first matching entry in Ranges and sits above a row of labelled major
' ticks with unlabelled minor ticks between them. Every property setter calls Invalidate, so
' OnPaint rebuilds the whole picture from the current settings. Value is clamped only when it is
' assigned, so MinValue and MaxValue must be set before it for the clamp to use the intended
' range.
Imports System.ComponentModel

Public Class BaslerBarScaleControl

#Region " Constructor "

    Public Sub New()
        Me.InitializeComponent()

        ' Keeps the Tab key from stopping on this control.
        Me.TabStop = False
    End Sub
#End Region

#Region " Basler Custom Properties "

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Category("Custom")> _
    <Description("The current value of the scale.")> _
    <DefaultValue(GetType(Integer), "0")> _
    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' Clamps against the limits as they are at this moment; later changes to MinValue or
            ' MaxValue do not re-clamp. With 0..100, 150 becomes 100 and -5 becomes 0. If MinValue
            ' exceeds MaxValue, the second step wins and the value ends at MaxValue.
            _value = Math.Max(value, MinValue)
            _value = Math.Min(_value, MaxValue)
            Me.Invalidate()
        End Set
    End Property
    Private _value As Integer

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Category("Custom")> _
    <Description("The minimum value of the scale.")> _
    <DefaultValue(GetType(Integer), "0")> _
    Public Property MinValue() As Integer
        Get
            Return _minValue
        End Get
        Set(ByVal value As Integer)
            _minValue = value
            Me.Invalidate()
        End Set
    End Property
    Private _minValue As Integer

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Category("Custom")> _
    <Description("The maximum value of the scale.")> _
    <DefaultValue(GetType(Integer), "100")> _
    Public Property MaxValue() As Integer
        Get
            Return _maxValue
        End Get
        Set(ByVal value As Integer)
            _maxValue = value
            Me.Invalidate()
        End Set
    End Property
    Private _maxValue As Integer = 100

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Category("Custom")> _
    <Description("The number of large ticks.")> _
    <DefaultValue(GetType(Integer), "6")> _
    Public Property MajorTickCount() As Integer
        Get
            Return _majorTickCount
        End Get
        Set(ByVal value As Integer)
            ' Negative input becomes 0, 0 stays 0, and 1 is raised to 2, so a first and a last
            ' tick always exist when any ticks are drawn. With 0, the paint loop runs no times and
            ' no major ticks appear.
            _majorTickCount = Math.Max(0, value)
            If _majorTickCount > 0 Then
                _majorTickCount = Math.Max(2, value)
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _majorTickCount As Integer = 6

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Category("Custom")> _
    <Description("The number of small ticks.")> _
    <DefaultValue(GetType(Integer), "3")> _
    Public Property MinorTickCount() As Integer
        Get
            Return _minorTickCount
        End Get
        Set(ByVal value As Integer)
            ' Negative counts become 0, which leaves the gaps between major ticks empty.
            _minorTickCount = Math.Max(0, value)
            Me.Invalidate()
        End Set
    End Property
    Private _minorTickCount As Integer = 3

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Custom")> _
    <Description("Defines the bar color for specific range of values.")> _
    Public ReadOnly Property Ranges() As List(Of Range)
        Get
            Return _ranges
        End Get
    End Property
    Private ReadOnly _ranges As New List(Of Range)


#End Region

#Region " Events "

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' A zero-width range would make the per-unit spacing below undefined, so nothing beyond
        ' the base painting is drawn.
        If Me.MinValue = Me.MaxValue Then
            Return
        End If

        For Each range As Range In Me.Ranges
            ' EndValue is exclusive, so a value equal to MaxValue would match no range. The second
            ' test lets the first range reaching MaxValue cover it. With ranges 0-50 and 50-100
            ' and a value of 100, the first test fails for both and the second picks 50-100. If
            ' nothing matches, _barColor keeps its colour from the previous paint.
            If (Me.Value >= range.StartValue AndAlso Me.Value < range.EndValue) OrElse (Me.Value >= Me.MaxValue AndAlso range.EndValue >= Me.MaxValue) Then
                _barColor = range.BarColor
                Exit For
            End If
        Next

        ' Padding is removed on both sides, so ticks and bar fit inside the padded area.
        Dim clientWidth As Integer = Me.ClientSize.Width - Me.Padding.Left - Me.Padding.Right
        Dim clientHeight As Integer = Me.ClientSize.Height - Me.Padding.Top - Me.Padding.Bottom

        ' Major Ticks
        Dim majorTickSpacing As Single = clientWidth / (Me.MajorTickCount - 1)
        ' The major-tick spacing splits the width into MajorTickCount - 1 gaps, so the first tick
        ' sits on the left padding and the last on the right edge. With a width of 200 and 6 ticks
        ' the gap is 40 px.
        Dim majorTickLength As Single = clientHeight / 2
        ' The result is kept as a Double. With 0..100 and 6 ticks the increment is 20. With 4
        ' ticks it is 33.33.
        Dim majorTickIncrement As Double = (Me.MaxValue - Me.MinValue) / (Me.MajorTickCount - 1)

        ' Minor Ticks
        Dim minorTickSpacing As Single = majorTickSpacing / (Me.MinorTickCount + 1)
        ' Each major gap is cut into MinorTickCount + 1 parts. With a 40 px gap and 3 minor ticks
        ' they fall 10, 20 and 30 px past each major tick. Major ticks are half the height, the
        ' bar a quarter and minor ticks a fifth, all measured from the bar's bottom.
        Dim minorTickLength As Single = clientHeight / 5

        ' Bar Scale
        Dim unitSpacing As Single = clientWidth / (Me.MaxValue - Me.MinValue)
        ' With a width of 200 and a range of 0..100, each unit is 2 px, so a value of 30 gives a
        ' 60 px bar drawn from the left padding.
        Dim barScaleLength As Single = (Me.Value - Me.MinValue) * unitSpacing
        Dim barScaleHeight As Single = clientHeight / 4
        Dim barScale As New RectangleF(Me.Padding.Left, Me.Padding.Top, barScaleLength, barScaleHeight)

        Using penOutline As New Pen(_barColor)
            ' Outline and fill use the same colour.
            e.Graphics.DrawRectangles(penOutline, New RectangleF() {barScale})
            Using fillBrush As New SolidBrush(_barColor)
                e.Graphics.FillRectangle(fillBrush, barScale)
            End Using
        End Using

        Using pen As New Pen(Me.ForeColor), labelBrush As New SolidBrush(ForeColor)
            Dim majorStart As New PointF(Me.Padding.Left, barScale.Bottom)
            Dim majorEnd As New PointF(Me.Padding.Left, barScale.Bottom + majorTickLength)

            For i As Integer = 1 To Me.MajorTickCount
                e.Graphics.DrawLine(pen, majorStart, majorEnd)

                Using format As New StringFormat()
                ' The last tick is right-aligned, so its label ends at the tick instead of running
                ' off the right edge.
                If (i < Me.MajorTickCount) Then
                    format.Alignment = StringAlignment.Near
                    format.LineAlignment = StringAlignment.Center
                Else
                    format.Alignment = StringAlignment.Far
                    format.LineAlignment = StringAlignment.Center
                End If

                Dim tickLabel As String = MinValue + (i - 1) * majorTickIncrement
                ' The label is drawn at the bottom end of the tick and centred vertically there.
                ' Near alignment starts the text at the tick. The Double is converted to a String
                ' implicitly, so fractional increments print in full.
                e.Graphics.DrawString(tickLabel, Font, labelBrush, majorEnd, format)
                End Using

                Dim minorStart As PointF = New PointF(majorStart.X, majorStart.Y)
                Dim minorEnd As PointF = New PointF(majorEnd.X, barScale.Bottom + minorTickLength)
                ' The last major tick gets no minor ticks, so none are drawn past the right end of
                ' the scale.
                For j As Integer = 1 To If(i < Me.MajorTickCount, Me.MinorTickCount, 0)
                    minorStart.X = minorStart.X + minorTickSpacing
                    minorEnd.X = minorEnd.X + minorTickSpacing
                    e.Graphics.DrawLine(pen, minorStart, minorEnd)
                Next

                majorStart.X = majorStart.X + majorTickSpacing
                majorEnd.X = majorEnd.X + majorTickSpacing
            Next
        End Using

    End Sub
#End Region

    Public Class Range
        Public Sub New()
            ' Defaults cover 0 to 100 in white. OnPaint treats EndValue as exclusive except at the
            ' top of the scale.
            Me.StartValue = 0
            Me.EndValue = 100
            Me.BarColor = Color.White
        End Sub

        Public Property StartValue() As Integer
        Public Property EndValue() As Integer
        Public Property BarColor() As Color
    End Class

#Region " Constants/Variables/Properties "

    ''' <summary>
    ''' Kept between paints, so it starts as the default fore colour and afterwards holds the last
    ''' matched range's colour.
    ''' </summary>
    Private _barColor As Color = System.Windows.Forms.Control.DefaultForeColor

#End Region

End Class
