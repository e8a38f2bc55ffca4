<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public MustInherit Class BaslerBaseLED
   Inherits EZSettingsControl

   'Form overrides dispose to clean up the component list.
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

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaslerBaseLED))
      Me.SuspendLayout()
      '
      'BaslerBaseLED
      '
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.BackColor = System.Drawing.SystemColors.Control
      resources.ApplyResources(Me, "$this")
      Me.Name = "BaslerBaseLED"
      Me.ResumeLayout(False)

   End Sub

   Protected WithEvents uiBaseCaption As System.Windows.Forms.Label
   Protected WithEvents uiBaseLED As LEDUC
End Class
