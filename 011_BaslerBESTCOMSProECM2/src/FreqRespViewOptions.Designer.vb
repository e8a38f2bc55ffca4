Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FreqRespViewOptions
    Inherits BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FreqRespViewOptions))
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiScanHighToLow = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiMagThreshold = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiPhaseThreshold = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiRepCount = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.SuspendLayout()
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiOK.MinimumSize = New System.Drawing.Size(75, 26)
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiScanHighToLow
        '
        resources.ApplyResources(Me.uiScanHighToLow, "uiScanHighToLow")
        Me.uiScanHighToLow.Name = "uiScanHighToLow"
        '
        'uiMagThreshold
        '
        resources.ApplyResources(Me.uiMagThreshold, "uiMagThreshold")
        Me.uiMagThreshold.BackColor = System.Drawing.SystemColors.Control
        Me.uiMagThreshold.Name = "uiMagThreshold"
        Me.uiMagThreshold.ShowCaption = True
        Me.uiMagThreshold.TextBoxDataType = Global.Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Double
        Me.uiMagThreshold.TextBoxFormat = "{0.00}"
        '
        'uiPhaseThreshold
        '
        resources.ApplyResources(Me.uiPhaseThreshold, "uiPhaseThreshold")
        Me.uiPhaseThreshold.BackColor = System.Drawing.SystemColors.Control
        Me.uiPhaseThreshold.Name = "uiPhaseThreshold"
        Me.uiPhaseThreshold.ShowCaption = True
        Me.uiPhaseThreshold.TextBoxDataType = Global.Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Double
        Me.uiPhaseThreshold.TextBoxFormat = "{0.00}"
        '
        'uiRepCount
        '
        resources.ApplyResources(Me.uiRepCount, "uiRepCount")
        Me.uiRepCount.BackColor = System.Drawing.SystemColors.Control
        Me.uiRepCount.Name = "uiRepCount"
        Me.uiRepCount.ShowCaption = True
        Me.uiRepCount.TextBoxDataType = Global.Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Int
        '
        'FreqRespViewOptions
        '
        Me.AcceptButton = Me.uiOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiOK)
        Me.Controls.Add(Me.uiRepCount)
        Me.Controls.Add(Me.uiPhaseThreshold)
        Me.Controls.Add(Me.uiMagThreshold)
        Me.Controls.Add(Me.uiScanHighToLow)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FreqRespViewOptions"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiScanHighToLow As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiMagThreshold As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiPhaseThreshold As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiRepCount As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
