<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PSSDualControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PSSDualControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFreqWOSetGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0FreqWashOut = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTw1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiOptFeqWOGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0FreqOptPath = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit0_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTw2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLowPassLtGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassLt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT6_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiRmpTrkingGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlowRmpTrking0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT8_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT9_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiM_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiN_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit2_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTL_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiPwrWOSetGroup = New System.Windows.Forms.GroupBox()
        Me.uiFlow0PwrWashOut = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTw3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiOptTw4Path = New System.Windows.Forms.GroupBox()
        Me.uiFlow0FPwrOptPath = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit1_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTw4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLowPassRt0Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassRt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT7_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiIntermLagGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0IntermLag = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiFreqWOSetGrp0.SuspendLayout()
        Me.uiFlow0FreqWashOut.SuspendLayout()
        Me.uiOptFeqWOGrp0.SuspendLayout()
        Me.uiFlow0FreqOptPath.SuspendLayout()
        Me.uiLowPassLtGrp0.SuspendLayout()
        Me.uiFlow0LowPassLt.SuspendLayout()
        Me.uiRmpTrkingGrp0.SuspendLayout()
        Me.uiFlowRmpTrking0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiPwrWOSetGroup.SuspendLayout()
        Me.uiFlow0PwrWashOut.SuspendLayout()
        Me.uiOptTw4Path.SuspendLayout()
        Me.uiFlow0FPwrOptPath.SuspendLayout()
        Me.uiLowPassRt0Grp.SuspendLayout()
        Me.uiFlow0LowPassRt.SuspendLayout()
        Me.uiIntermLagGrp0.SuspendLayout()
        Me.uiFlow0IntermLag.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiFreqWOSetGrp0)
        Me.uiFlowParamSets.Controls.Add(Me.uiLowPassLtGrp0)
        Me.uiFlowParamSets.Controls.Add(Me.uiRmpTrkingGrp0)
        Me.uiFlowParamSets.Controls.Add(Me.uiPwrWOSetGroup)
        Me.uiFlowParamSets.Controls.Add(Me.uiLowPassRt0Grp)
        Me.uiFlowParamSets.Controls.Add(Me.uiIntermLagGrp0)
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.Name = "uiFlowParamSets"
        '
        'uiFreqWOSetGrp0
        '
        resources.ApplyResources(Me.uiFreqWOSetGrp0, "uiFreqWOSetGrp0")
        Me.uiFreqWOSetGrp0.Controls.Add(Me.uiFlow0FreqWashOut)
        Me.uiFreqWOSetGrp0.Name = "uiFreqWOSetGrp0"
        Me.uiFreqWOSetGrp0.TabStop = False
        '
        'uiFlow0FreqWashOut
        '
        resources.ApplyResources(Me.uiFlow0FreqWashOut, "uiFlow0FreqWashOut")
        Me.uiFlow0FreqWashOut.Controls.Add(Me.uiTw1_Sg0)
        Me.uiFlow0FreqWashOut.Controls.Add(Me.uiOptFeqWOGrp0)
        Me.uiFlow0FreqWashOut.Name = "uiFlow0FreqWashOut"
        '
        'uiTw1_Sg0
        '
        resources.ApplyResources(Me.uiTw1_Sg0, "uiTw1_Sg0")
        Me.uiTw1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw1_Sg0.Name = "uiTw1_Sg0"
        Me.uiTw1_Sg0.ShowCaption = True
        Me.uiTw1_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiOptFeqWOGrp0
        '
        resources.ApplyResources(Me.uiOptFeqWOGrp0, "uiOptFeqWOGrp0")
        Me.uiOptFeqWOGrp0.Controls.Add(Me.uiFlow0FreqOptPath)
        Me.uiOptFeqWOGrp0.Name = "uiOptFeqWOGrp0"
        Me.uiOptFeqWOGrp0.TabStop = False
        '
        'uiFlow0FreqOptPath
        '
        resources.ApplyResources(Me.uiFlow0FreqOptPath, "uiFlow0FreqOptPath")
        Me.uiFlow0FreqOptPath.Controls.Add(Me.uiConfigBit0_SG0)
        Me.uiFlow0FreqOptPath.Controls.Add(Me.uiTw2_Sg0)
        Me.uiFlow0FreqOptPath.Name = "uiFlow0FreqOptPath"
        '
        'uiConfigBit0_SG0
        '
        resources.ApplyResources(Me.uiConfigBit0_SG0, "uiConfigBit0_SG0")
        Me.uiConfigBit0_SG0.Name = "uiConfigBit0_SG0"
        '
        'uiTw2_Sg0
        '
        resources.ApplyResources(Me.uiTw2_Sg0, "uiTw2_Sg0")
        Me.uiTw2_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw2_Sg0.Name = "uiTw2_Sg0"
        Me.uiTw2_Sg0.ShowCaption = True
        Me.uiTw2_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiLowPassLtGrp0
        '
        resources.ApplyResources(Me.uiLowPassLtGrp0, "uiLowPassLtGrp0")
        Me.uiLowPassLtGrp0.Controls.Add(Me.uiFlow0LowPassLt)
        Me.uiLowPassLtGrp0.Name = "uiLowPassLtGrp0"
        Me.uiLowPassLtGrp0.TabStop = False
        '
        'uiFlow0LowPassLt
        '
        resources.ApplyResources(Me.uiFlow0LowPassLt, "uiFlow0LowPassLt")
        Me.uiFlow0LowPassLt.Controls.Add(Me.uiK1_Sg0)
        Me.uiFlow0LowPassLt.Controls.Add(Me.uiT6_Sg0)
        Me.uiFlow0LowPassLt.Name = "uiFlow0LowPassLt"
        '
        'uiK1_Sg0
        '
        resources.ApplyResources(Me.uiK1_Sg0, "uiK1_Sg0")
        Me.uiK1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK1_Sg0.Name = "uiK1_Sg0"
        Me.uiK1_Sg0.ShowCaption = True
        Me.uiK1_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT6_Sg0
        '
        resources.ApplyResources(Me.uiT6_Sg0, "uiT6_Sg0")
        Me.uiT6_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT6_Sg0.Name = "uiT6_Sg0"
        Me.uiT6_Sg0.ShowCaption = True
        Me.uiT6_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiRmpTrkingGrp0
        '
        resources.ApplyResources(Me.uiRmpTrkingGrp0, "uiRmpTrkingGrp0")
        Me.uiRmpTrkingGrp0.Controls.Add(Me.uiFlowRmpTrking0)
        Me.uiFlowParamSets.SetFlowBreak(Me.uiRmpTrkingGrp0, True)
        Me.uiRmpTrkingGrp0.Name = "uiRmpTrkingGrp0"
        Me.uiRmpTrkingGrp0.TabStop = False
        '
        'uiFlowRmpTrking0
        '
        resources.ApplyResources(Me.uiFlowRmpTrking0, "uiFlowRmpTrking0")
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT8_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT9_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiM_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiN_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.GroupBox1)
        Me.uiFlowRmpTrking0.Name = "uiFlowRmpTrking0"
        '
        'uiT8_Sg0
        '
        resources.ApplyResources(Me.uiT8_Sg0, "uiT8_Sg0")
        Me.uiT8_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT8_Sg0.Name = "uiT8_Sg0"
        Me.uiT8_Sg0.ShowCaption = True
        Me.uiT8_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT9_Sg0
        '
        resources.ApplyResources(Me.uiT9_Sg0, "uiT9_Sg0")
        Me.uiT9_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT9_Sg0.Name = "uiT9_Sg0"
        Me.uiT9_Sg0.ShowCaption = True
        Me.uiT9_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiM_Sg0
        '
        resources.ApplyResources(Me.uiM_Sg0, "uiM_Sg0")
        Me.uiM_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiM_Sg0.Name = "uiM_Sg0"
        Me.uiM_Sg0.ShowCaption = True
        Me.uiM_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiN_Sg0
        '
        resources.ApplyResources(Me.uiN_Sg0, "uiN_Sg0")
        Me.uiN_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiN_Sg0.Name = "uiN_Sg0"
        Me.uiN_Sg0.ShowCaption = True
        Me.uiN_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConfigBit2_SG0)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTL_Sg0)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiConfigBit2_SG0
        '
        resources.ApplyResources(Me.uiConfigBit2_SG0, "uiConfigBit2_SG0")
        Me.uiConfigBit2_SG0.Name = "uiConfigBit2_SG0"
        '
        'uiTL_Sg0
        '
        resources.ApplyResources(Me.uiTL_Sg0, "uiTL_Sg0")
        Me.uiTL_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTL_Sg0.Name = "uiTL_Sg0"
        Me.uiTL_Sg0.ShowCaption = True
        Me.uiTL_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiPwrWOSetGroup
        '
        resources.ApplyResources(Me.uiPwrWOSetGroup, "uiPwrWOSetGroup")
        Me.uiPwrWOSetGroup.Controls.Add(Me.uiFlow0PwrWashOut)
        Me.uiPwrWOSetGroup.Name = "uiPwrWOSetGroup"
        Me.uiPwrWOSetGroup.TabStop = False
        '
        'uiFlow0PwrWashOut
        '
        resources.ApplyResources(Me.uiFlow0PwrWashOut, "uiFlow0PwrWashOut")
        Me.uiFlow0PwrWashOut.Controls.Add(Me.uiTw3_Sg0)
        Me.uiFlow0PwrWashOut.Controls.Add(Me.uiOptTw4Path)
        Me.uiFlow0PwrWashOut.Name = "uiFlow0PwrWashOut"
        '
        'uiTw3_Sg0
        '
        resources.ApplyResources(Me.uiTw3_Sg0, "uiTw3_Sg0")
        Me.uiTw3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw3_Sg0.Name = "uiTw3_Sg0"
        Me.uiTw3_Sg0.ShowCaption = True
        Me.uiTw3_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiOptTw4Path
        '
        resources.ApplyResources(Me.uiOptTw4Path, "uiOptTw4Path")
        Me.uiOptTw4Path.Controls.Add(Me.uiFlow0FPwrOptPath)
        Me.uiOptTw4Path.Name = "uiOptTw4Path"
        Me.uiOptTw4Path.TabStop = False
        '
        'uiFlow0FPwrOptPath
        '
        resources.ApplyResources(Me.uiFlow0FPwrOptPath, "uiFlow0FPwrOptPath")
        Me.uiFlow0FPwrOptPath.Controls.Add(Me.uiConfigBit1_SG0)
        Me.uiFlow0FPwrOptPath.Controls.Add(Me.uiTw4_Sg0)
        Me.uiFlow0FPwrOptPath.Name = "uiFlow0FPwrOptPath"
        '
        'uiConfigBit1_SG0
        '
        resources.ApplyResources(Me.uiConfigBit1_SG0, "uiConfigBit1_SG0")
        Me.uiConfigBit1_SG0.Name = "uiConfigBit1_SG0"
        '
        'uiTw4_Sg0
        '
        resources.ApplyResources(Me.uiTw4_Sg0, "uiTw4_Sg0")
        Me.uiTw4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw4_Sg0.Name = "uiTw4_Sg0"
        Me.uiTw4_Sg0.ShowCaption = True
        Me.uiTw4_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiLowPassRt0Grp
        '
        resources.ApplyResources(Me.uiLowPassRt0Grp, "uiLowPassRt0Grp")
        Me.uiLowPassRt0Grp.Controls.Add(Me.uiFlow0LowPassRt)
        Me.uiLowPassRt0Grp.Name = "uiLowPassRt0Grp"
        Me.uiLowPassRt0Grp.TabStop = False
        '
        'uiFlow0LowPassRt
        '
        resources.ApplyResources(Me.uiFlow0LowPassRt, "uiFlow0LowPassRt")
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiK2_Sg0)
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiT7_Sg0)
        Me.uiFlow0LowPassRt.Name = "uiFlow0LowPassRt"
        '
        'uiK2_Sg0
        '
        resources.ApplyResources(Me.uiK2_Sg0, "uiK2_Sg0")
        Me.uiK2_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK2_Sg0.Name = "uiK2_Sg0"
        Me.uiK2_Sg0.ShowCaption = True
        Me.uiK2_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT7_Sg0
        '
        resources.ApplyResources(Me.uiT7_Sg0, "uiT7_Sg0")
        Me.uiT7_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT7_Sg0.Name = "uiT7_Sg0"
        Me.uiT7_Sg0.ShowCaption = True
        Me.uiT7_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiIntermLagGrp0
        '
        resources.ApplyResources(Me.uiIntermLagGrp0, "uiIntermLagGrp0")
        Me.uiIntermLagGrp0.Controls.Add(Me.uiFlow0IntermLag)
        Me.uiIntermLagGrp0.Name = "uiIntermLagGrp0"
        Me.uiIntermLagGrp0.TabStop = False
        '
        'uiFlow0IntermLag
        '
        resources.ApplyResources(Me.uiFlow0IntermLag, "uiFlow0IntermLag")
        Me.uiFlow0IntermLag.Controls.Add(Me.uiK3_Sg0)
        Me.uiFlow0IntermLag.Controls.Add(Me.uiK4_Sg0)
        Me.uiFlow0IntermLag.Name = "uiFlow0IntermLag"
        '
        'uiK3_Sg0
        '
        resources.ApplyResources(Me.uiK3_Sg0, "uiK3_Sg0")
        Me.uiK3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK3_Sg0.Name = "uiK3_Sg0"
        Me.uiK3_Sg0.ShowCaption = True
        Me.uiK3_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiK4_Sg0
        '
        resources.ApplyResources(Me.uiK4_Sg0, "uiK4_Sg0")
        Me.uiK4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK4_Sg0.Name = "uiK4_Sg0"
        Me.uiK4_Sg0.ShowCaption = True
        Me.uiK4_Sg0.TextBoxDataType = CType((-1), Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'PSSDualControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PSSDualControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiFreqWOSetGrp0.ResumeLayout(False)
        Me.uiFreqWOSetGrp0.PerformLayout()
        Me.uiFlow0FreqWashOut.ResumeLayout(False)
        Me.uiFlow0FreqWashOut.PerformLayout()
        Me.uiOptFeqWOGrp0.ResumeLayout(False)
        Me.uiOptFeqWOGrp0.PerformLayout()
        Me.uiFlow0FreqOptPath.ResumeLayout(False)
        Me.uiFlow0FreqOptPath.PerformLayout()
        Me.uiLowPassLtGrp0.ResumeLayout(False)
        Me.uiLowPassLtGrp0.PerformLayout()
        Me.uiFlow0LowPassLt.ResumeLayout(False)
        Me.uiFlow0LowPassLt.PerformLayout()
        Me.uiRmpTrkingGrp0.ResumeLayout(False)
        Me.uiRmpTrkingGrp0.PerformLayout()
        Me.uiFlowRmpTrking0.ResumeLayout(False)
        Me.uiFlowRmpTrking0.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiPwrWOSetGroup.ResumeLayout(False)
        Me.uiPwrWOSetGroup.PerformLayout()
        Me.uiFlow0PwrWashOut.ResumeLayout(False)
        Me.uiFlow0PwrWashOut.PerformLayout()
        Me.uiOptTw4Path.ResumeLayout(False)
        Me.uiOptTw4Path.PerformLayout()
        Me.uiFlow0FPwrOptPath.ResumeLayout(False)
        Me.uiFlow0FPwrOptPath.PerformLayout()
        Me.uiLowPassRt0Grp.ResumeLayout(False)
        Me.uiLowPassRt0Grp.PerformLayout()
        Me.uiFlow0LowPassRt.ResumeLayout(False)
        Me.uiFlow0LowPassRt.PerformLayout()
        Me.uiIntermLagGrp0.ResumeLayout(False)
        Me.uiIntermLagGrp0.PerformLayout()
        Me.uiFlow0IntermLag.ResumeLayout(False)
        Me.uiFlow0IntermLag.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFreqWOSetGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0FreqWashOut As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTw1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiOptFeqWOGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0FreqOptPath As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiConfigBit0_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Private WithEvents uiTw2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiLowPassLtGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0LowPassLt As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiK1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT6_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiRmpTrkingGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlowRmpTrking0 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiT8_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT9_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiM_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiN_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiConfigBit2_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Private WithEvents uiTL_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiPwrWOSetGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0PwrWashOut As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTw3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiOptTw4Path As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0FPwrOptPath As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiConfigBit1_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Private WithEvents uiTw4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiLowPassRt0Grp As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0LowPassRt As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiK2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT7_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiIntermLagGrp0 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlow0IntermLag As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiK3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiK4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic

End Class
