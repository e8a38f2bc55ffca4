' A meter control with an LED and a caption. The constructor stores its own caption and LED
' controls in uiBaseCaption and uiBaseLED. After InitComplete, any caption from the
' text-decoration property replaces the designer text.
Imports System.ComponentModel

Public Class EZMeterLEDNormal

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        uiBaseCaption = uiCaption
        uiBaseLED = uiLED

    End Sub

    Public Overrides Sub InitComplete()
        MyBase.InitComplete()
        If Prop_TextDecoration IsNot Nothing Then
            If Prop_TextDecoration.Caption IsNot Nothing Then
                uiCaption.Text = Prop_TextDecoration.Caption
            End If
        End If
    End Sub

    <Description("Caption"), _
     Category("EZProperties"), _
     Localizable(True)> _
    Public Property Caption() As String
        Get
            Return uiCaption.Text
        End Get
        Set(ByVal value As String)
            If value <> uiCaption.Text Then
                uiCaption.Text = value
            End If
        End Set
    End Property
End Class
