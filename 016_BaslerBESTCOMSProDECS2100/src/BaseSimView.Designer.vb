<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaseSimView
    Inherits MainLibrary.BaseSettingsView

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaseSimView))
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiConfigSelect = New BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'uiConfigSelect
        '
        resources.ApplyResources(Me.uiConfigSelect, "uiConfigSelect")
        Me.uiConfigSelect.Name = "uiConfigSelect"
        Me.uiConfigSelect.Orientation = BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.HORIZONTAL
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'BaseSimView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.uiClose
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiHelp)
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiConfigSelect)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "BaseSimView"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiConfigSelect As MainLibrary.FileRamFlashUC
    Friend WithEvents uiHelp As System.Windows.Forms.Button
End Class
