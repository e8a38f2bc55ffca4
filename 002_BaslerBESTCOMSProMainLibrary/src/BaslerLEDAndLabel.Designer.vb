Imports Basler.BESTCOMSPro.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaslerLEDAndLabel
    Inherits BaslerBaseLED

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
         If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
         End If
      Finally
         MyBase.Dispose(disposing)
      End Try
   End Sub

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaslerLEDAndLabel))
      Me.uiLED = New Basler.BESTCOMSPro.MainLibrary.LEDUC()
      Me.uiCaption = New System.Windows.Forms.Label()
      Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
      Me.FlowLayoutPanel1.SuspendLayout()
      Me.SuspendLayout()
      '
      'uiLED
      '
      Me.uiToolTipController.SetAllowHtmlText(Me.uiLED, CType(resources.GetObject("uiLED.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      Me.uiLED.BackColor = System.Drawing.SystemColors.Control
      Me.uiLED.LEDColorScheme = Basler.BESTCOMSPro.MainLibrary.LEDUC.EnumColorScheme.Bright
      resources.ApplyResources(Me.uiLED, "uiLED")
      Me.uiLED.Name = "uiLED"
      '
      'uiCaption
      '
      Me.uiToolTipController.SetAllowHtmlText(Me.uiCaption, CType(resources.GetObject("uiCaption.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      resources.ApplyResources(Me.uiCaption, "uiCaption")
      Me.uiCaption.BackColor = System.Drawing.SystemColors.Control
      Me.uiCaption.Name = "uiCaption"
      '
      'FlowLayoutPanel1
      '
      Me.uiToolTipController.SetAllowHtmlText(Me.FlowLayoutPanel1, CType(resources.GetObject("FlowLayoutPanel1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
      Me.FlowLayoutPanel1.Controls.Add(Me.uiLED)
      Me.FlowLayoutPanel1.Controls.Add(Me.uiCaption)
      Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
      '
      'BaslerLEDAndLabel
      '
      Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      resources.ApplyResources(Me, "$this")
      Me.Controls.Add(Me.FlowLayoutPanel1)
      Me.ControlStyle = Basler.BESTCOMSPro.MainLibrary.BaslerBaseLED.EnumControlStyle.Normal
      Me.Name = "BaslerLEDAndLabel"
      Me.Controls.SetChildIndex(Me.FlowLayoutPanel1, 0)
      Me.FlowLayoutPanel1.ResumeLayout(False)
      Me.FlowLayoutPanel1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents uiLED As LEDUC
   Friend WithEvents uiCaption As System.Windows.Forms.Label
   Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
