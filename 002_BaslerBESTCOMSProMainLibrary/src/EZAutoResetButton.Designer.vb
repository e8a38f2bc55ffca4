Partial Class EZAutoResetButton
   Inherits EZButtonClick

   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZAutoResetButton))
      Me.SuspendLayout()
      '
      'EZAutoResetButton
      '
      Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
      Me.Name = "EZAutoResetButton"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
End Class
