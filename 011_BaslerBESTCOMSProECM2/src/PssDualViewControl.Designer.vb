<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PssDualViewControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PssDualViewControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGroup0Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0Grp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLowPassRt0Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassRt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT7_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiIntermLagGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0IntermLag = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiPwrWOSetGroup = New System.Windows.Forms.GroupBox()
        Me.uiFlow0PwrWashOut = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTw3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiOptTw4Path = New System.Windows.Forms.GroupBox()
        Me.uiFlow0FPwrOptPath = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit1_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTw4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGroup1Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow1Grp1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFreqWOSetGrp1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTw1_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiOptFeqWOGrp1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit0_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTw2_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLowPassLtGrp1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK1_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT6_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT8_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT9_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiM_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiN_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit2_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTL_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK3_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK4_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK2_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT7_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTw3_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit1_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTw4_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiGroup0Grp.SuspendLayout()
        Me.uiFlow0Grp0.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiLowPassRt0Grp.SuspendLayout()
        Me.uiFlow0LowPassRt.SuspendLayout()
        Me.uiIntermLagGrp0.SuspendLayout()
        Me.uiFlow0IntermLag.SuspendLayout()
        Me.uiPwrWOSetGroup.SuspendLayout()
        Me.uiFlow0PwrWashOut.SuspendLayout()
        Me.uiOptTw4Path.SuspendLayout()
        Me.uiFlow0FPwrOptPath.SuspendLayout()
        Me.uiGroup1Grp.SuspendLayout()
        Me.uiFlow1Grp1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.uiFreqWOSetGrp1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiOptFeqWOGrp1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiLowPassLtGrp1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiGroup0Grp)
        Me.uiFlowParamSets.Controls.Add(Me.uiGroup1Grp)
        Me.uiFlowParamSets.Name = "uiFlowParamSets"
        '
        'uiGroup0Grp
        '
        resources.ApplyResources(Me.uiGroup0Grp, "uiGroup0Grp")
        Me.uiGroup0Grp.Controls.Add(Me.uiFlow0Grp0)
        Me.uiGroup0Grp.Name = "uiGroup0Grp"
        Me.uiGroup0Grp.TabStop = False
        '
        'uiFlow0Grp0
        '
        resources.ApplyResources(Me.uiFlow0Grp0, "uiFlow0Grp0")
        Me.uiFlow0Grp0.Controls.Add(Me.TableLayoutPanel1)
        Me.uiFlow0Grp0.Controls.Add(Me.TableLayoutPanel2)
        Me.uiFlow0Grp0.Name = "uiFlow0Grp0"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiFreqWOSetGrp0, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLowPassLtGrp0, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiRmpTrkingGrp0, 0, 2)
        Me.TableLayoutPanel1.MinimumSize = New System.Drawing.Size(235, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiFreqWOSetGrp0
        '
        resources.ApplyResources(Me.uiFreqWOSetGrp0, "uiFreqWOSetGrp0")
        Me.uiFreqWOSetGrp0.Controls.Add(Me.uiFlow0FreqWashOut)
        Me.uiFreqWOSetGrp0.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiTw1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw1_Sg0.TextBoxWidth = 120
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
        Me.uiTw2_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw2_Sg0.TextBoxWidth = 120
        '
        'uiLowPassLtGrp0
        '
        resources.ApplyResources(Me.uiLowPassLtGrp0, "uiLowPassLtGrp0")
        Me.uiLowPassLtGrp0.Controls.Add(Me.uiFlow0LowPassLt)
        Me.uiLowPassLtGrp0.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiK1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK1_Sg0.TextBoxWidth = 120
        '
        'uiT6_Sg0
        '
        resources.ApplyResources(Me.uiT6_Sg0, "uiT6_Sg0")
        Me.uiT6_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT6_Sg0.Name = "uiT6_Sg0"
        Me.uiT6_Sg0.ShowCaption = True
        Me.uiT6_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT6_Sg0.TextBoxWidth = 120
        '
        'uiRmpTrkingGrp0
        '
        resources.ApplyResources(Me.uiRmpTrkingGrp0, "uiRmpTrkingGrp0")
        Me.uiRmpTrkingGrp0.Controls.Add(Me.uiFlowRmpTrking0)
        Me.uiRmpTrkingGrp0.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiT8_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT8_Sg0.TextBoxWidth = 120
        '
        'uiT9_Sg0
        '
        resources.ApplyResources(Me.uiT9_Sg0, "uiT9_Sg0")
        Me.uiT9_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT9_Sg0.Name = "uiT9_Sg0"
        Me.uiT9_Sg0.ShowCaption = True
        Me.uiT9_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT9_Sg0.TextBoxWidth = 120
        '
        'uiM_Sg0
        '
        resources.ApplyResources(Me.uiM_Sg0, "uiM_Sg0")
        Me.uiM_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiM_Sg0.Name = "uiM_Sg0"
        Me.uiM_Sg0.ShowCaption = True
        Me.uiM_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiM_Sg0.TextBoxWidth = 120
        '
        'uiN_Sg0
        '
        resources.ApplyResources(Me.uiN_Sg0, "uiN_Sg0")
        Me.uiN_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiN_Sg0.Name = "uiN_Sg0"
        Me.uiN_Sg0.ShowCaption = True
        Me.uiN_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiN_Sg0.TextBoxWidth = 120
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConfigBit2_SG0)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTL_Sg0)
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
        Me.uiTL_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTL_Sg0.TextBoxWidth = 120
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiLowPassRt0Grp, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiIntermLagGrp0, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.uiPwrWOSetGroup, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiLowPassRt0Grp
        '
        resources.ApplyResources(Me.uiLowPassRt0Grp, "uiLowPassRt0Grp")
        Me.uiLowPassRt0Grp.Controls.Add(Me.uiFlow0LowPassRt)
        Me.uiLowPassRt0Grp.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiK2_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK2_Sg0.TextBoxWidth = 120
        '
        'uiT7_Sg0
        '
        resources.ApplyResources(Me.uiT7_Sg0, "uiT7_Sg0")
        Me.uiT7_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT7_Sg0.Name = "uiT7_Sg0"
        Me.uiT7_Sg0.ShowCaption = True
        Me.uiT7_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT7_Sg0.TextBoxWidth = 120
        '
        'uiIntermLagGrp0
        '
        resources.ApplyResources(Me.uiIntermLagGrp0, "uiIntermLagGrp0")
        Me.uiIntermLagGrp0.Controls.Add(Me.uiFlow0IntermLag)
        Me.uiIntermLagGrp0.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiK3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK3_Sg0.TextBoxWidth = 120
        '
        'uiK4_Sg0
        '
        resources.ApplyResources(Me.uiK4_Sg0, "uiK4_Sg0")
        Me.uiK4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK4_Sg0.Name = "uiK4_Sg0"
        Me.uiK4_Sg0.ShowCaption = True
        Me.uiK4_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK4_Sg0.TextBoxWidth = 120
        '
        'uiPwrWOSetGroup
        '
        resources.ApplyResources(Me.uiPwrWOSetGroup, "uiPwrWOSetGroup")
        Me.uiPwrWOSetGroup.Controls.Add(Me.uiFlow0PwrWashOut)
        Me.uiPwrWOSetGroup.MinimumSize = New System.Drawing.Size(210, 0)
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
        Me.uiTw3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw3_Sg0.TextBoxWidth = 120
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
        Me.uiTw4_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw4_Sg0.TextBoxWidth = 120
        '
        'uiGroup1Grp
        '
        resources.ApplyResources(Me.uiGroup1Grp, "uiGroup1Grp")
        Me.uiGroup1Grp.Controls.Add(Me.uiFlow1Grp1)
        Me.uiGroup1Grp.Name = "uiGroup1Grp"
        Me.uiGroup1Grp.TabStop = False
        '
        'uiFlow1Grp1
        '
        resources.ApplyResources(Me.uiFlow1Grp1, "uiFlow1Grp1")
        Me.uiFlow1Grp1.Controls.Add(Me.TableLayoutPanel3)
        Me.uiFlow1Grp1.Controls.Add(Me.TableLayoutPanel4)
        Me.uiFlow1Grp1.Name = "uiFlow1Grp1"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.uiFreqWOSetGrp1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiLowPassLtGrp1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox2, 0, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'uiFreqWOSetGrp1
        '
        resources.ApplyResources(Me.uiFreqWOSetGrp1, "uiFreqWOSetGrp1")
        Me.uiFreqWOSetGrp1.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiFreqWOSetGrp1.MinimumSize = New System.Drawing.Size(210, 0)
        Me.uiFreqWOSetGrp1.Name = "uiFreqWOSetGrp1"
        Me.uiFreqWOSetGrp1.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTw1_Sg1)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOptFeqWOGrp1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiTw1_Sg1
        '
        resources.ApplyResources(Me.uiTw1_Sg1, "uiTw1_Sg1")
        Me.uiTw1_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw1_Sg1.Name = "uiTw1_Sg1"
        Me.uiTw1_Sg1.ShowCaption = True
        Me.uiTw1_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw1_Sg1.TextBoxWidth = 120
        '
        'uiOptFeqWOGrp1
        '
        resources.ApplyResources(Me.uiOptFeqWOGrp1, "uiOptFeqWOGrp1")
        Me.uiOptFeqWOGrp1.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiOptFeqWOGrp1.Name = "uiOptFeqWOGrp1"
        Me.uiOptFeqWOGrp1.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiConfigBit0_SG1)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiTw2_Sg1)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiConfigBit0_SG1
        '
        resources.ApplyResources(Me.uiConfigBit0_SG1, "uiConfigBit0_SG1")
        Me.uiConfigBit0_SG1.Name = "uiConfigBit0_SG1"
        '
        'uiTw2_Sg1
        '
        resources.ApplyResources(Me.uiTw2_Sg1, "uiTw2_Sg1")
        Me.uiTw2_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw2_Sg1.Name = "uiTw2_Sg1"
        Me.uiTw2_Sg1.ShowCaption = True
        Me.uiTw2_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw2_Sg1.TextBoxWidth = 120
        '
        'uiLowPassLtGrp1
        '
        resources.ApplyResources(Me.uiLowPassLtGrp1, "uiLowPassLtGrp1")
        Me.uiLowPassLtGrp1.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiLowPassLtGrp1.MinimumSize = New System.Drawing.Size(210, 0)
        Me.uiLowPassLtGrp1.Name = "uiLowPassLtGrp1"
        Me.uiLowPassLtGrp1.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiK1_Sg1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiT6_Sg1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiK1_Sg1
        '
        resources.ApplyResources(Me.uiK1_Sg1, "uiK1_Sg1")
        Me.uiK1_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK1_Sg1.Name = "uiK1_Sg1"
        Me.uiK1_Sg1.ShowCaption = True
        Me.uiK1_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK1_Sg1.TextBoxWidth = 120
        '
        'uiT6_Sg1
        '
        resources.ApplyResources(Me.uiT6_Sg1, "uiT6_Sg1")
        Me.uiT6_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT6_Sg1.Name = "uiT6_Sg1"
        Me.uiT6_Sg1.ShowCaption = True
        Me.uiT6_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT6_Sg1.TextBoxWidth = 120
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel5)
        Me.GroupBox2.MinimumSize = New System.Drawing.Size(210, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiT8_Sg1)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiT9_Sg1)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiM_Sg1)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiN_Sg1)
        Me.FlowLayoutPanel5.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiT8_Sg1
        '
        resources.ApplyResources(Me.uiT8_Sg1, "uiT8_Sg1")
        Me.uiT8_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT8_Sg1.Name = "uiT8_Sg1"
        Me.uiT8_Sg1.ShowCaption = True
        Me.uiT8_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT8_Sg1.TextBoxWidth = 120
        '
        'uiT9_Sg1
        '
        resources.ApplyResources(Me.uiT9_Sg1, "uiT9_Sg1")
        Me.uiT9_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT9_Sg1.Name = "uiT9_Sg1"
        Me.uiT9_Sg1.ShowCaption = True
        Me.uiT9_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT9_Sg1.TextBoxWidth = 120
        '
        'uiM_Sg1
        '
        resources.ApplyResources(Me.uiM_Sg1, "uiM_Sg1")
        Me.uiM_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiM_Sg1.Name = "uiM_Sg1"
        Me.uiM_Sg1.ShowCaption = True
        Me.uiM_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiM_Sg1.TextBoxWidth = 120
        '
        'uiN_Sg1
        '
        resources.ApplyResources(Me.uiN_Sg1, "uiN_Sg1")
        Me.uiN_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiN_Sg1.Name = "uiN_Sg1"
        Me.uiN_Sg1.ShowCaption = True
        Me.uiN_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiN_Sg1.TextBoxWidth = 120
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiConfigBit2_SG1)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiTL_Sg1)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiConfigBit2_SG1
        '
        resources.ApplyResources(Me.uiConfigBit2_SG1, "uiConfigBit2_SG1")
        Me.uiConfigBit2_SG1.Name = "uiConfigBit2_SG1"
        '
        'uiTL_Sg1
        '
        resources.ApplyResources(Me.uiTL_Sg1, "uiTL_Sg1")
        Me.uiTL_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTL_Sg1.Name = "uiTL_Sg1"
        Me.uiTL_Sg1.ShowCaption = True
        Me.uiTL_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTL_Sg1.TextBoxWidth = 120
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox7, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox6, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.FlowLayoutPanel10)
        Me.GroupBox7.MinimumSize = New System.Drawing.Size(210, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Controls.Add(Me.uiK3_Sg1)
        Me.FlowLayoutPanel10.Controls.Add(Me.uiK4_Sg1)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        '
        'uiK3_Sg1
        '
        resources.ApplyResources(Me.uiK3_Sg1, "uiK3_Sg1")
        Me.uiK3_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK3_Sg1.Name = "uiK3_Sg1"
        Me.uiK3_Sg1.ShowCaption = True
        Me.uiK3_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK3_Sg1.TextBoxWidth = 120
        '
        'uiK4_Sg1
        '
        resources.ApplyResources(Me.uiK4_Sg1, "uiK4_Sg1")
        Me.uiK4_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK4_Sg1.Name = "uiK4_Sg1"
        Me.uiK4_Sg1.ShowCaption = True
        Me.uiK4_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK4_Sg1.TextBoxWidth = 120
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.FlowLayoutPanel9)
        Me.GroupBox6.MinimumSize = New System.Drawing.Size(210, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.uiK2_Sg1)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiT7_Sg1)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiK2_Sg1
        '
        resources.ApplyResources(Me.uiK2_Sg1, "uiK2_Sg1")
        Me.uiK2_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK2_Sg1.Name = "uiK2_Sg1"
        Me.uiK2_Sg1.ShowCaption = True
        Me.uiK2_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiK2_Sg1.TextBoxWidth = 120
        '
        'uiT7_Sg1
        '
        resources.ApplyResources(Me.uiT7_Sg1, "uiT7_Sg1")
        Me.uiT7_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT7_Sg1.Name = "uiT7_Sg1"
        Me.uiT7_Sg1.ShowCaption = True
        Me.uiT7_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT7_Sg1.TextBoxWidth = 120
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.FlowLayoutPanel7)
        Me.GroupBox4.MinimumSize = New System.Drawing.Size(210, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiTw3_Sg1)
        Me.FlowLayoutPanel7.Controls.Add(Me.GroupBox5)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiTw3_Sg1
        '
        resources.ApplyResources(Me.uiTw3_Sg1, "uiTw3_Sg1")
        Me.uiTw3_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw3_Sg1.Name = "uiTw3_Sg1"
        Me.uiTw3_Sg1.ShowCaption = True
        Me.uiTw3_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw3_Sg1.TextBoxWidth = 120
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.FlowLayoutPanel8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiConfigBit1_SG1)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiTw4_Sg1)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiConfigBit1_SG1
        '
        resources.ApplyResources(Me.uiConfigBit1_SG1, "uiConfigBit1_SG1")
        Me.uiConfigBit1_SG1.Name = "uiConfigBit1_SG1"
        '
        'uiTw4_Sg1
        '
        resources.ApplyResources(Me.uiTw4_Sg1, "uiTw4_Sg1")
        Me.uiTw4_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTw4_Sg1.Name = "uiTw4_Sg1"
        Me.uiTw4_Sg1.ShowCaption = True
        Me.uiTw4_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTw4_Sg1.TextBoxWidth = 120
        '
        'PssDualViewControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PssDualViewControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiGroup0Grp.ResumeLayout(False)
        Me.uiGroup0Grp.PerformLayout()
        Me.uiFlow0Grp0.ResumeLayout(False)
        Me.uiFlow0Grp0.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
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
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.uiLowPassRt0Grp.ResumeLayout(False)
        Me.uiLowPassRt0Grp.PerformLayout()
        Me.uiFlow0LowPassRt.ResumeLayout(False)
        Me.uiFlow0LowPassRt.PerformLayout()
        Me.uiIntermLagGrp0.ResumeLayout(False)
        Me.uiIntermLagGrp0.PerformLayout()
        Me.uiFlow0IntermLag.ResumeLayout(False)
        Me.uiFlow0IntermLag.PerformLayout()
        Me.uiPwrWOSetGroup.ResumeLayout(False)
        Me.uiPwrWOSetGroup.PerformLayout()
        Me.uiFlow0PwrWashOut.ResumeLayout(False)
        Me.uiFlow0PwrWashOut.PerformLayout()
        Me.uiOptTw4Path.ResumeLayout(False)
        Me.uiOptTw4Path.PerformLayout()
        Me.uiFlow0FPwrOptPath.ResumeLayout(False)
        Me.uiFlow0FPwrOptPath.PerformLayout()
        Me.uiGroup1Grp.ResumeLayout(False)
        Me.uiGroup1Grp.PerformLayout()
        Me.uiFlow1Grp1.ResumeLayout(False)
        Me.uiFlow1Grp1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.uiFreqWOSetGrp1.ResumeLayout(False)
        Me.uiFreqWOSetGrp1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiOptFeqWOGrp1.ResumeLayout(False)
        Me.uiOptFeqWOGrp1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiLowPassLtGrp1.ResumeLayout(False)
        Me.uiLowPassLtGrp1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiGroup0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0Grp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiFreqWOSetGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0FreqWashOut As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTw1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiOptFeqWOGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0FreqOptPath As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit0_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTw2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiLowPassLtGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0LowPassLt As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT6_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiRmpTrkingGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowRmpTrking0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT8_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT9_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiM_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiN_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit2_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTL_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiLowPassRt0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0LowPassRt As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT7_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiIntermLagGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0IntermLag As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiK4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiPwrWOSetGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0PwrWashOut As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTw3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiOptTw4Path As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0FPwrOptPath As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit1_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTw4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiGroup1Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow1Grp1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiFreqWOSetGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTw1_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiOptFeqWOGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit0_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTw2_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiLowPassLtGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK1_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT6_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT8_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT9_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiM_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiN_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit2_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTL_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK3_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiK4_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiK2_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT7_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTw3_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit1_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTw4_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic

End Class
