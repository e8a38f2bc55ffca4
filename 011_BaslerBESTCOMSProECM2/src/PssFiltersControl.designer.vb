<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PssFiltersControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PssFiltersControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGroup0Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0Grp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTorsFltsGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassLt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOptPathGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlowPrimarySwitch1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiW1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiConfigBit4_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiZ2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiZ1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowPrimarySwitch2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiW3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiConfigBit6_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiZ4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiZ3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLeadLagGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassRt = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFirstOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlowRmpTrking0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT1_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT2_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiThrdOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0ThrdOrdGrp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit3_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTB_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTC_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFrthOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0FrthOrdGrp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit7_SG0 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiT10_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT11_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSecOrdGrp0 = New System.Windows.Forms.GroupBox()
        Me.uiFlow0SecOrdGrp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT3_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT4_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGroup1Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow1Grp1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTorsFltsGrp1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryTorsional = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondarySwitch1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiW1_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiConfigBit4_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiZ2_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiZ1_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondarySwitch2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiW3_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiConfigBit6_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiZ4_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiZ3_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLeadLagGrp1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryLeadLag = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFirstOrdGrp1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryLeadLagFirstOrder = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT1_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT2_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryLeadLagThirdOrder = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit3_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiTB_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTC_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryLeadLagFourthOrder = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfigBit7_SG1 = New Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked()
        Me.uiT10_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT11_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.uiFlowSecondaryLeadLagSecondOrder = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT3_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT4_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiGroup0Grp.SuspendLayout()
        Me.uiFlow0Grp0.SuspendLayout()
        Me.uiTorsFltsGrp0.SuspendLayout()
        Me.uiFlow0LowPassLt.SuspendLayout()
        Me.uiOptPathGrp0.SuspendLayout()
        Me.uiFlowPrimarySwitch1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.uiFlowPrimarySwitch2.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.uiLeadLagGrp0.SuspendLayout()
        Me.uiFlow0LowPassRt.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiFirstOrdGrp0.SuspendLayout()
        Me.uiFlowRmpTrking0.SuspendLayout()
        Me.uiThrdOrdGrp0.SuspendLayout()
        Me.uiFlow0ThrdOrdGrp0.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiFrthOrdGrp0.SuspendLayout()
        Me.uiFlow0FrthOrdGrp0.SuspendLayout()
        Me.uiSecOrdGrp0.SuspendLayout()
        Me.uiFlow0SecOrdGrp0.SuspendLayout()
        Me.uiGroup1Grp.SuspendLayout()
        Me.uiFlow1Grp1.SuspendLayout()
        Me.uiTorsFltsGrp1.SuspendLayout()
        Me.uiFlowSecondaryTorsional.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.uiFlowSecondarySwitch1.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.uiFlowSecondarySwitch2.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.uiLeadLagGrp1.SuspendLayout()
        Me.uiFlowSecondaryLeadLag.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.uiFirstOrdGrp1.SuspendLayout()
        Me.uiFlowSecondaryLeadLagFirstOrder.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.uiFlowSecondaryLeadLagThirdOrder.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.uiFlowSecondaryLeadLagFourthOrder.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.uiFlowSecondaryLeadLagSecondOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiGroup0Grp)
        Me.uiFlowParamSets.Controls.Add(Me.uiGroup1Grp)
        Me.uiFlowParamSets.MinimumSize = New System.Drawing.Size(900, 825)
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
        Me.uiFlow0Grp0.Controls.Add(Me.uiTorsFltsGrp0)
        Me.uiFlow0Grp0.Controls.Add(Me.uiLeadLagGrp0)
        Me.uiFlow0Grp0.Name = "uiFlow0Grp0"
        '
        'uiTorsFltsGrp0
        '
        resources.ApplyResources(Me.uiTorsFltsGrp0, "uiTorsFltsGrp0")
        Me.uiTorsFltsGrp0.Controls.Add(Me.uiFlow0LowPassLt)
        Me.uiTorsFltsGrp0.MinimumSize = New System.Drawing.Size(400, 350)
        Me.uiTorsFltsGrp0.Name = "uiTorsFltsGrp0"
        Me.uiTorsFltsGrp0.TabStop = False
        '
        'uiFlow0LowPassLt
        '
        resources.ApplyResources(Me.uiFlow0LowPassLt, "uiFlow0LowPassLt")
        Me.uiFlow0LowPassLt.Controls.Add(Me.uiOptPathGrp0)
        Me.uiFlow0LowPassLt.Controls.Add(Me.GroupBox1)
        Me.uiFlow0LowPassLt.Name = "uiFlow0LowPassLt"
        '
        'uiOptPathGrp0
        '
        resources.ApplyResources(Me.uiOptPathGrp0, "uiOptPathGrp0")
        Me.uiOptPathGrp0.Controls.Add(Me.uiFlowPrimarySwitch1)
        Me.uiOptPathGrp0.MinimumSize = New System.Drawing.Size(370, 160)
        Me.uiOptPathGrp0.Name = "uiOptPathGrp0"
        Me.uiOptPathGrp0.TabStop = False
        '
        'uiFlowPrimarySwitch1
        '
        resources.ApplyResources(Me.uiFlowPrimarySwitch1, "uiFlowPrimarySwitch1")
        Me.uiFlowPrimarySwitch1.Controls.Add(Me.TableLayoutPanel5)
        Me.uiFlowPrimarySwitch1.Controls.Add(Me.TableLayoutPanel6)
        Me.uiFlowPrimarySwitch1.Name = "uiFlowPrimarySwitch1"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.uiW1_Sg0, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.uiConfigBit4_SG0, 0, 0)
        Me.TableLayoutPanel5.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'uiW1_Sg0
        '
        resources.ApplyResources(Me.uiW1_Sg0, "uiW1_Sg0")
        Me.uiW1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiW1_Sg0.Name = "uiW1_Sg0"
        Me.uiW1_Sg0.ShowCaption = True
        Me.uiW1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiConfigBit4_SG0
        '
        resources.ApplyResources(Me.uiConfigBit4_SG0, "uiConfigBit4_SG0")
        Me.uiConfigBit4_SG0.Name = "uiConfigBit4_SG0"
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.uiZ2_Sg0, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.uiZ1_Sg0, 0, 0)
        Me.TableLayoutPanel6.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'uiZ2_Sg0
        '
        resources.ApplyResources(Me.uiZ2_Sg0, "uiZ2_Sg0")
        Me.uiZ2_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ2_Sg0.Name = "uiZ2_Sg0"
        Me.uiZ2_Sg0.ShowCaption = True
        Me.uiZ2_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ2_Sg0.TextBoxWidth = 120
        '
        'uiZ1_Sg0
        '
        resources.ApplyResources(Me.uiZ1_Sg0, "uiZ1_Sg0")
        Me.uiZ1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ1_Sg0.Name = "uiZ1_Sg0"
        Me.uiZ1_Sg0.ShowCaption = True
        Me.uiZ1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ1_Sg0.TextBoxWidth = 120
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.uiFlowPrimarySwitch2)
        Me.GroupBox1.MinimumSize = New System.Drawing.Size(370, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiFlowPrimarySwitch2
        '
        resources.ApplyResources(Me.uiFlowPrimarySwitch2, "uiFlowPrimarySwitch2")
        Me.uiFlowPrimarySwitch2.Controls.Add(Me.TableLayoutPanel7)
        Me.uiFlowPrimarySwitch2.Controls.Add(Me.TableLayoutPanel8)
        Me.uiFlowPrimarySwitch2.Name = "uiFlowPrimarySwitch2"
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.uiW3_Sg0, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.uiConfigBit6_SG0, 0, 0)
        Me.TableLayoutPanel7.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'uiW3_Sg0
        '
        resources.ApplyResources(Me.uiW3_Sg0, "uiW3_Sg0")
        Me.uiW3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiW3_Sg0.Name = "uiW3_Sg0"
        Me.uiW3_Sg0.ShowCaption = True
        Me.uiW3_Sg0.Tag = ""
        Me.uiW3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiW3_Sg0.TextBoxWidth = 120
        '
        'uiConfigBit6_SG0
        '
        resources.ApplyResources(Me.uiConfigBit6_SG0, "uiConfigBit6_SG0")
        Me.uiConfigBit6_SG0.Name = "uiConfigBit6_SG0"
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.uiZ4_Sg0, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.uiZ3_Sg0, 0, 0)
        Me.TableLayoutPanel8.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'uiZ4_Sg0
        '
        resources.ApplyResources(Me.uiZ4_Sg0, "uiZ4_Sg0")
        Me.uiZ4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ4_Sg0.Name = "uiZ4_Sg0"
        Me.uiZ4_Sg0.ShowCaption = True
        Me.uiZ4_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ4_Sg0.TextBoxWidth = 120
        '
        'uiZ3_Sg0
        '
        resources.ApplyResources(Me.uiZ3_Sg0, "uiZ3_Sg0")
        Me.uiZ3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ3_Sg0.Name = "uiZ3_Sg0"
        Me.uiZ3_Sg0.ShowCaption = True
        Me.uiZ3_Sg0.Tag = ""
        Me.uiZ3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ3_Sg0.TextBoxWidth = 120
        '
        'uiLeadLagGrp0
        '
        Me.uiLeadLagGrp0.Controls.Add(Me.uiFlow0LowPassRt)
        resources.ApplyResources(Me.uiLeadLagGrp0, "uiLeadLagGrp0")
        Me.uiLeadLagGrp0.MinimumSize = New System.Drawing.Size(400, 0)
        Me.uiLeadLagGrp0.Name = "uiLeadLagGrp0"
        Me.uiLeadLagGrp0.TabStop = False
        '
        'uiFlow0LowPassRt
        '
        Me.uiFlow0LowPassRt.Controls.Add(Me.TableLayoutPanel1)
        Me.uiFlow0LowPassRt.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.uiFlow0LowPassRt, "uiFlow0LowPassRt")
        Me.uiFlow0LowPassRt.Name = "uiFlow0LowPassRt"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiFirstOrdGrp0, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiThrdOrdGrp0, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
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
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT1_Sg0)
        Me.uiFlowRmpTrking0.Controls.Add(Me.uiT2_Sg0)
        resources.ApplyResources(Me.uiFlowRmpTrking0, "uiFlowRmpTrking0")
        Me.uiFlowRmpTrking0.Name = "uiFlowRmpTrking0"
        '
        'uiT1_Sg0
        '
        resources.ApplyResources(Me.uiT1_Sg0, "uiT1_Sg0")
        Me.uiT1_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT1_Sg0.Name = "uiT1_Sg0"
        Me.uiT1_Sg0.ShowCaption = True
        Me.uiT1_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT1_Sg0.TextBoxWidth = 120
        '
        'uiT2_Sg0
        '
        resources.ApplyResources(Me.uiT2_Sg0, "uiT2_Sg0")
        Me.uiT2_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT2_Sg0.Name = "uiT2_Sg0"
        Me.uiT2_Sg0.ShowCaption = True
        Me.uiT2_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT2_Sg0.TextBoxWidth = 120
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
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiConfigBit3_SG0)
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiTB_Sg0)
        Me.uiFlow0ThrdOrdGrp0.Controls.Add(Me.uiTC_Sg0)
        resources.ApplyResources(Me.uiFlow0ThrdOrdGrp0, "uiFlow0ThrdOrdGrp0")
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
        Me.uiTB_Sg0.TextBoxWidth = 120
        '
        'uiTC_Sg0
        '
        resources.ApplyResources(Me.uiTC_Sg0, "uiTC_Sg0")
        Me.uiTC_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTC_Sg0.Name = "uiTC_Sg0"
        Me.uiTC_Sg0.ShowCaption = True
        Me.uiTC_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTC_Sg0.TextBoxWidth = 120
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiFrthOrdGrp0, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSecOrdGrp0, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiFrthOrdGrp0
        '
        resources.ApplyResources(Me.uiFrthOrdGrp0, "uiFrthOrdGrp0")
        Me.uiFrthOrdGrp0.Controls.Add(Me.uiFlow0FrthOrdGrp0)
        Me.uiFrthOrdGrp0.Name = "uiFrthOrdGrp0"
        Me.uiFrthOrdGrp0.TabStop = False
        '
        'uiFlow0FrthOrdGrp0
        '
        Me.uiFlow0FrthOrdGrp0.Controls.Add(Me.uiConfigBit7_SG0)
        Me.uiFlow0FrthOrdGrp0.Controls.Add(Me.uiT10_Sg0)
        Me.uiFlow0FrthOrdGrp0.Controls.Add(Me.uiT11_Sg0)
        resources.ApplyResources(Me.uiFlow0FrthOrdGrp0, "uiFlow0FrthOrdGrp0")
        Me.uiFlow0FrthOrdGrp0.Name = "uiFlow0FrthOrdGrp0"
        '
        'uiConfigBit7_SG0
        '
        resources.ApplyResources(Me.uiConfigBit7_SG0, "uiConfigBit7_SG0")
        Me.uiConfigBit7_SG0.Name = "uiConfigBit7_SG0"
        '
        'uiT10_Sg0
        '
        resources.ApplyResources(Me.uiT10_Sg0, "uiT10_Sg0")
        Me.uiT10_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT10_Sg0.Name = "uiT10_Sg0"
        Me.uiT10_Sg0.ShowCaption = True
        Me.uiT10_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT10_Sg0.TextBoxWidth = 120
        '
        'uiT11_Sg0
        '
        resources.ApplyResources(Me.uiT11_Sg0, "uiT11_Sg0")
        Me.uiT11_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT11_Sg0.Name = "uiT11_Sg0"
        Me.uiT11_Sg0.ShowCaption = True
        Me.uiT11_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT11_Sg0.TextBoxWidth = 120
        '
        'uiSecOrdGrp0
        '
        resources.ApplyResources(Me.uiSecOrdGrp0, "uiSecOrdGrp0")
        Me.uiSecOrdGrp0.Controls.Add(Me.uiFlow0SecOrdGrp0)
        Me.uiSecOrdGrp0.Name = "uiSecOrdGrp0"
        Me.uiSecOrdGrp0.TabStop = False
        '
        'uiFlow0SecOrdGrp0
        '
        Me.uiFlow0SecOrdGrp0.Controls.Add(Me.uiT3_Sg0)
        Me.uiFlow0SecOrdGrp0.Controls.Add(Me.uiT4_Sg0)
        resources.ApplyResources(Me.uiFlow0SecOrdGrp0, "uiFlow0SecOrdGrp0")
        Me.uiFlow0SecOrdGrp0.Name = "uiFlow0SecOrdGrp0"
        '
        'uiT3_Sg0
        '
        resources.ApplyResources(Me.uiT3_Sg0, "uiT3_Sg0")
        Me.uiT3_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT3_Sg0.Name = "uiT3_Sg0"
        Me.uiT3_Sg0.ShowCaption = True
        Me.uiT3_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT3_Sg0.TextBoxWidth = 120
        '
        'uiT4_Sg0
        '
        resources.ApplyResources(Me.uiT4_Sg0, "uiT4_Sg0")
        Me.uiT4_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT4_Sg0.Name = "uiT4_Sg0"
        Me.uiT4_Sg0.ShowCaption = True
        Me.uiT4_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT4_Sg0.TextBoxWidth = 120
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
        Me.uiFlow1Grp1.Controls.Add(Me.uiTorsFltsGrp1)
        Me.uiFlow1Grp1.Controls.Add(Me.uiLeadLagGrp1)
        Me.uiFlow1Grp1.Name = "uiFlow1Grp1"
        '
        'uiTorsFltsGrp1
        '
        resources.ApplyResources(Me.uiTorsFltsGrp1, "uiTorsFltsGrp1")
        Me.uiTorsFltsGrp1.Controls.Add(Me.uiFlowSecondaryTorsional)
        Me.uiTorsFltsGrp1.MinimumSize = New System.Drawing.Size(400, 350)
        Me.uiTorsFltsGrp1.Name = "uiTorsFltsGrp1"
        Me.uiTorsFltsGrp1.TabStop = False
        '
        'uiFlowSecondaryTorsional
        '
        resources.ApplyResources(Me.uiFlowSecondaryTorsional, "uiFlowSecondaryTorsional")
        Me.uiFlowSecondaryTorsional.Controls.Add(Me.GroupBox2)
        Me.uiFlowSecondaryTorsional.Controls.Add(Me.GroupBox6)
        Me.uiFlowSecondaryTorsional.Name = "uiFlowSecondaryTorsional"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.uiFlowSecondarySwitch1)
        Me.GroupBox2.MinimumSize = New System.Drawing.Size(370, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'uiFlowSecondarySwitch1
        '
        Me.uiFlowSecondarySwitch1.Controls.Add(Me.TableLayoutPanel9)
        Me.uiFlowSecondarySwitch1.Controls.Add(Me.TableLayoutPanel10)
        resources.ApplyResources(Me.uiFlowSecondarySwitch1, "uiFlowSecondarySwitch1")
        Me.uiFlowSecondarySwitch1.Name = "uiFlowSecondarySwitch1"
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.uiW1_Sg1, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.uiConfigBit4_SG1, 0, 0)
        Me.TableLayoutPanel9.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'uiW1_Sg1
        '
        resources.ApplyResources(Me.uiW1_Sg1, "uiW1_Sg1")
        Me.uiW1_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiW1_Sg1.Name = "uiW1_Sg1"
        Me.uiW1_Sg1.ShowCaption = True
        Me.uiW1_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiW1_Sg1.TextBoxWidth = 120
        '
        'uiConfigBit4_SG1
        '
        resources.ApplyResources(Me.uiConfigBit4_SG1, "uiConfigBit4_SG1")
        Me.uiConfigBit4_SG1.Name = "uiConfigBit4_SG1"
        '
        'TableLayoutPanel10
        '
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.uiZ2_Sg1, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.uiZ1_Sg1, 0, 0)
        Me.TableLayoutPanel10.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        '
        'uiZ2_Sg1
        '
        resources.ApplyResources(Me.uiZ2_Sg1, "uiZ2_Sg1")
        Me.uiZ2_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ2_Sg1.Name = "uiZ2_Sg1"
        Me.uiZ2_Sg1.ShowCaption = True
        Me.uiZ2_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ2_Sg1.TextBoxWidth = 120
        '
        'uiZ1_Sg1
        '
        resources.ApplyResources(Me.uiZ1_Sg1, "uiZ1_Sg1")
        Me.uiZ1_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ1_Sg1.Name = "uiZ1_Sg1"
        Me.uiZ1_Sg1.ShowCaption = True
        Me.uiZ1_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ1_Sg1.TextBoxWidth = 120
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.uiFlowSecondarySwitch2)
        Me.GroupBox6.MinimumSize = New System.Drawing.Size(370, 160)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'uiFlowSecondarySwitch2
        '
        resources.ApplyResources(Me.uiFlowSecondarySwitch2, "uiFlowSecondarySwitch2")
        Me.uiFlowSecondarySwitch2.Controls.Add(Me.TableLayoutPanel11)
        Me.uiFlowSecondarySwitch2.Controls.Add(Me.TableLayoutPanel12)
        Me.uiFlowSecondarySwitch2.Name = "uiFlowSecondarySwitch2"
        '
        'TableLayoutPanel11
        '
        resources.ApplyResources(Me.TableLayoutPanel11, "TableLayoutPanel11")
        Me.TableLayoutPanel11.Controls.Add(Me.uiW3_Sg1, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.uiConfigBit6_SG1, 0, 0)
        Me.TableLayoutPanel11.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        '
        'uiW3_Sg1
        '
        resources.ApplyResources(Me.uiW3_Sg1, "uiW3_Sg1")
        Me.uiW3_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiW3_Sg1.Name = "uiW3_Sg1"
        Me.uiW3_Sg1.ShowCaption = True
        Me.uiW3_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiW3_Sg1.TextBoxWidth = 120
        '
        'uiConfigBit6_SG1
        '
        resources.ApplyResources(Me.uiConfigBit6_SG1, "uiConfigBit6_SG1")
        Me.uiConfigBit6_SG1.Name = "uiConfigBit6_SG1"
        '
        'TableLayoutPanel12
        '
        resources.ApplyResources(Me.TableLayoutPanel12, "TableLayoutPanel12")
        Me.TableLayoutPanel12.Controls.Add(Me.uiZ4_Sg1, 0, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.uiZ3_Sg1, 0, 0)
        Me.TableLayoutPanel12.MinimumSize = New System.Drawing.Size(0, 125)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        '
        'uiZ4_Sg1
        '
        resources.ApplyResources(Me.uiZ4_Sg1, "uiZ4_Sg1")
        Me.uiZ4_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ4_Sg1.Name = "uiZ4_Sg1"
        Me.uiZ4_Sg1.ShowCaption = True
        Me.uiZ4_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ4_Sg1.TextBoxWidth = 120
        '
        'uiZ3_Sg1
        '
        resources.ApplyResources(Me.uiZ3_Sg1, "uiZ3_Sg1")
        Me.uiZ3_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiZ3_Sg1.Name = "uiZ3_Sg1"
        Me.uiZ3_Sg1.ShowCaption = True
        Me.uiZ3_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiZ3_Sg1.TextBoxWidth = 120
        '
        'uiLeadLagGrp1
        '
        resources.ApplyResources(Me.uiLeadLagGrp1, "uiLeadLagGrp1")
        Me.uiLeadLagGrp1.Controls.Add(Me.uiFlowSecondaryLeadLag)
        Me.uiLeadLagGrp1.MinimumSize = New System.Drawing.Size(400, 0)
        Me.uiLeadLagGrp1.Name = "uiLeadLagGrp1"
        Me.uiLeadLagGrp1.TabStop = False
        '
        'uiFlowSecondaryLeadLag
        '
        resources.ApplyResources(Me.uiFlowSecondaryLeadLag, "uiFlowSecondaryLeadLag")
        Me.uiFlowSecondaryLeadLag.Controls.Add(Me.TableLayoutPanel3)
        Me.uiFlowSecondaryLeadLag.Controls.Add(Me.TableLayoutPanel4)
        Me.uiFlowSecondaryLeadLag.Name = "uiFlowSecondaryLeadLag"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.uiFirstOrdGrp1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox4, 0, 1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'uiFirstOrdGrp1
        '
        resources.ApplyResources(Me.uiFirstOrdGrp1, "uiFirstOrdGrp1")
        Me.uiFirstOrdGrp1.Controls.Add(Me.uiFlowSecondaryLeadLagFirstOrder)
        Me.uiFirstOrdGrp1.Name = "uiFirstOrdGrp1"
        Me.uiFirstOrdGrp1.TabStop = False
        '
        'uiFlowSecondaryLeadLagFirstOrder
        '
        Me.uiFlowSecondaryLeadLagFirstOrder.Controls.Add(Me.uiT1_Sg1)
        Me.uiFlowSecondaryLeadLagFirstOrder.Controls.Add(Me.uiT2_Sg1)
        resources.ApplyResources(Me.uiFlowSecondaryLeadLagFirstOrder, "uiFlowSecondaryLeadLagFirstOrder")
        Me.uiFlowSecondaryLeadLagFirstOrder.Name = "uiFlowSecondaryLeadLagFirstOrder"
        '
        'uiT1_Sg1
        '
        resources.ApplyResources(Me.uiT1_Sg1, "uiT1_Sg1")
        Me.uiT1_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT1_Sg1.Name = "uiT1_Sg1"
        Me.uiT1_Sg1.ShowCaption = True
        Me.uiT1_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT1_Sg1.TextBoxWidth = 120
        '
        'uiT2_Sg1
        '
        resources.ApplyResources(Me.uiT2_Sg1, "uiT2_Sg1")
        Me.uiT2_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT2_Sg1.Name = "uiT2_Sg1"
        Me.uiT2_Sg1.ShowCaption = True
        Me.uiT2_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT2_Sg1.TextBoxWidth = 120
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.uiFlowSecondaryLeadLagThirdOrder)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'uiFlowSecondaryLeadLagThirdOrder
        '
        Me.uiFlowSecondaryLeadLagThirdOrder.Controls.Add(Me.uiConfigBit3_SG1)
        Me.uiFlowSecondaryLeadLagThirdOrder.Controls.Add(Me.uiTB_Sg1)
        Me.uiFlowSecondaryLeadLagThirdOrder.Controls.Add(Me.uiTC_Sg1)
        resources.ApplyResources(Me.uiFlowSecondaryLeadLagThirdOrder, "uiFlowSecondaryLeadLagThirdOrder")
        Me.uiFlowSecondaryLeadLagThirdOrder.Name = "uiFlowSecondaryLeadLagThirdOrder"
        '
        'uiConfigBit3_SG1
        '
        resources.ApplyResources(Me.uiConfigBit3_SG1, "uiConfigBit3_SG1")
        Me.uiConfigBit3_SG1.Name = "uiConfigBit3_SG1"
        '
        'uiTB_Sg1
        '
        resources.ApplyResources(Me.uiTB_Sg1, "uiTB_Sg1")
        Me.uiTB_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTB_Sg1.Name = "uiTB_Sg1"
        Me.uiTB_Sg1.ShowCaption = True
        Me.uiTB_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTB_Sg1.TextBoxWidth = 120
        '
        'uiTC_Sg1
        '
        resources.ApplyResources(Me.uiTC_Sg1, "uiTC_Sg1")
        Me.uiTC_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTC_Sg1.Name = "uiTC_Sg1"
        Me.uiTC_Sg1.ShowCaption = True
        Me.uiTC_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiTC_Sg1.TextBoxWidth = 120
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox5, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.uiFlowSecondaryLeadLagFourthOrder)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'uiFlowSecondaryLeadLagFourthOrder
        '
        Me.uiFlowSecondaryLeadLagFourthOrder.Controls.Add(Me.uiConfigBit7_SG1)
        Me.uiFlowSecondaryLeadLagFourthOrder.Controls.Add(Me.uiT10_Sg1)
        Me.uiFlowSecondaryLeadLagFourthOrder.Controls.Add(Me.uiT11_Sg1)
        resources.ApplyResources(Me.uiFlowSecondaryLeadLagFourthOrder, "uiFlowSecondaryLeadLagFourthOrder")
        Me.uiFlowSecondaryLeadLagFourthOrder.Name = "uiFlowSecondaryLeadLagFourthOrder"
        '
        'uiConfigBit7_SG1
        '
        resources.ApplyResources(Me.uiConfigBit7_SG1, "uiConfigBit7_SG1")
        Me.uiConfigBit7_SG1.Name = "uiConfigBit7_SG1"
        '
        'uiT10_Sg1
        '
        resources.ApplyResources(Me.uiT10_Sg1, "uiT10_Sg1")
        Me.uiT10_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT10_Sg1.Name = "uiT10_Sg1"
        Me.uiT10_Sg1.ShowCaption = True
        Me.uiT10_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT10_Sg1.TextBoxWidth = 120
        '
        'uiT11_Sg1
        '
        resources.ApplyResources(Me.uiT11_Sg1, "uiT11_Sg1")
        Me.uiT11_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT11_Sg1.Name = "uiT11_Sg1"
        Me.uiT11_Sg1.ShowCaption = True
        Me.uiT11_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT11_Sg1.TextBoxWidth = 120
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.uiFlowSecondaryLeadLagSecondOrder)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'uiFlowSecondaryLeadLagSecondOrder
        '
        Me.uiFlowSecondaryLeadLagSecondOrder.Controls.Add(Me.uiT3_Sg1)
        Me.uiFlowSecondaryLeadLagSecondOrder.Controls.Add(Me.uiT4_Sg1)
        resources.ApplyResources(Me.uiFlowSecondaryLeadLagSecondOrder, "uiFlowSecondaryLeadLagSecondOrder")
        Me.uiFlowSecondaryLeadLagSecondOrder.Name = "uiFlowSecondaryLeadLagSecondOrder"
        '
        'uiT3_Sg1
        '
        resources.ApplyResources(Me.uiT3_Sg1, "uiT3_Sg1")
        Me.uiT3_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT3_Sg1.Name = "uiT3_Sg1"
        Me.uiT3_Sg1.ShowCaption = True
        Me.uiT3_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT3_Sg1.TextBoxWidth = 120
        '
        'uiT4_Sg1
        '
        resources.ApplyResources(Me.uiT4_Sg1, "uiT4_Sg1")
        Me.uiT4_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT4_Sg1.Name = "uiT4_Sg1"
        Me.uiT4_Sg1.ShowCaption = True
        Me.uiT4_Sg1.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        Me.uiT4_Sg1.TextBoxWidth = 120
        '
        'PssFiltersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PssFiltersControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiGroup0Grp.ResumeLayout(False)
        Me.uiGroup0Grp.PerformLayout()
        Me.uiFlow0Grp0.ResumeLayout(False)
        Me.uiFlow0Grp0.PerformLayout()
        Me.uiTorsFltsGrp0.ResumeLayout(False)
        Me.uiTorsFltsGrp0.PerformLayout()
        Me.uiFlow0LowPassLt.ResumeLayout(False)
        Me.uiFlow0LowPassLt.PerformLayout()
        Me.uiOptPathGrp0.ResumeLayout(False)
        Me.uiOptPathGrp0.PerformLayout()
        Me.uiFlowPrimarySwitch1.ResumeLayout(False)
        Me.uiFlowPrimarySwitch1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uiFlowPrimarySwitch2.ResumeLayout(False)
        Me.uiFlowPrimarySwitch2.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.uiLeadLagGrp0.ResumeLayout(False)
        Me.uiFlow0LowPassRt.ResumeLayout(False)
        Me.uiFlow0LowPassRt.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.uiFirstOrdGrp0.ResumeLayout(False)
        Me.uiFlowRmpTrking0.ResumeLayout(False)
        Me.uiFlowRmpTrking0.PerformLayout()
        Me.uiThrdOrdGrp0.ResumeLayout(False)
        Me.uiFlow0ThrdOrdGrp0.ResumeLayout(False)
        Me.uiFlow0ThrdOrdGrp0.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.uiFrthOrdGrp0.ResumeLayout(False)
        Me.uiFlow0FrthOrdGrp0.ResumeLayout(False)
        Me.uiFlow0FrthOrdGrp0.PerformLayout()
        Me.uiSecOrdGrp0.ResumeLayout(False)
        Me.uiFlow0SecOrdGrp0.ResumeLayout(False)
        Me.uiFlow0SecOrdGrp0.PerformLayout()
        Me.uiGroup1Grp.ResumeLayout(False)
        Me.uiGroup1Grp.PerformLayout()
        Me.uiFlow1Grp1.ResumeLayout(False)
        Me.uiFlow1Grp1.PerformLayout()
        Me.uiTorsFltsGrp1.ResumeLayout(False)
        Me.uiTorsFltsGrp1.PerformLayout()
        Me.uiFlowSecondaryTorsional.ResumeLayout(False)
        Me.uiFlowSecondaryTorsional.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.uiFlowSecondarySwitch1.ResumeLayout(False)
        Me.uiFlowSecondarySwitch1.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.uiFlowSecondarySwitch2.ResumeLayout(False)
        Me.uiFlowSecondarySwitch2.PerformLayout()
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.TableLayoutPanel12.PerformLayout()
        Me.uiLeadLagGrp1.ResumeLayout(False)
        Me.uiLeadLagGrp1.PerformLayout()
        Me.uiFlowSecondaryLeadLag.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLag.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.uiFirstOrdGrp1.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagFirstOrder.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagFirstOrder.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagThirdOrder.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagThirdOrder.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagFourthOrder.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagFourthOrder.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagSecondOrder.ResumeLayout(False)
        Me.uiFlowSecondaryLeadLagSecondOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiGroup0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0Grp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTorsFltsGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0LowPassLt As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiOptPathGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowPrimarySwitch1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiW1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiConfigBit4_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiZ2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiZ1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowPrimarySwitch2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiW3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiConfigBit6_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiZ4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiZ3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiLeadLagGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0LowPassRt As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiFirstOrdGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowRmpTrking0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT1_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT2_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiThrdOrdGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0ThrdOrdGrp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit3_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTB_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTC_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiFrthOrdGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0FrthOrdGrp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit7_SG0 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiT10_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT11_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSecOrdGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0SecOrdGrp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT3_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT4_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiGroup1Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow1Grp1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTorsFltsGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryTorsional As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondarySwitch1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiW1_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiConfigBit4_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiZ2_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiZ1_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondarySwitch2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiW3_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiConfigBit6_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiZ4_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiZ3_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiLeadLagGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryLeadLag As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiFirstOrdGrp1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryLeadLagFirstOrder As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT1_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT2_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryLeadLagThirdOrder As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit3_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiTB_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTC_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryLeadLagFourthOrder As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiConfigBit7_SG1 As Basler.BESTCOMSPro.MainLibrary.EZCheckBoxBitMasked
    Friend WithEvents uiT10_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT11_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowSecondaryLeadLagSecondOrder As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiT3_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiT4_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic

End Class
