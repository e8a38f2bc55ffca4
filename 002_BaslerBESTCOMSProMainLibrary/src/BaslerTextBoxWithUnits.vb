' Builds a composite input made of a caption label, a text box and a units label, laid out by the
' uiFlow flow panel. InitControls copies the three designer-created children into the uiBase
' fields so other code can reach them through those names. Each property keeps its own backing
' field and also writes the value straight onto the matching child control, so the control shows a
' change as soon as it is set. CaptionStyle places the caption by flow breaks, while ShowCaption
' moves the text box and resizes the control by hand.
Imports Basler.BESTCOMSPro.CustomControls

Partial Public Class BaslerTextBoxWithUnits

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControls()

    End Sub

    ''' <summary>
    ''' Must run after InitializeComponent, because the designer creates uiCaption, uiUnits and
    ''' uiText there; run earlier, it would copy Nothing into the uiBase fields.
    ''' </summary>
    Protected Sub InitControls()

        uiBaseCaption = uiCaption
        uiBaseUnits = uiUnits
        uiBaseText = uiText

    End Sub

#Region "Enumerations"


    Public Enum EnumCaptionStyle
        NoCaption
        Top
        Left
    End Enum

#End Region

#Region "Properties"

    Private _captionStyle As EnumCaptionStyle = EnumCaptionStyle.Top
    <System.ComponentModel.Description("Sets the visibility and location of the caption"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(EnumCaptionStyle.Top)> _
    Public Property [CaptionStyle]() As EnumCaptionStyle
        Get
            Return _captionStyle
        End Get
        Set(ByVal value As EnumCaptionStyle)

            _captionStyle = value

            ' A flow break after the caption pushes the text box onto the next row (Top); without
            ' the break the text box follows on the same row (Left). NoCaption also clears the
            ' break, so a caption that is later shown again sits to the left.
            Select Case value
                Case EnumCaptionStyle.NoCaption
                    uiCaption.Visible = False
                    Me.uiFlow.SetFlowBreak(Me.uiCaption, False)
                Case EnumCaptionStyle.Top
                    uiCaption.Visible = True
                    Me.uiFlow.SetFlowBreak(Me.uiCaption, True)
                Case EnumCaptionStyle.Left
                    uiCaption.Visible = True
                    Me.uiFlow.SetFlowBreak(Me.uiCaption, False)
            End Select

        End Set
    End Property

    Private _showUnits As Boolean = True
    Private _textboxwidth As Integer = 0 'If zero then use the default system width
    Private _units As String = String.Empty
    Private _showCaption As Boolean = True

    <System.ComponentModel.Description("Sets the units text"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("")> _
    Public Property Units() As String
        Get
            Return _units
        End Get
        Set(ByVal value As String)
            _units = value
            uiUnits.Text = _units
        End Set
    End Property

    <System.ComponentModel.Description("Shows or Hides the Caption"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False)> _
    Public Property ShowCaption() As Boolean
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            ' Both this setter and CaptionStyle write uiCaption.Visible, so whichever is set last
            ' decides visibility. With a caption whose Bottom is 15 and a text box 20 high, Top
            ' becomes 18 and Height becomes 41; hidden, Top becomes 1 and Height becomes 23.
            _showCaption = value
            If value = True Then
                uiCaption.Visible = True
                uiText.Top = uiCaption.Bottom + 3
                Me.Height = uiText.Bottom + 3
            Else
                uiCaption.Visible = False
                uiText.Top = 1
                Me.Height = uiText.Bottom + 2
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Shows or Hides the units display"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property [ShowUnits]() As Boolean
        Get
            Return _showUnits
        End Get
        Set(ByVal value As Boolean)
            _showUnits = value
            uiUnits.Visible = _showUnits
        End Set
    End Property

    <System.ComponentModel.Description("Sets the width of the text box, if zero it uses the default width of the control"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DefaultValue(0)> _
    Public Property [TextBoxWidth]() As Integer
        Get
            Return _textboxwidth
        End Get
        Set(ByVal value As Integer)

            ' Zero only resets the stored value and does not touch uiText.Width, so a width set
            ' earlier stays on screen. Any nonzero value, negative included, is written straight
            ' to the text box.
            If value <> 0 Then
                _textboxwidth = value

                Me.uiText.Width = value

            Else

                _textboxwidth = 0

            End If

        End Set
    End Property

#End Region

End Class
