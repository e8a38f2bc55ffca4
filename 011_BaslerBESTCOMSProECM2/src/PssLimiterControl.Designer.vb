Imports Basler.BESTCOMSPro.CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PssLimiterControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PssLimiterControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPriGrp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0Grp0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVMax_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiRmpLim = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLimitOff_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl4 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLimitOn_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMax_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTd_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl5 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiK5_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrate_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl6 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiT5_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK6_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSecGrp = New System.Windows.Forms.GroupBox()
        Me.uiFlowGrp1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOutputGrp0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl7 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVMin_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl8 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVMax_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl9 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLimitOff_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMin_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl10 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLimitOn_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMax_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLowPassRt0Grp = New System.Windows.Forms.GroupBox()
        Me.uiFlow0LowPassRt = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTd_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiStabGain = New System.Windows.Forms.GroupBox()
        Me.uiFlow0StabGain = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTbl11 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiK5_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrate_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTbl12 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiT5_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK6_Sg1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiPriGrp.SuspendLayout()
        Me.uiFlow0Grp0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiTbl1.SuspendLayout()
        Me.uiTbl2.SuspendLayout()
        Me.uiRmpLim.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiTbl3.SuspendLayout()
        Me.uiTbl4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiTbl5.SuspendLayout()
        Me.uiTbl6.SuspendLayout()
        Me.uiSecGrp.SuspendLayout()
        Me.uiFlowGrp1.SuspendLayout()
        Me.uiOutputGrp0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiTbl7.SuspendLayout()
        Me.uiTbl8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.uiTbl9.SuspendLayout()
        Me.uiTbl10.SuspendLayout()
        Me.uiLowPassRt0Grp.SuspendLayout()
        Me.uiFlow0LowPassRt.SuspendLayout()
        Me.uiStabGain.SuspendLayout()
        Me.uiFlow0StabGain.SuspendLayout()
        Me.uiTbl11.SuspendLayout()
        Me.uiTbl12.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiPriGrp)
        Me.uiFlowParamSets.Controls.Add(Me.uiSecGrp)
        Me.uiFlowParamSets.Name = "uiFlowParamSets"
        '
        'uiPriGrp
        '
        resources.ApplyResources(Me.uiPriGrp, "uiPriGrp")
        Me.uiPriGrp.Controls.Add(Me.uiFlow0Grp0)
        Me.uiPriGrp.Name = "uiPriGrp"
        Me.uiPriGrp.TabStop = False
        '
        'uiFlow0Grp0
        '
        resources.ApplyResources(Me.uiFlow0Grp0, "uiFlow0Grp0")
        Me.uiFlow0Grp0.Controls.Add(Me.GroupBox1)
        Me.uiFlow0Grp0.Controls.Add(Me.uiRmpLim)
        Me.uiFlow0Grp0.Controls.Add(Me.GroupBox2)
        Me.uiFlow0Grp0.Controls.Add(Me.GroupBox3)
        Me.uiFlow0Grp0.Name = "uiFlow0Grp0"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiTbl1)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiTbl2)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiTbl1
        '
        resources.ApplyResources(Me.uiTbl1, "uiTbl1")
        Me.uiTbl1.Controls.Add(Me.uiVMin_Sg0, 0, 0)
        Me.uiTbl1.Name = "uiTbl1"
        '
        'uiVMin_Sg0
        '
        resources.ApplyResources(Me.uiVMin_Sg0, "uiVMin_Sg0")
        Me.uiVMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMin_Sg0.Name = "uiVMin_Sg0"
        Me.uiVMin_Sg0.ShowCaption = True
        Me.uiVMin_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiVMin_Sg0.TextBoxWidth = 120
        '
        'uiTbl2
        '
        resources.ApplyResources(Me.uiTbl2, "uiTbl2")
        Me.uiTbl2.Controls.Add(Me.uiVMax_Sg0, 0, 0)
        Me.uiTbl2.Name = "uiTbl2"
        '
        'uiVMax_Sg0
        '
        resources.ApplyResources(Me.uiVMax_Sg0, "uiVMax_Sg0")
        Me.uiVMax_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMax_Sg0.Name = "uiVMax_Sg0"
        Me.uiVMax_Sg0.ShowCaption = True
        Me.uiVMax_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiVMax_Sg0.TextBoxWidth = 120
        '
        'uiRmpLim
        '
        resources.ApplyResources(Me.uiRmpLim, "uiRmpLim")
        Me.uiRmpLim.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiRmpLim.Name = "uiRmpLim"
        Me.uiRmpLim.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTbl3)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTbl4)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiTbl3
        '
        resources.ApplyResources(Me.uiTbl3, "uiTbl3")
        Me.uiTbl3.Controls.Add(Me.uiLimitOff_Sg0, 0, 1)
        Me.uiTbl3.Controls.Add(Me.uiMin_Sg0, 0, 0)
        Me.uiTbl3.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl3.Name = "uiTbl3"
        '
        'uiLimitOff_Sg0
        '
        resources.ApplyResources(Me.uiLimitOff_Sg0, "uiLimitOff_Sg0")
        Me.uiLimitOff_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOff_Sg0.Name = "uiLimitOff_Sg0"
        Me.uiLimitOff_Sg0.ShowCaption = True
        Me.uiLimitOff_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiLimitOff_Sg0.TextBoxWidth = 120
        '
        'uiMin_Sg0
        '
        resources.ApplyResources(Me.uiMin_Sg0, "uiMin_Sg0")
        Me.uiMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiMin_Sg0.Name = "uiMin_Sg0"
        Me.uiMin_Sg0.ShowCaption = True
        Me.uiMin_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiMin_Sg0.TextBoxWidth = 120
        '
        'uiTbl4
        '
        resources.ApplyResources(Me.uiTbl4, "uiTbl4")
        Me.uiTbl4.Controls.Add(Me.uiLimitOn_Sg0, 0, 1)
        Me.uiTbl4.Controls.Add(Me.uiMax_Sg0, 0, 0)
        Me.uiTbl4.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl4.Name = "uiTbl4"
        '
        'uiLimitOn_Sg0
        '
        resources.ApplyResources(Me.uiLimitOn_Sg0, "uiLimitOn_Sg0")
        Me.uiLimitOn_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOn_Sg0.Name = "uiLimitOn_Sg0"
        Me.uiLimitOn_Sg0.ShowCaption = True
        Me.uiLimitOn_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiLimitOn_Sg0.TextBoxWidth = 120
        '
        'uiMax_Sg0
        '
        resources.ApplyResources(Me.uiMax_Sg0, "uiMax_Sg0")
        Me.uiMax_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiMax_Sg0.Name = "uiMax_Sg0"
        Me.uiMax_Sg0.ShowCaption = True
        Me.uiMax_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiMax_Sg0.TextBoxWidth = 120
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiTd_Sg0)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiTd_Sg0
        '
        resources.ApplyResources(Me.uiTd_Sg0, "uiTd_Sg0")
        Me.uiTd_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTd_Sg0.Name = "uiTd_Sg0"
        Me.uiTd_Sg0.ShowCaption = True
        Me.uiTd_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiTd_Sg0.TextBoxWidth = 120
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiTbl5)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiTbl6)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiTbl5
        '
        resources.ApplyResources(Me.uiTbl5, "uiTbl5")
        Me.uiTbl5.Controls.Add(Me.uiK5_Sg0, 0, 1)
        Me.uiTbl5.Controls.Add(Me.uiGrate_Sg0, 0, 0)
        Me.uiTbl5.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl5.Name = "uiTbl5"
        '
        'uiK5_Sg0
        '
        resources.ApplyResources(Me.uiK5_Sg0, "uiK5_Sg0")
        Me.uiK5_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK5_Sg0.Name = "uiK5_Sg0"
        Me.uiK5_Sg0.ShowCaption = True
        Me.uiK5_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiK5_Sg0.TextBoxWidth = 120
        '
        'uiGrate_Sg0
        '
        resources.ApplyResources(Me.uiGrate_Sg0, "uiGrate_Sg0")
        Me.uiGrate_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiGrate_Sg0.Name = "uiGrate_Sg0"
        Me.uiGrate_Sg0.ShowCaption = True
        Me.uiGrate_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiGrate_Sg0.TextBoxWidth = 120
        '
        'uiTbl6
        '
        resources.ApplyResources(Me.uiTbl6, "uiTbl6")
        Me.uiTbl6.Controls.Add(Me.uiT5_Sg0, 0, 1)
        Me.uiTbl6.Controls.Add(Me.uiK6_Sg0, 0, 0)
        Me.uiTbl6.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl6.Name = "uiTbl6"
        '
        'uiT5_Sg0
        '
        resources.ApplyResources(Me.uiT5_Sg0, "uiT5_Sg0")
        Me.uiT5_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT5_Sg0.Name = "uiT5_Sg0"
        Me.uiT5_Sg0.ShowCaption = True
        Me.uiT5_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiT5_Sg0.TextBoxWidth = 120
        '
        'uiK6_Sg0
        '
        resources.ApplyResources(Me.uiK6_Sg0, "uiK6_Sg0")
        Me.uiK6_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK6_Sg0.Name = "uiK6_Sg0"
        Me.uiK6_Sg0.ShowCaption = True
        Me.uiK6_Sg0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiK6_Sg0.TextBoxWidth = 120
        '
        'uiSecGrp
        '
        resources.ApplyResources(Me.uiSecGrp, "uiSecGrp")
        Me.uiSecGrp.Controls.Add(Me.uiFlowGrp1)
        Me.uiSecGrp.Name = "uiSecGrp"
        Me.uiSecGrp.TabStop = False
        '
        'uiFlowGrp1
        '
        resources.ApplyResources(Me.uiFlowGrp1, "uiFlowGrp1")
        Me.uiFlowGrp1.Controls.Add(Me.uiOutputGrp0)
        Me.uiFlowGrp1.Controls.Add(Me.GroupBox5)
        Me.uiFlowGrp1.Controls.Add(Me.uiLowPassRt0Grp)
        Me.uiFlowGrp1.Controls.Add(Me.uiStabGain)
        Me.uiFlowGrp1.Name = "uiFlowGrp1"
        '
        'uiOutputGrp0
        '
        resources.ApplyResources(Me.uiOutputGrp0, "uiOutputGrp0")
        Me.uiOutputGrp0.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiOutputGrp0.Name = "uiOutputGrp0"
        Me.uiOutputGrp0.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTbl7)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTbl8)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiTbl7
        '
        resources.ApplyResources(Me.uiTbl7, "uiTbl7")
        Me.uiTbl7.Controls.Add(Me.uiVMin_Sg1, 0, 0)
        Me.uiTbl7.Name = "uiTbl7"
        '
        'uiVMin_Sg1
        '
        resources.ApplyResources(Me.uiVMin_Sg1, "uiVMin_Sg1")
        Me.uiVMin_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMin_Sg1.Name = "uiVMin_Sg1"
        Me.uiVMin_Sg1.ShowCaption = True
        Me.uiVMin_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiVMin_Sg1.TextBoxWidth = 120
        '
        'uiTbl8
        '
        resources.ApplyResources(Me.uiTbl8, "uiTbl8")
        Me.uiTbl8.Controls.Add(Me.uiVMax_Sg1, 0, 0)
        Me.uiTbl8.Name = "uiTbl8"
        '
        'uiVMax_Sg1
        '
        resources.ApplyResources(Me.uiVMax_Sg1, "uiVMax_Sg1")
        Me.uiVMax_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMax_Sg1.Name = "uiVMax_Sg1"
        Me.uiVMax_Sg1.ShowCaption = True
        Me.uiVMax_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiVMax_Sg1.TextBoxWidth = 120
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.FlowLayoutPanel7)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiTbl9)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiTbl10)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiTbl9
        '
        resources.ApplyResources(Me.uiTbl9, "uiTbl9")
        Me.uiTbl9.Controls.Add(Me.uiLimitOff_Sg1, 0, 1)
        Me.uiTbl9.Controls.Add(Me.uiMin_Sg1, 0, 0)
        Me.uiTbl9.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl9.Name = "uiTbl9"
        '
        'uiLimitOff_Sg1
        '
        resources.ApplyResources(Me.uiLimitOff_Sg1, "uiLimitOff_Sg1")
        Me.uiLimitOff_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOff_Sg1.Name = "uiLimitOff_Sg1"
        Me.uiLimitOff_Sg1.ShowCaption = True
        Me.uiLimitOff_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiLimitOff_Sg1.TextBoxWidth = 120
        '
        'uiMin_Sg1
        '
        resources.ApplyResources(Me.uiMin_Sg1, "uiMin_Sg1")
        Me.uiMin_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiMin_Sg1.Name = "uiMin_Sg1"
        Me.uiMin_Sg1.ShowCaption = True
        Me.uiMin_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiMin_Sg1.TextBoxWidth = 120
        '
        'uiTbl10
        '
        resources.ApplyResources(Me.uiTbl10, "uiTbl10")
        Me.uiTbl10.Controls.Add(Me.uiLimitOn_Sg1, 0, 1)
        Me.uiTbl10.Controls.Add(Me.uiMax_Sg1, 0, 0)
        Me.uiTbl10.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl10.Name = "uiTbl10"
        '
        'uiLimitOn_Sg1
        '
        resources.ApplyResources(Me.uiLimitOn_Sg1, "uiLimitOn_Sg1")
        Me.uiLimitOn_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOn_Sg1.Name = "uiLimitOn_Sg1"
        Me.uiLimitOn_Sg1.ShowCaption = True
        Me.uiLimitOn_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiLimitOn_Sg1.TextBoxWidth = 120
        '
        'uiMax_Sg1
        '
        resources.ApplyResources(Me.uiMax_Sg1, "uiMax_Sg1")
        Me.uiMax_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiMax_Sg1.Name = "uiMax_Sg1"
        Me.uiMax_Sg1.ShowCaption = True
        Me.uiMax_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiMax_Sg1.TextBoxWidth = 120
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
        Me.uiFlow0LowPassRt.Controls.Add(Me.uiTd_Sg1)
        Me.uiFlow0LowPassRt.Name = "uiFlow0LowPassRt"
        '
        'uiTd_Sg1
        '
        resources.ApplyResources(Me.uiTd_Sg1, "uiTd_Sg1")
        Me.uiTd_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTd_Sg1.Name = "uiTd_Sg1"
        Me.uiTd_Sg1.ShowCaption = True
        Me.uiTd_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiTd_Sg1.TextBoxWidth = 120
        '
        'uiStabGain
        '
        resources.ApplyResources(Me.uiStabGain, "uiStabGain")
        Me.uiStabGain.Controls.Add(Me.uiFlow0StabGain)
        Me.uiStabGain.Name = "uiStabGain"
        Me.uiStabGain.TabStop = False
        '
        'uiFlow0StabGain
        '
        resources.ApplyResources(Me.uiFlow0StabGain, "uiFlow0StabGain")
        Me.uiFlow0StabGain.Controls.Add(Me.uiTbl11)
        Me.uiFlow0StabGain.Controls.Add(Me.uiTbl12)
        Me.uiFlow0StabGain.Name = "uiFlow0StabGain"
        '
        'uiTbl11
        '
        resources.ApplyResources(Me.uiTbl11, "uiTbl11")
        Me.uiTbl11.Controls.Add(Me.uiK5_Sg1, 0, 1)
        Me.uiTbl11.Controls.Add(Me.uiGrate_Sg1, 0, 0)
        Me.uiTbl11.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl11.Name = "uiTbl11"
        '
        'uiK5_Sg1
        '
        resources.ApplyResources(Me.uiK5_Sg1, "uiK5_Sg1")
        Me.uiK5_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK5_Sg1.Name = "uiK5_Sg1"
        Me.uiK5_Sg1.ShowCaption = True
        Me.uiK5_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiK5_Sg1.TextBoxWidth = 120
        '
        'uiGrate_Sg1
        '
        resources.ApplyResources(Me.uiGrate_Sg1, "uiGrate_Sg1")
        Me.uiGrate_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiGrate_Sg1.Name = "uiGrate_Sg1"
        Me.uiGrate_Sg1.ShowCaption = True
        Me.uiGrate_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiGrate_Sg1.TextBoxWidth = 120
        '
        'uiTbl12
        '
        resources.ApplyResources(Me.uiTbl12, "uiTbl12")
        Me.uiTbl12.Controls.Add(Me.uiT5_Sg1, 0, 1)
        Me.uiTbl12.Controls.Add(Me.uiK6_Sg1, 0, 0)
        Me.uiTbl12.MinimumSize = New System.Drawing.Size(0, 115)
        Me.uiTbl12.Name = "uiTbl12"
        '
        'uiT5_Sg1
        '
        resources.ApplyResources(Me.uiT5_Sg1, "uiT5_Sg1")
        Me.uiT5_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiT5_Sg1.Name = "uiT5_Sg1"
        Me.uiT5_Sg1.ShowCaption = True
        Me.uiT5_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiT5_Sg1.TextBoxWidth = 120
        '
        'uiK6_Sg1
        '
        resources.ApplyResources(Me.uiK6_Sg1, "uiK6_Sg1")
        Me.uiK6_Sg1.BackColor = System.Drawing.SystemColors.Control
        Me.uiK6_Sg1.Name = "uiK6_Sg1"
        Me.uiK6_Sg1.ShowCaption = True
        Me.uiK6_Sg1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoublePrecision
        Me.uiK6_Sg1.TextBoxWidth = 120
        '
        'PssLimiterControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PssLimiterControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiPriGrp.ResumeLayout(False)
        Me.uiPriGrp.PerformLayout()
        Me.uiFlow0Grp0.ResumeLayout(False)
        Me.uiFlow0Grp0.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiTbl1.ResumeLayout(False)
        Me.uiTbl1.PerformLayout()
        Me.uiTbl2.ResumeLayout(False)
        Me.uiTbl2.PerformLayout()
        Me.uiRmpLim.ResumeLayout(False)
        Me.uiRmpLim.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiTbl3.ResumeLayout(False)
        Me.uiTbl3.PerformLayout()
        Me.uiTbl4.ResumeLayout(False)
        Me.uiTbl4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.uiTbl5.ResumeLayout(False)
        Me.uiTbl5.PerformLayout()
        Me.uiTbl6.ResumeLayout(False)
        Me.uiTbl6.PerformLayout()
        Me.uiSecGrp.ResumeLayout(False)
        Me.uiSecGrp.PerformLayout()
        Me.uiFlowGrp1.ResumeLayout(False)
        Me.uiFlowGrp1.PerformLayout()
        Me.uiOutputGrp0.ResumeLayout(False)
        Me.uiOutputGrp0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiTbl7.ResumeLayout(False)
        Me.uiTbl7.PerformLayout()
        Me.uiTbl8.ResumeLayout(False)
        Me.uiTbl8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.uiTbl9.ResumeLayout(False)
        Me.uiTbl9.PerformLayout()
        Me.uiTbl10.ResumeLayout(False)
        Me.uiTbl10.PerformLayout()
        Me.uiLowPassRt0Grp.ResumeLayout(False)
        Me.uiLowPassRt0Grp.PerformLayout()
        Me.uiFlow0LowPassRt.ResumeLayout(False)
        Me.uiFlow0LowPassRt.PerformLayout()
        Me.uiStabGain.ResumeLayout(False)
        Me.uiStabGain.PerformLayout()
        Me.uiFlow0StabGain.ResumeLayout(False)
        Me.uiFlow0StabGain.PerformLayout()
        Me.uiTbl11.ResumeLayout(False)
        Me.uiTbl11.PerformLayout()
        Me.uiTbl12.ResumeLayout(False)
        Me.uiTbl12.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiPriGrp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0Grp0 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiVMin_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiVMax_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiRmpLim As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiLimitOff_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMin_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiLimitOn_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMax_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTd_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiK5_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiGrate_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiT5_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiK6_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSecGrp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowGrp1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiOutputGrp0 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiVMin_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiVMax_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiLimitOff_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMin_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiLimitOn_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMax_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiLowPassRt0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0LowPassRt As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTd_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiStabGain As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlow0StabGain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTbl11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiK5_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiGrate_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTbl12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiT5_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiK6_Sg1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
