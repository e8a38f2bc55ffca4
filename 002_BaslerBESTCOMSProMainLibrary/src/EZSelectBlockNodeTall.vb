' A tall select-block node whose caption sits above a block list that overlays the manual-entry
' panel. The constructor builds the designer controls and then hands them to the inherited uiBase
' references, so base-class logic works on this layout's own controls. OnPaint adds a plain border
' whenever the error border is not shown. Pressing Enter in the manual box moves focus onward, and
' setting Caption can widen the control.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.CustomControls

Public Class EZSelectBlockNodeTall : Inherits EZSelectBlockNodeBase

#Region " Privates "
    Private _caption As String = String.Empty
#End Region
    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' The inner list's own error border is turned off, leaving this control's OnPaint to
        ' decide which border appears around the node.
        uiEZBlockList.DisableErrorBorderDraw = True
        InitControls()
    End Sub

    Protected Sub InitControls()
        ' These assignments must run after InitializeComponent, because the designer controls do
        ' not exist until then.
        uiBaseEzBlockList = uiEZBlockList
        uiBaseManualPanel = uiManualPanel
        uiBaseManual = uiManual
        uiBaseView = uiView
        uiBaseCaption = uiCaption
        uiBaseMoreBlockPort = uiMoreBlockPort

        ' The block list is moved onto the manual panel's top-left corner so the two occupy the
        ' same spot.
        uiEZBlockList.Top = uiManualPanel.Top
        uiEZBlockList.Left = uiManualPanel.Left
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not ShowErrBorder Then
            ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End If

    End Sub

    Private Sub uiManual_KeyDown(sender As Object, e As KeyEventArgs) Handles uiManual.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The arguments select forward, tab stops only, nested controls and wrap-around, so
            ' Enter moves focus past this node the same way Tab does.
            Me.FindForm.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

    <Description("Sets the text of the caption, set the controls minimum width to to prevent it from becoming too small"),
 Category("EZProperties"),
 Browsable(True),
 Localizable(True),
 DefaultValue("")>
    Public Overrides Property Caption() As String
        Get
            Return _caption
        End Get
        Set(value As String)
            uiCaption.Text = value
            _caption = value

            ' The minimum width only ever grows: text measuring 120.4 gives CInt 120 + 50 = 170,
            ' and if MinimumSize.Width is 150 both the minimum and a narrower current Width become
            ' 170.
            Dim w As Integer = CInt(CalculateTextWidth(value)) + 50
            If w > Me.MinimumSize.Width Then
                Me.MinimumSize = New Size(w, Me.MinimumSize.Height)
                If Me.Width < w Then
                    Me.Width = w
                End If
            End If

        End Set
    End Property

End Class
