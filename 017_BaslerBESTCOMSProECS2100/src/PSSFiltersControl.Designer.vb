<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PSSFiltersControl
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PSSFiltersControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTorsFltsGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassLt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOptPathGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlowPrimarySwitch1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit4_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTA_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiA_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLeadLagGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassRt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFirstOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlowRmpTrking0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSecOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0SecOrdGrp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiThrdOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0ThrdOrdGrp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit3_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTB_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTC_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiTorsFltsGrp0.SuspendLayout()
        Me.uiFlow0LowPassLt.SuspendLayout()
        Me.uiOptPathGrp0.SuspendLayout()
        Me.uiFlowPrimarySwitch1.SuspendLayout()
        Me.uiLeadLagGrp0.SuspendLayout()
        Me.uiFlow0LowPassRt.SuspendLayout()
        Me.uiFirstOrdGrp0.SuspendLayout()
        Me.uiFlowRmpTrking0.SuspendLayout()
        Me.uiSecOrdGrp0.SuspendLayout()
        Me.uiFlow0SecOrdGrp0.SuspendLayout()
        Me.uiThrdOrdGrp0.SuspendLayout()
        Me.uiFlow0ThrdOrdGrp0.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiTorsFltsGrp0)
        Me.uiFlowParamSets.Controls.Add(Me.uiLeadLagGrp0)
        Me.uiFlowParamSets.Name = "uiFlowParamSets"
        '
        'uiTorsFltsGrp0
        '
        resources.ApplyResources(Me.uiTorsFltsGrp0, "uiTorsFltsGrp0")
        Me.uiTorsFltsGrp0.Controls.Add(Me.uiFlow0LowPassLt)
        Me.uiTorsFltsGrp0.Name = "uiTorsFltsGrp0"
        Me.uiTorsFltsGrp0.TabStop = False
        '
        'uiFlow0LowPassLt
        '
        resources.ApplyResources(Me.uiFlow0LowPassLt, "uiFlow0LowPassLt")
        Me.uiFlow0LowPassLt.Controls.Add(Me.uiOptPathGrp0)
        Me.uiFlow0LowPassLt.Name = "uiFlow0LowPassLt"
        '
        'uiOptPathGrp0
        '
        resources.ApplyResources(Me.uiOptPathGrp0, "uiOptPathGrp0")
        Me.uiOptPathGrp0.Controls.Add(Me.uiFlowPrimarySwitch1)
        Me.uiOptPathGrp0.Name = "uiOptPathGrp0"
        Me.uiOptPathGrp0.TabStop = False
        '
        'uiFlowPrimarySwitch1
        '
        Me.uiFlowPrimarySwitch1.Controls.Add(Me.uiConfigBit4_SG0)
        Me.uiFlowPrimarySwitch1.Controls.Add(Me.uiTA_Sg0)
        Me.uiFlowPrimarySwitch1.Controls.Add(Me.uiA_Sg0)
        resources.ApplyResources(Me.uiFlowPrimarySwitch1, "uiFlowPrimarySwitch1")
        Me.uiFlowPrimarySwitch1.Name = "uiFlowPrimarySwitch1"
        '
        'uiConfigBit4_SG0
        '
        resources.ApplyResources(Me.uiConfigBit4_SG0, "uiConfigBit4_SG0")
        Me.uiConfigBit4_SG0.Name = "uiConfigBit4_SG0"
        '
        'uiTA_Sg0
        '
        resources.ApplyResources(Me.uiTA_Sg0, "uiTA_Sg0")
        Me.uiTA_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTA_Sg0.Name = "uiTA_Sg0"
        Me.uiTA_Sg0.ShowCaption = True
        Me.uiTA_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiA_Sg0
        '
        resources.ApplyResources(Me.uiA_Sg0, "uiA_Sg0")
        Me.uiA_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiA_Sg0.Name = "uiA_Sg0"
        Me.uiA_Sg0.ShowCaption = True
        Me.uiA_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiLeadLagGrp0
        '
        resources.ApplyResources(Me.uiLeadLagGrp0, "uiLeadLagGrp0")
        Me.uiLeadLagGrp0.Controls.Add(Me.uiFlow0LowPassRt)
        Me.uiLeadLagGrp0.Name = "uiLeadLagGrp0"
        Me.uiLeadLagGrp0.TabStop = False
        '
        'uiFlow0LowPassRt
        '
        resources.ApplyResources(Me.uiFlow0LowPassRt, "uiFlow0LowPassRt")
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiFirstOrdGrp0)
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiSecOrdGrp0)
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiThrdOrdGrp0)
        Me.uiFlow0LowPassRt.Name = "uiFlow0LowPassRt"
        '
        'uiFirstOrdGrp0
        '
        resources.ApplyResources(Me.uiFirstOrdGrp0, "uiFirstOrdGrp0")
        Me.uiFirstOrdGrp0.Controls.Add(Me.uiFlowRmpTrking0)
        Me.uiFirstOrdGrp0.Name = "uiFirstOrdGrp0"
        Me.uiFirstOrdGrp0.TabStop = False
        '
        'uiFlowRmpTrking0
        '
        resources.ApplyResources(Me.uiFlowRmpTrking0, "uiFlowRmpTrking0")
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT1_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT2_Sg0)
        Me.uiFlowRmpTrking0.Name = "uiFlowRmpTrking0"
        '
        'uiT1_Sg0
        '
        resources.ApplyResources(Me.uiT1_Sg0, "uiT1_Sg0")
        Me.uiT1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT1_Sg0.Name = "uiT1_Sg0"
        Me.uiT1_Sg0.ShowCaption = True
        Me.uiT1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT2_Sg0
        '
        resources.ApplyResources(Me.uiT2_Sg0, "uiT2_Sg0")
        Me.uiT2_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT2_Sg0.Name = "uiT2_Sg0"
        Me.uiT2_Sg0.ShowCaption = True
        Me.uiT2_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiSecOrdGrp0
        '
        resources.ApplyResources(Me.uiSecOrdGrp0, "uiSecOrdGrp0")
        Me.uiSecOrdGrp0.Controls.Add(Me.uiFlow0SecOrdGrp0)
        Me.uiFlow0LowPassRt.SetFlowBreak(Me.uiSecOrdGrp0, True)
        Me.uiSecOrdGrp0.Name = "uiSecOrdGrp0"
        Me.uiSecOrdGrp0.TabStop = False
        '
        'uiFlow0SecOrdGrp0
        '
        resources.ApplyResources(Me.uiFlow0SecOrdGrp0, "uiFlow0SecOrdGrp0")
        Me.uiFlow0SecOrdGrp0.Controls.Add(Me.uiT3_Sg0)
        Me.uiFlow0SecOrdGrp0.Controls.Add(Me.uiT4_Sg0)
        Me.uiFlow0SecOrdGrp0.Name = "uiFlow0SecOrdGrp0"
        '
        'uiT3_Sg0
        '
        resources.ApplyResources(Me.uiT3_Sg0, "uiT3_Sg0")
        Me.uiT3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT3_Sg0.Name = "uiT3_Sg0"
        Me.uiT3_Sg0.ShowCaption = True
        Me.uiT3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT4_Sg0
        '
        resources.ApplyResources(Me.uiT4_Sg0, "uiT4_Sg0")
        Me.uiT4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT4_Sg0.Name = "uiT4_Sg0"
        Me.uiT4_Sg0.ShowCaption = True
        Me.uiT4_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiThrdOrdGrp0
        '
        resources.ApplyResources(Me.uiThrdOrdGrp0, "uiThrdOrdGrp0")
        Me.uiThrdOrdGrp0.Controls.Add(Me.uiFlow0ThrdOrdGrp0)
        Me.uiThrdOrdGrp0.Name = "uiThrdOrdGrp0"
        Me.uiThrdOrdGrp0.TabStop = False
        '
        'uiFlow0ThrdOrdGrp0
        '
        resources.ApplyResources(Me.uiFlow0ThrdOrdGrp0, "uiFlow0ThrdOrdGrp0")
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiConfigBit3_SG0)
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiTB_Sg0)
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiTC_Sg0)
        Me.uiFlow0ThrdOrdGrp0.Name = "uiFlow0ThrdOrdGrp0"
        '
        'uiConfigBit3_SG0
        '
        resources.ApplyResources(Me.uiConfigBit3_SG0, "uiConfigBit3_SG0")
        Me.uiConfigBit3_SG0.Name = "uiConfigBit3_SG0"
        '
        'uiTB_Sg0
        '
        resources.ApplyResources(Me.uiTB_Sg0, "uiTB_Sg0")
        Me.uiTB_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTB_Sg0.Name = "uiTB_Sg0"
        Me.uiTB_Sg0.ShowCaption = True
        Me.uiTB_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiTC_Sg0
        '
        resources.ApplyResources(Me.uiTC_Sg0, "uiTC_Sg0")
        Me.uiTC_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTC_Sg0.Name = "uiTC_Sg0"
        Me.uiTC_Sg0.ShowCaption = True
        Me.uiTC_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'PSSFiltersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PSSFiltersControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiTorsFltsGrp0.ResumeLayout(False)
        Me.uiTorsFltsGrp0.PerformLayout()
        Me.uiFlow0LowPassLt.ResumeLayout(False)
        Me.uiFlow0LowPassLt.PerformLayout()
        Me.uiOptPathGrp0.ResumeLayout(False)
        Me.uiFlowPrimarySwitch1.ResumeLayout(False)
        Me.uiFlowPrimarySwitch1.PerformLayout()
        Me.uiLeadLagGrp0.ResumeLayout(False)
        Me.uiLeadLagGrp0.PerformLayout()
        Me.uiFlow0LowPassRt.ResumeLayout(False)
        Me.uiFlow0LowPassRt.PerformLayout()
        Me.uiFirstOrdGrp0.ResumeLayout(False)
        Me.uiFirstOrdGrp0.PerformLayout()
        Me.uiFlowRmpTrking0.ResumeLayout(False)
        Me.uiFlowRmpTrking0.PerformLayout()
        Me.uiSecOrdGrp0.ResumeLayout(False)
        Me.uiSecOrdGrp0.PerformLayout()
        Me.uiFlow0SecOrdGrp0.ResumeLayout(False)
        Me.uiFlow0SecOrdGrp0.PerformLayout()
        Me.uiThrdOrdGrp0.ResumeLayout(False)
        Me.uiThrdOrdGrp0.PerformLayout()
        Me.uiFlow0ThrdOrdGrp0.ResumeLayout(False)
        Me.uiFlow0ThrdOrdGrp0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTorsFltsGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0LowPassLt As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiOptPathGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlowPrimarySwitch1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiConfigBit4_SG0 As MainLibrary.EZCheckBoxBitMasked
    Private WithEvents uiTA_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiA_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiLeadLagGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0LowPassRt As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFirstOrdGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlowRmpTrking0 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiT1_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiT2_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiSecOrdGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0SecOrdGrp0 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiT3_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiT4_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiThrdOrdGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0ThrdOrdGrp0 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiConfigBit3_SG0 As MainLibrary.EZCheckBoxBitMasked
    Private WithEvents uiTB_Sg0 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiTC_Sg0 As MainLibrary.EZTextBoxBasic

End Class
