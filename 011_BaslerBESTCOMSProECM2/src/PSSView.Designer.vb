<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PSSView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'UserControl overrides dispose to clean up the component list.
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
        Me.uiConfigSelect = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStgGrpSelect = New Basler.BESTCOMSPro.MainLibrary.EZLabelButton()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiPssTabs = New System.Windows.Forms.TabControl()
        Me.uiPssControl = New System.Windows.Forms.TabPage()
        Me.uiControlGrp = New System.Windows.Forms.GroupBox()
        Me.uiEzCrtlEnbl = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiSuperVisorGrp = New System.Windows.Forms.GroupBox()
        Me.uiFlowSupervisory = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPriGrp = New System.Windows.Forms.GroupBox()
        Me.uiFlowPrimary = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMwMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiHyst_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSecGrp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMwMin_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiHyst_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDualPath = New System.Windows.Forms.TabPage()
        Me.uiPssDualControl = New Basler.BESTCOMSPro.ECM2.PssDualViewControl()
        Me.uiFilters = New System.Windows.Forms.TabPage()
        Me.uiPssFilters = New Basler.BESTCOMSPro.ECM2.PssFiltersControl()
        Me.uiPssLimiters = New System.Windows.Forms.TabPage()
        Me.uiPssLimiterControl = New Basler.BESTCOMSPro.ECM2.PssLimiterControl()
        Me.uiFlowTop.SuspendLayout()
        Me.uiPssTabs.SuspendLayout()
        Me.uiPssControl.SuspendLayout()
        Me.uiControlGrp.SuspendLayout()
        Me.uiSuperVisorGrp.SuspendLayout()
        Me.uiFlowSupervisory.SuspendLayout()
        Me.uiPriGrp.SuspendLayout()
        Me.uiFlowPrimary.SuspendLayout()
        Me.uiSecGrp.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.uiDualPath.SuspendLayout()
        Me.uiFilters.SuspendLayout()
        Me.uiPssLimiters.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiConfigSelect
        '
        resources.ApplyResources(Me.uiConfigSelect, "uiConfigSelect")
        Me.uiConfigSelect.Name = "uiConfigSelect"
        Me.uiConfigSelect.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'uiFlowTop
        '
        Me.uiFlowTop.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.uiFlowTop.Controls.Add(Me.uiConfigSelect)
        Me.uiFlowTop.Controls.Add(Me.uiStgGrpSelect)
        Me.uiFlowTop.Controls.Add(Me.uiHelp)
        resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
        Me.uiFlowTop.Name = "uiFlowTop"
        '
        'uiStgGrpSelect
        '
        Me.uiStgGrpSelect.BorderColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.uiStgGrpSelect, "uiStgGrpSelect")
        Me.uiStgGrpSelect.Name = "uiStgGrpSelect"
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
        Me.uiPssTabs.Controls.Add(Me.uiPssControl)
        Me.uiPssTabs.Controls.Add(Me.uiDualPath)
        Me.uiPssTabs.Controls.Add(Me.uiFilters)
        Me.uiPssTabs.Controls.Add(Me.uiPssLimiters)
        resources.ApplyResources(Me.uiPssTabs, "uiPssTabs")
        Me.uiPssTabs.Name = "uiPssTabs"
        Me.uiPssTabs.SelectedIndex = 0
        '
        'uiPssControl
        '
        Me.uiPssControl.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssControl.Controls.Add(Me.uiControlGrp)
        Me.uiPssControl.Controls.Add(Me.uiSuperVisorGrp)
        resources.ApplyResources(Me.uiPssControl, "uiPssControl")
        Me.uiPssControl.Name = "uiPssControl"
        '
        'uiControlGrp
        '
        Me.uiControlGrp.Controls.Add(Me.uiEzCrtlEnbl)
        resources.ApplyResources(Me.uiControlGrp, "uiControlGrp")
        Me.uiControlGrp.MinimumSize = New System.Drawing.Size(235, 0)
        Me.uiControlGrp.Name = "uiControlGrp"
        Me.uiControlGrp.TabStop = False
        '
        'uiEzCrtlEnbl
        '
        Me.uiEzCrtlEnbl.Appearance = System.Windows.Forms.Appearance.Normal
        resources.ApplyResources(Me.uiEzCrtlEnbl, "uiEzCrtlEnbl")
        Me.uiEzCrtlEnbl.Name = "uiEzCrtlEnbl"
        '
        'uiSuperVisorGrp
        '
        resources.ApplyResources(Me.uiSuperVisorGrp, "uiSuperVisorGrp")
        Me.uiSuperVisorGrp.Controls.Add(Me.uiFlowSupervisory)
        Me.uiSuperVisorGrp.Name = "uiSuperVisorGrp"
        Me.uiSuperVisorGrp.TabStop = False
        '
        'uiFlowSupervisory
        '
        resources.ApplyResources(Me.uiFlowSupervisory, "uiFlowSupervisory")
        Me.uiFlowSupervisory.Controls.Add(Me.uiPriGrp)
        Me.uiFlowSupervisory.Controls.Add(Me.uiSecGrp)
        Me.uiFlowSupervisory.Name = "uiFlowSupervisory"
        '
        'uiPriGrp
        '
        resources.ApplyResources(Me.uiPriGrp, "uiPriGrp")
        Me.uiPriGrp.Controls.Add(Me.uiFlowPrimary)
        Me.uiPriGrp.MinimumSize = New System.Drawing.Size(235, 0)
        Me.uiPriGrp.Name = "uiPriGrp"
        Me.uiPriGrp.TabStop = False
        '
        'uiFlowPrimary
        '
        resources.ApplyResources(Me.uiFlowPrimary, "uiFlowPrimary")
        Me.uiFlowPrimary.Controls.Add(Me.uiMwMin_Sg0)
        Me.uiFlowPrimary.Controls.Add(Me.uiHyst_Sg0)
        Me.uiFlowPrimary.Name = "uiFlowPrimary"
        '
        'uiMwMin_Sg0
        '
        resources.ApplyResources(Me.uiMwMin_Sg0, "uiMwMin_Sg0")
        Me.uiMwMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiMwMin_Sg0.Name = "uiMwMin_Sg0"
        Me.uiMwMin_Sg0.ShowCaption = True
        Me.uiMwMin_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiMwMin_Sg0.TextBoxWidth = 120
        '
        'uiHyst_Sg0
        '
        resources.ApplyResources(Me.uiHyst_Sg0, "uiHyst_Sg0")
        Me.uiHyst_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiHyst_Sg0.Name = "uiHyst_Sg0"
        Me.uiHyst_Sg0.ShowCaption = True
        Me.uiHyst_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiHyst_Sg0.TextBoxWidth = 120
        '
        'uiSecGrp
        '
        resources.ApplyResources(Me.uiSecGrp, "uiSecGrp")
        Me.uiSecGrp.Controls.Add(Me.FlowLayoutPanel6)
        Me.uiSecGrp.MinimumSize = New System.Drawing.Size(235, 0)
        Me.uiSecGrp.Name = "uiSecGrp"
        Me.uiSecGrp.TabStop = False
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMwMin_Sg1)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiHyst_Sg1)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiMwMin_Sg1
        '
        resources.ApplyResources(Me.uiMwMin_Sg1, "uiMwMin_Sg1")
        Me.uiMwMin_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiMwMin_Sg1.Name = "uiMwMin_Sg1"
        Me.uiMwMin_Sg1.ShowCaption = True
        Me.uiMwMin_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiMwMin_Sg1.TextBoxWidth = 120
        '
        'uiHyst_Sg1
        '
        resources.ApplyResources(Me.uiHyst_Sg1, "uiHyst_Sg1")
        Me.uiHyst_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiHyst_Sg1.Name = "uiHyst_Sg1"
        Me.uiHyst_Sg1.ShowCaption = True
        Me.uiHyst_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiHyst_Sg1.TextBoxWidth = 120
        '
        'uiDualPath
        '
        Me.uiDualPath.BackColor = System.Drawing.SystemColors.Control
        Me.uiDualPath.Controls.Add(Me.uiPssDualControl)
        resources.ApplyResources(Me.uiDualPath, "uiDualPath")
        Me.uiDualPath.Name = "uiDualPath"
        '
        'uiPssDualControl
        '
        resources.ApplyResources(Me.uiPssDualControl, "uiPssDualControl")
        Me.uiPssDualControl.Name = "uiPssDualControl"
        '
        'uiFilters
        '
        Me.uiFilters.BackColor = System.Drawing.SystemColors.Control
        Me.uiFilters.Controls.Add(Me.uiPssFilters)
        resources.ApplyResources(Me.uiFilters, "uiFilters")
        Me.uiFilters.Name = "uiFilters"
        '
        'uiPssFilters
        '
        resources.ApplyResources(Me.uiPssFilters, "uiPssFilters")
        Me.uiPssFilters.Name = "uiPssFilters"
        '
        'uiPssLimiters
        '
        Me.uiPssLimiters.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssLimiters.Controls.Add(Me.uiPssLimiterControl)
        resources.ApplyResources(Me.uiPssLimiters, "uiPssLimiters")
        Me.uiPssLimiters.Name = "uiPssLimiters"
        '
        'uiPssLimiterControl
        '
        resources.ApplyResources(Me.uiPssLimiterControl, "uiPssLimiterControl")
        Me.uiPssLimiterControl.Name = "uiPssLimiterControl"
        '
        'PSSView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPssTabs)
        Me.Controls.Add(Me.uiFlowTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "PSSView"
        Me.uiFlowTop.ResumeLayout(False)
        Me.uiFlowTop.PerformLayout()
        Me.uiPssTabs.ResumeLayout(False)
        Me.uiPssControl.ResumeLayout(False)
        Me.uiPssControl.PerformLayout()
        Me.uiControlGrp.ResumeLayout(False)
        Me.uiControlGrp.PerformLayout()
        Me.uiSuperVisorGrp.ResumeLayout(False)
        Me.uiSuperVisorGrp.PerformLayout()
        Me.uiFlowSupervisory.ResumeLayout(False)
        Me.uiFlowSupervisory.PerformLayout()
        Me.uiPriGrp.ResumeLayout(False)
        Me.uiPriGrp.PerformLayout()
        Me.uiFlowPrimary.ResumeLayout(False)
        Me.uiFlowPrimary.PerformLayout()
        Me.uiSecGrp.ResumeLayout(False)
        Me.uiSecGrp.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.uiDualPath.ResumeLayout(False)
        Me.uiFilters.ResumeLayout(False)
        Me.uiPssLimiters.ResumeLayout(False)
        Me.uiPssLimiters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiConfigSelect As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStgGrpSelect As Basler.BESTCOMSPro.MainLibrary.EZLabelButton
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiPssControl As System.Windows.Forms.TabPage
    Private WithEvents uiPssTabs As System.Windows.Forms.TabControl
    Private WithEvents uiDualPath As System.Windows.Forms.TabPage
    Private WithEvents uiFilters As System.Windows.Forms.TabPage
    Private WithEvents uiPssLimiters As System.Windows.Forms.TabPage
    Private WithEvents uiFlowPrimary As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiMwMin_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiHyst_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiMwMin_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiHyst_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiControlGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiEzCrtlEnbl As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiSuperVisorGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiFlowSupervisory As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiPriGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiSecGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiPssFilters As Basler.BESTCOMSPro.ECM2.PssFiltersControl
    Private WithEvents uiPssDualControl As Basler.BESTCOMSPro.ECM2.PssDualViewControl
    Private WithEvents uiPssLimiterControl As Basler.BESTCOMSPro.ECM2.PssLimiterControl

End Class
