Imports System.ComponentModel
Imports System.Windows.Forms.Design

Public Class EZTextBoxBasic
    Inherits EZTextBoxBase

#Region "Variables"

    Dim _showCaption As Boolean = True
    Dim _textboxwidth As Integer = 0

#End Region

#Region "Basic Constructor"

    ''' <summary>
    ''' InitControls must run after InitializeComponent, because uiCaption and uiText stay Nothing
    ''' until the designer code creates them.
    ''' </summary>
    Sub New()

        MyBase.New()

        ' The InitializeComponent() call is required for Windows Forms designer support.
        Me.InitializeComponent()
        ' add any initialization after the InitializeComponent() call.
        InitControls()

    End Sub

    ''' <summary>
    ''' This routine must be called in the constructor AFTER InitializedComponents
    ''' </summary>
    Protected Sub InitControls()
        ' set designer items
        MyBase.uiBaseCaption = uiCaption
        ' The base class works on the caption and text box only through these two references.
        MyBase.uiBaseText = uiText
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' This flag indicates whether to show or hide the caption field
    ''' the caption label will be moved up to replace the text boxes previous start point
    ''' </summary>

    <Description("Shows or Hides the Caption"), _
    Category("EZProperties"), _
    Browsable(True), _
    Localizable(False)> _
    Property ShowCaption() As Boolean
        Set(ByVal value As Boolean)
            _showCaption = value

            If value = True Then
                uiCaption.Visible = True
                ' The text box sits 3 px below the caption and the control ends 3 px below the
                ' text box; with a caption bottom of 15, the text box top becomes 18.
                uiText.Top = uiCaption.Bottom + 3
                Me.Height = uiText.Bottom + 3
            Else
                uiCaption.Visible = False
                ' With the caption hidden, the text box moves to the top and the control shrinks
                ' to 2 px below it.
                uiText.Top = 1
                Me.Height = uiText.Bottom + 2
            End If

        End Set
        Get
            Return _showCaption
        End Get
    End Property


#End Region

#Region "TextBox Width Property Added Here"

    ''' <summary>
    ''' Sets the width of the text box by property
    ''' </summary>

    <Description("Sets the width of the textbox, if zero it is anchored left,top,right at last textbox width"), _
   Category("EZProperties"), _
   Browsable(True), _
   Localizable(False), _
   DefaultValue(0)> _
    Public Property TextBoxWidth() As Integer
        Set(ByVal value As Integer)
            ' Any nonzero width is fixed, so the text box no longer stretches when the control is
            ' resized.
            If value <> 0 Then
                ' if we start with a width value disengage the docking to allow for a width set
                uiText.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                _textboxwidth = value
                uiText.Width = value
            Else
                _textboxwidth = 0
                uiText.Anchor = AnchorStyles.Top Or AnchorStyles.Left  ' disengage the dockings including the right before measuring
                ' The text box fills the rest of the control; for a control width of 200, a left
                ' of 3 and a right margin of 3, the width becomes 194.
                uiText.Width = Me.Width - uiText.Left - uiText.Margin.Right
                ' With the right anchor restored, the text box follows later resizes of the
                ' control.
                uiText.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right ' place the docking back
            End If
        End Set
        Get
            Return _textboxwidth
        End Get
    End Property

#End Region


End Class
