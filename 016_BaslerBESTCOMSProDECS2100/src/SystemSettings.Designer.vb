<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemSettings
    Inherits Basler.BESTCOMSPro.DECS_2100.BaseSimView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemSettings))
        Me.uiExciterConstantGroup = New System.Windows.Forms.GroupBox()
        Me.uiFlowSpeed = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPP1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiApplyPP1 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMinSpeed = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMaxSpeed = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSlewRate = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTransmissionLineGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGrpLine1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRe1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiXT1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrpLine2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRE2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiXT2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiActiveLine = New Basler.BESTCOMSPro.MainLibrary.EZRadioButtonGroup()
        Me.uiVoltageGrp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVBus1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiExciterConstantGroup.SuspendLayout()
        Me.uiFlowSpeed.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.uiTransmissionLineGroup.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiGrpLine1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiGrpLine2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiVoltageGrp.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiExciterConstantGroup
        '
        resources.ApplyResources(Me.uiExciterConstantGroup, "uiExciterConstantGroup")
        Me.uiExciterConstantGroup.Controls.Add(Me.uiFlowSpeed)
        Me.uiExciterConstantGroup.MinimumSize = New System.Drawing.Size(400, 0)
        Me.uiExciterConstantGroup.Name = "uiExciterConstantGroup"
        Me.uiExciterConstantGroup.TabStop = False
        '
        'uiFlowSpeed
        '
        resources.ApplyResources(Me.uiFlowSpeed, "uiFlowSpeed")
        Me.uiFlowSpeed.Controls.Add(Me.FlowLayoutPanel5)
        Me.uiFlowSpeed.Controls.Add(Me.FlowLayoutPanel6)
        Me.uiFlowSpeed.Name = "uiFlowSpeed"
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiPP1)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiApplyPP1)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiPP1
        '
        resources.ApplyResources(Me.uiPP1, "uiPP1")
        Me.uiPP1.BackColor = System.Drawing.SystemColors.Control
        Me.uiPP1.MinimumSize = New System.Drawing.Size(112, 0)
        Me.uiPP1.Name = "uiPP1"
        Me.uiPP1.Prop_DataTypeFmt = Nothing
        Me.uiPP1.ShowCaption = True
        Me.uiPP1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiApplyPP1
        '
        resources.ApplyResources(Me.uiApplyPP1, "uiApplyPP1")
        Me.uiApplyPP1.Image = Nothing
        Me.uiApplyPP1.Name = "uiApplyPP1"
        Me.uiApplyPP1.Prop_DataTypeFmt = Nothing
        Me.uiApplyPP1.SizeToContents = True
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMinSpeed)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMaxSpeed)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiSlewRate)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiMinSpeed
        '
        resources.ApplyResources(Me.uiMinSpeed, "uiMinSpeed")
        Me.uiMinSpeed.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinSpeed.Name = "uiMinSpeed"
        Me.uiMinSpeed.Prop_DataTypeFmt = Nothing
        Me.uiMinSpeed.ShowCaption = True
        Me.uiMinSpeed.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiMaxSpeed
        '
        resources.ApplyResources(Me.uiMaxSpeed, "uiMaxSpeed")
        Me.uiMaxSpeed.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxSpeed.Name = "uiMaxSpeed"
        Me.uiMaxSpeed.Prop_DataTypeFmt = Nothing
        Me.uiMaxSpeed.ShowCaption = True
        Me.uiMaxSpeed.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiSlewRate
        '
        resources.ApplyResources(Me.uiSlewRate, "uiSlewRate")
        Me.uiSlewRate.BackColor = System.Drawing.SystemColors.Control
        Me.uiSlewRate.Name = "uiSlewRate"
        Me.uiSlewRate.Prop_DataTypeFmt = Nothing
        Me.uiSlewRate.ShowCaption = True
        Me.uiSlewRate.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiTransmissionLineGroup
        '
        Me.uiTransmissionLineGroup.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiTransmissionLineGroup.Controls.Add(Me.uiActiveLine)
        resources.ApplyResources(Me.uiTransmissionLineGroup, "uiTransmissionLineGroup")
        Me.uiTransmissionLineGroup.Name = "uiTransmissionLineGroup"
        Me.uiTransmissionLineGroup.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiGrpLine1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiGrpLine2)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiGrpLine1
        '
        resources.ApplyResources(Me.uiGrpLine1, "uiGrpLine1")
        Me.uiGrpLine1.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiGrpLine1.MinimumSize = New System.Drawing.Size(190, 0)
        Me.uiGrpLine1.Name = "uiGrpLine1"
        Me.uiGrpLine1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiRe1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiXT1)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiRe1
        '
        resources.ApplyResources(Me.uiRe1, "uiRe1")
        Me.uiRe1.BackColor = System.Drawing.SystemColors.Control
        Me.uiRe1.Name = "uiRe1"
        Me.uiRe1.Prop_DataTypeFmt = Nothing
        Me.uiRe1.ShowCaption = True
        Me.uiRe1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiXT1
        '
        resources.ApplyResources(Me.uiXT1, "uiXT1")
        Me.uiXT1.BackColor = System.Drawing.SystemColors.Control
        Me.uiXT1.Name = "uiXT1"
        Me.uiXT1.Prop_DataTypeFmt = Nothing
        Me.uiXT1.ShowCaption = True
        Me.uiXT1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiGrpLine2
        '
        resources.ApplyResources(Me.uiGrpLine2, "uiGrpLine2")
        Me.uiGrpLine2.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiGrpLine2.MinimumSize = New System.Drawing.Size(190, 0)
        Me.uiGrpLine2.Name = "uiGrpLine2"
        Me.uiGrpLine2.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRE2)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiXT2)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiRE2
        '
        resources.ApplyResources(Me.uiRE2, "uiRE2")
        Me.uiRE2.BackColor = System.Drawing.SystemColors.Control
        Me.uiRE2.Name = "uiRE2"
        Me.uiRE2.Prop_DataTypeFmt = Nothing
        Me.uiRE2.ShowCaption = True
        Me.uiRE2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiXT2
        '
        resources.ApplyResources(Me.uiXT2, "uiXT2")
        Me.uiXT2.BackColor = System.Drawing.SystemColors.Control
        Me.uiXT2.Name = "uiXT2"
        Me.uiXT2.Prop_DataTypeFmt = Nothing
        Me.uiXT2.ShowCaption = True
        Me.uiXT2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'uiActiveLine
        '
        resources.ApplyResources(Me.uiActiveLine, "uiActiveLine")
        Me.uiActiveLine.CustomValidator = Nothing
        Me.uiActiveLine.DXCanSave = True
        Me.uiActiveLine.Name = "uiActiveLine"
        '
        'uiVoltageGrp
        '
        resources.ApplyResources(Me.uiVoltageGrp, "uiVoltageGrp")
        Me.uiVoltageGrp.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiVoltageGrp.Name = "uiVoltageGrp"
        Me.uiVoltageGrp.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiVBus1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiVBus1
        '
        resources.ApplyResources(Me.uiVBus1, "uiVBus1")
        Me.uiVBus1.BackColor = System.Drawing.SystemColors.Control
        Me.uiVBus1.Name = "uiVBus1"
        Me.uiVBus1.Prop_DataTypeFmt = Nothing
        Me.uiVBus1.ShowCaption = True
        Me.uiVBus1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FP
        '
        'SystemSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiVoltageGrp)
        Me.Controls.Add(Me.uiTransmissionLineGroup)
        Me.Controls.Add(Me.uiExciterConstantGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SystemSettings"
        Me.Controls.SetChildIndex(Me.uiExciterConstantGroup, 0)
        Me.Controls.SetChildIndex(Me.uiTransmissionLineGroup, 0)
        Me.Controls.SetChildIndex(Me.uiVoltageGrp, 0)
        Me.uiExciterConstantGroup.ResumeLayout(False)
        Me.uiExciterConstantGroup.PerformLayout()
        Me.uiFlowSpeed.ResumeLayout(False)
        Me.uiFlowSpeed.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.uiTransmissionLineGroup.ResumeLayout(False)
        Me.uiTransmissionLineGroup.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiGrpLine1.ResumeLayout(False)
        Me.uiGrpLine1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiGrpLine2.ResumeLayout(False)
        Me.uiGrpLine2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiVoltageGrp.ResumeLayout(False)
        Me.uiVoltageGrp.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiExciterConstantGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiMinSpeed As MainLibrary.EZTextBoxBasic
    Private WithEvents uiPP1 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiMaxSpeed As MainLibrary.EZTextBoxBasic
    Private WithEvents uiSlewRate As MainLibrary.EZTextBoxBasic
    Private WithEvents uiApplyPP1 As MainLibrary.EZButtonClick
    Friend WithEvents uiFlowSpeed As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTransmissionLineGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiGrpLine1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRe1 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiXT1 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiGrpLine2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRE2 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiXT2 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiActiveLine As MainLibrary.EZRadioButtonGroup
    Private WithEvents uiVoltageGrp As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiVBus1 As MainLibrary.EZTextBoxBasic
End Class
