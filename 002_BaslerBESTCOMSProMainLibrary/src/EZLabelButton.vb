' Button that shows a label derived from the set value, is disabled when read-only, and can show
' or hide a border in a chosen color. ControlBorder and BorderColor share _bordercolor, so the
' chosen color survives the border being switched off and on again.
Imports System.ComponentModel

Public Class EZLabelButton

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "EZ_Interface"
    Public Overrides Sub DXSetValue(ByVal val As String, Optional ByVal context As String = "")
        ' Label is read only after the base call has taken val, so the button caption follows the
        ' new value.
        MyBase.DXSetValue(val)
        Me.uiButton.Text = Me.Label
    End Sub

    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
        MyBase.DXReadOnly(ro)
        Me.uiButton.Enabled = Not ro
    End Sub
#End Region

#Region "Control Borders"
    Private _controlborder As Boolean = True
    Private _bordercolor As Color = Color.DarkGray

    <Description("Turns the display of the border on or off")> _
    <Category("EZProperties")> _
    <Localizable(False)> _
    <DefaultValue(True)> _
    Public Property ControlBorder() As Boolean
        Get
            Return Me._controlborder
        End Get
        Set(ByVal Value As Boolean)
            _controlborder = Value
            ' Off paints the border Transparent instead of changing its width; WinForms uses
            ' FlatAppearance only when the button's FlatStyle is Flat.
            If (_controlborder) Then
                Me.uiButton.FlatAppearance.BorderColor = Me.BorderColor
            Else
                Me.uiButton.FlatAppearance.BorderColor = Color.Transparent
            End If
        End Set
    End Property

    <Description("Sets the border control of the control")> _
    <Category("EZProperties")> _
    <Localizable(False)> _
    <DefaultValue(GetType(System.Drawing.Color), "Color.DarkGray")> _
    Public Property BorderColor() As Color
        Get
            Return Me._bordercolor
        End Get
        Set(ByVal Value As Color)
            _bordercolor = Value
            ' The color is written to the button only while ControlBorder is True.
            If (_controlborder) Then
                Me.uiButton.FlatAppearance.BorderColor = Value
            End If
        End Set
    End Property

#End Region

End Class
