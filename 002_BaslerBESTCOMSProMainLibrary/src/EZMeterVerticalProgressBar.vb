' Shows one reading as a vertical bar, with a caption and an optional text value. Init maps the
' meter's numeric range onto a fixed bar scale of 0 to 100000. SetValue converts each incoming
' reading with that offset and scale, clamps it to the bar ends and updates the value text using
' the configured format. The remaining properties expose the child controls and toggle the caption
' and the value display, and ShowValue also moves and resizes the bar.
Imports Basler.BESTCOMSPro.Utilities

Public Class EZMeterVerticalProgressBar
    Inherits EZMeterControl

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private _Text As String
    ''' <summary>
    ''' Bar resolution: once Init sees a range, the bar runs 0..PBMax and the scale stretches the
    ''' configured range over it, so fractional readings still move the bar.
    ''' </summary>
    Private Const PBMax As Double = 100000
    ''' <summary>
    ''' Without a numeric range, these defaults keep a scale of 1 and an offset of 0, so readings go
    ''' to the bar unchanged.
    ''' </summary>
    Private PBRange As Double = 100
    Private PBScale As Double = 1
    Private ValOffset As Double = 0
    Private _ShowCaption As Boolean = True
    Private _ShowValue As Boolean = True


    Public Overrides Sub Init(ByVal iapp As IApplication, ByVal proplst As System.Collections.Generic.List(Of DXMeterProperty))
        MyBase.Init(iapp, proplst)

        If (Me.Prop_TextDecoration IsNot Nothing) Then
            Me.Caption = Me.Prop_TextDecoration.Caption
        End If


        ' Example: a range of 0..200 gives PBRange 200, PBScale 500 and offset 0, so a reading of
        ' 50 sets the bar to 25000, a quarter of its height.
        If (Me.Prop_NumericRange IsNot Nothing) Then
            PBRange = Me.Prop_NumericRange.Max - Me.Prop_NumericRange.Min
            PBScale = PBMax / PBRange
            ValOffset = Me.Prop_NumericRange.Min
            Me.uiBar.Maximum = PBMax
            Me.uiBar.Minimum = 0
        End If
    End Sub

    Public Overrides Sub SetValue(ByVal val As String, Optional ByVal context As String = "")
        Try
            MyBase.SetValue(val, context)
            ' Empty input still reaches the base class but leaves the bar and text unchanged.
            If (String.IsNullOrEmpty(val)) Then
                Return
            End If
            ' CDbl throws on text that is not a number; the outer handler logs it, and the bar and
            ' text keep their previous values.
            Dim fval As Double = CDbl(val) - ValOffset
            fval = fval * PBScale
            ' Values outside the range are clamped to the bar ends. The comparison is made on the
            ' Double, so infinite or very large values clamp too, and NaN maps to the top end.
            Try
                If (fval < uiBar.Minimum) Then
                    uiBar.Value = uiBar.Minimum
                ElseIf (fval > uiBar.Maximum OrElse Double.IsNaN(fval)) Then
                    uiBar.Value = uiBar.Maximum
                Else
                    ' CInt rounds to the nearest whole bar unit.
                    uiBar.Value = CInt(fval)
                End If
            Catch ex As Exception
            End Try

            ' The text is formatted and set only while the value label is visible; the bar is
            ' updated either way.
            If uiValue.Visible Then
                If Me.Prop_DataTypeFmt IsNot Nothing Then
                    val = Me.Prop_DataTypeFmt.Format(val)
                End If
                uiValue.Text = val
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    <System.ComponentModel.Description("Caption"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True)> _
    Public Property Caption() As String
        Get
            Return uiCaption.Text
        End Get
        Set(ByVal value As String)
            uiCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the raw bar position in bar units (0..100000 once Init has set a range),
    ''' not a reading in measured units. The setter bypasses the offset and scale used by SetValue,
    ''' and CInt throws on non-numeric text.
    ''' </summary>
    <System.ComponentModel.Description("DefaultValue"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(False)> _
    Public Property DefaultValue() As String
        Get
            Return uiBar.Value
        End Get
        Set(ByVal value As String)
            uiBar.Value = CInt(value)
        End Set
    End Property

    ''' <summary>
    '''   Hides or shows the caption
    ''' </summary>
    ''' <value>Whether or not to show the caption</value>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Hides or shows the caption and adjusts the control's height accordingly"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property ShowCaption() As Boolean
        Get
            Return _ShowCaption
        End Get
        Set(ByVal value As Boolean)
            ' Only toggles visibility; the bar keeps its position and size.
            If (value) Then
                _ShowCaption = True
                Me.uiCaption.Visible = True
            Else
                _ShowCaption = False
                Me.uiCaption.Visible = False
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Description("Caption Control")> _
    Public Property CaptionControl() As VerticalLabel
        Get
            Return Me.uiCaption
        End Get
        Set(ByVal value As VerticalLabel)
            Me.uiCaption = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Description("Progress Bar Control")> _
    Public Property ProgressBarControl() As VerticalProgressBar
        Get
            Return uiBar
        End Get
        Set(ByVal value As VerticalProgressBar)
            uiBar = value
        End Set
    End Property


    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Hides or shows the value and adjusts the control's height accordingly"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property ShowValue() As Boolean
        Get
            Return _ShowValue
        End Get
        Set(ByVal value As Boolean)
            ' With the value shown, the bar starts 3 pixels below the value label and ends 3
            ' pixels above the control's bottom. For example, with a height of 200 and the label's
            ' bottom at 20, the bar gets Top 23 and Height 174. When the value is hidden, the bar
            ' spans the whole height with 3-pixel margins.
            If (value) Then
                _ShowValue = True

                uiValue.Visible = True
                uiBar.Top = uiValue.Bottom + 3
                uiBar.Height = Me.Height - (uiValue.Bottom + 6)
            Else
                _ShowValue = False

                uiValue.Visible = False
                uiBar.Top = 3
                uiBar.Height = Me.Height - 6
            End If

        End Set
    End Property

End Class
