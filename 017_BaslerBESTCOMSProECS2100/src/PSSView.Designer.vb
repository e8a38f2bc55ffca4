<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PSSView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PSSView))
        Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigSelect = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiPssTabs = New System.Windows.Forms.TabControl()
        Me.uiPssControlTab = New System.Windows.Forms.TabPage()
        Me.uiSupervisoryGrp = New System.Windows.Forms.GroupBox()
        Me.uiMwMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiHyst_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiPssDualTab = New System.Windows.Forms.TabPage()
        Me.PssDualControl1 = New Basler.BESTCOMSPro.ECS_2100.PSSDualControl()
        Me.uiPssFiltersTab = New System.Windows.Forms.TabPage()
        Me.PssFiltersControl1 = New Basler.BESTCOMSPro.ECS_2100.PSSFiltersControl()
        Me.uiPssLimitersTab = New System.Windows.Forms.TabPage()
        Me.PssLimiterControl1 = New Basler.BESTCOMSPro.ECS_2100.PSSLimiterControl()
        Me.uiFlowTop.SuspendLayout()
        Me.uiPssTabs.SuspendLayout()
        Me.uiPssControlTab.SuspendLayout()
        Me.uiSupervisoryGrp.SuspendLayout()
        Me.uiPssDualTab.SuspendLayout()
        Me.uiPssFiltersTab.SuspendLayout()
        Me.uiPssLimitersTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowTop
        '
        Me.uiFlowTop.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.uiFlowTop.Controls.Add(Me.uiConfigSelect)
        Me.uiFlowTop.Controls.Add(Me.uiHelp)
        resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
        Me.uiFlowTop.Name = "uiFlowTop"
        '
        'uiConfigSelect
        '
        resources.ApplyResources(Me.uiConfigSelect, "uiConfigSelect")
        Me.uiConfigSelect.Name = "uiConfigSelect"
        Me.uiConfigSelect.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'uiHelp
        '
        Me.uiHelp.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiPssTabs
        '
        Me.uiPssTabs.Controls.Add(Me.uiPssControlTab)
        Me.uiPssTabs.Controls.Add(Me.uiPssDualTab)
        Me.uiPssTabs.Controls.Add(Me.uiPssFiltersTab)
        Me.uiPssTabs.Controls.Add(Me.uiPssLimitersTab)
        resources.ApplyResources(Me.uiPssTabs, "uiPssTabs")
        Me.uiPssTabs.Name = "uiPssTabs"
        Me.uiPssTabs.SelectedIndex = 0
        '
        'uiPssControlTab
        '
        Me.uiPssControlTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssControlTab.Controls.Add(Me.uiSupervisoryGrp)
        resources.ApplyResources(Me.uiPssControlTab, "uiPssControlTab")
        Me.uiPssControlTab.Name = "uiPssControlTab"
        '
        'uiSupervisoryGrp
        '
        resources.ApplyResources(Me.uiSupervisoryGrp, "uiSupervisoryGrp")
        Me.uiSupervisoryGrp.Controls.Add(Me.uiMwMin_Sg0)
        Me.uiSupervisoryGrp.Controls.Add(Me.uiHyst_Sg0)
        Me.uiSupervisoryGrp.Name = "uiSupervisoryGrp"
        Me.uiSupervisoryGrp.TabStop = False
        '
        'uiMwMin_Sg0
        '
        resources.ApplyResources(Me.uiMwMin_Sg0, "uiMwMin_Sg0")
        Me.uiMwMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiMwMin_Sg0.Name = "uiMwMin_Sg0"
        Me.uiMwMin_Sg0.ShowCaption = True
        Me.uiMwMin_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiHyst_Sg0
        '
        resources.ApplyResources(Me.uiHyst_Sg0, "uiHyst_Sg0")
        Me.uiHyst_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiHyst_Sg0.Name = "uiHyst_Sg0"
        Me.uiHyst_Sg0.ShowCaption = True
        Me.uiHyst_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiPssDualTab
        '
        Me.uiPssDualTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssDualTab.Controls.Add(Me.PssDualControl1)
        resources.ApplyResources(Me.uiPssDualTab, "uiPssDualTab")
        Me.uiPssDualTab.Name = "uiPssDualTab"
        '
        'PssDualControl1
        '
        resources.ApplyResources(Me.PssDualControl1, "PssDualControl1")
        Me.PssDualControl1.Name = "PssDualControl1"
        '
        'uiPssFiltersTab
        '
        Me.uiPssFiltersTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssFiltersTab.Controls.Add(Me.PssFiltersControl1)
        resources.ApplyResources(Me.uiPssFiltersTab, "uiPssFiltersTab")
        Me.uiPssFiltersTab.Name = "uiPssFiltersTab"
        '
        'PssFiltersControl1
        '
        resources.ApplyResources(Me.PssFiltersControl1, "PssFiltersControl1")
        Me.PssFiltersControl1.Name = "PssFiltersControl1"
        '
        'uiPssLimitersTab
        '
        Me.uiPssLimitersTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssLimitersTab.Controls.Add(Me.PssLimiterControl1)
        resources.ApplyResources(Me.uiPssLimitersTab, "uiPssLimitersTab")
        Me.uiPssLimitersTab.Name = "uiPssLimitersTab"
        '
        'PssLimiterControl1
        '
        resources.ApplyResources(Me.PssLimiterControl1, "PssLimiterControl1")
        Me.PssLimiterControl1.Name = "PssLimiterControl1"
        '
        'PSSView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPssTabs)
        Me.Controls.Add(Me.uiFlowTop)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "PSSView"
        Me.uiFlowTop.ResumeLayout(False)
        Me.uiFlowTop.PerformLayout()
        Me.uiPssTabs.ResumeLayout(False)
        Me.uiPssControlTab.ResumeLayout(False)
        Me.uiPssControlTab.PerformLayout()
        Me.uiSupervisoryGrp.ResumeLayout(False)
        Me.uiSupervisoryGrp.PerformLayout()
        Me.uiPssDualTab.ResumeLayout(False)
        Me.uiPssDualTab.PerformLayout()
        Me.uiPssFiltersTab.ResumeLayout(False)
        Me.uiPssFiltersTab.PerformLayout()
        Me.uiPssLimitersTab.ResumeLayout(False)
        Me.uiPssLimitersTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigSelect As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Friend WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiPssTabs As System.Windows.Forms.TabControl
    Private WithEvents uiPssControlTab As TabPage
    Private WithEvents uiPssDualTab As TabPage
    Private WithEvents uiPssLimitersTab As TabPage
    Private WithEvents uiPssFiltersTab As TabPage
    Private WithEvents uiSupervisoryGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiMwMin_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiHyst_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents PssDualControl1 As PSSDualControl
    Private WithEvents PssFiltersControl1 As PSSFiltersControl
    Private WithEvents PssLimiterControl1 As PSSLimiterControl

End Class
