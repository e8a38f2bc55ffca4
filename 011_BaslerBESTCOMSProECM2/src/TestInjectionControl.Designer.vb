<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestInjectionControl
    Inherits Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeTall

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestInjectionControl))
      Me.SuspendLayout()
      '
      'uiToolTipController
      '
      Me.uiToolTipController.DefaultController.Appearance.Options.UseTextOptions = True
      Me.uiToolTipController.DefaultController.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      '
      'TestInjectionControl
      '
      Me.Name = "TestInjectionControl"
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub

End Class
