Imports Basler.BESTCOMSPro.CustomControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AfterLoadedForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AfterLoadedForm))
        Dim TabPage1 As Basler.BESTCOMSPro.CustomControls.ExtendedTabPage = New Basler.BESTCOMSPro.CustomControls.ExtendedTabPage()
        Me.uiTabControl = New System.Windows.Forms.TabControl()
        Me.uiStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.uiProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.uiStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiStatusLine2Label = New System.Windows.Forms.ToolStripStatusLabel()
        TabPage1.SuspendLayout()
        Me.uiStatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        TabPage1.Controls.Add(Me.uiTabControl)
        resources.ApplyResources(TabPage1, "TabPage1")
        TabPage1.Name = "TabPage1"
        TabPage1.UseVisualStyleBackColor = True
        '
        'uiTabControl
        '
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedIndex = 0
        '
        'uiStatusStrip
        '
        Me.uiStatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.uiStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiProgressBar, Me.uiStatusLabel, Me.uiStatusLine2Label})
        resources.ApplyResources(Me.uiStatusStrip, "uiStatusStrip")
        Me.uiStatusStrip.Name = "uiStatusStrip"
        '
        'uiProgressBar
        '
        Me.uiProgressBar.Name = "uiProgressBar"
        resources.ApplyResources(Me.uiProgressBar, "uiProgressBar")
        '
        'uiStatusLabel
        '
        Me.uiStatusLabel.Name = "uiStatusLabel"
        resources.ApplyResources(Me.uiStatusLabel, "uiStatusLabel")
        '
        'uiStatusLine2Label
        '
        Me.uiStatusLine2Label.Name = "uiStatusLine2Label"
        resources.ApplyResources(Me.uiStatusLine2Label, "uiStatusLine2Label")
        '
        'AfterLoadedForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiStatusStrip)
        Me.Name = "AfterLoadedForm"
        TabPage1.ResumeLayout(False)
        Me.uiStatusStrip.ResumeLayout(False)
        Me.uiStatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiStatusStrip As StatusStrip
    Friend WithEvents uiProgressBar As ToolStripProgressBar
    Friend WithEvents uiStatusLabel As ToolStripStatusLabel
    Friend WithEvents uiStatusLine2Label As ToolStripStatusLabel
    Friend WithEvents uiTabControl As TabControl
End Class
