Public Class BaslerLEDAndLabel
   Inherits BaslerBaseLED
   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Me.uiBaseCaption = Me.uiCaption
      Me.uiBaseLED = Me.uiLED
   End Sub

   <System.ComponentModel.Description("Caption")> _
   <System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True)> _
   Public Property Caption() As String
      Get
         Return Me.uiCaption.Text
      End Get
      Set(ByVal value As String)
         If Not value = Me.uiCaption.Text Then
            Me.uiCaption.Text = value
         End If
      End Set
   End Property
End Class
