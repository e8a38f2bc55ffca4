<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StaticExciterSettings
    Inherits BaseSimView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StaticExciterSettings))
        Me.uiKi = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiXl = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVbMax = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiKc = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel13 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMaxOutput = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMinOutput = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProportionalGain = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiIntegralGain = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiPhase = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiKg = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTblLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTblRight = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox6.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel13.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiTblLeft.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.uiTblRight.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiKi
        '
        resources.ApplyResources(Me.uiKi, "uiKi")
        Me.uiKi.BackColor = System.Drawing.SystemColors.Control
        Me.uiKi.Name = "uiKi"
        Me.uiKi.Prop_DataTypeFmt = Nothing
        Me.uiKi.ShowCaption = True
        Me.uiKi.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.FlowLayoutPanel12)
        Me.GroupBox6.MinimumSize = New System.Drawing.Size(205, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'FlowLayoutPanel12
        '
        resources.ApplyResources(Me.FlowLayoutPanel12, "FlowLayoutPanel12")
        Me.FlowLayoutPanel12.Controls.Add(Me.uiXl)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        '
        'uiXl
        '
        resources.ApplyResources(Me.uiXl, "uiXl")
        Me.uiXl.BackColor = System.Drawing.SystemColors.Control
        Me.uiXl.Name = "uiXl"
        Me.uiXl.Prop_DataTypeFmt = Nothing
        Me.uiXl.ShowCaption = True
        Me.uiXl.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.FlowLayoutPanel8)
        Me.GroupBox7.MinimumSize = New System.Drawing.Size(0, 80)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiVbMax)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiVbMax
        '
        resources.ApplyResources(Me.uiVbMax, "uiVbMax")
        Me.uiVbMax.BackColor = System.Drawing.SystemColors.Control
        Me.uiVbMax.Name = "uiVbMax"
        Me.uiVbMax.Prop_DataTypeFmt = Nothing
        Me.uiVbMax.ShowCaption = True
        Me.uiVbMax.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.FlowLayoutPanel10)
        Me.GroupBox4.MinimumSize = New System.Drawing.Size(205, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Controls.Add(Me.uiKc)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        '
        'uiKc
        '
        resources.ApplyResources(Me.uiKc, "uiKc")
        Me.uiKc.BackColor = System.Drawing.SystemColors.Control
        Me.uiKc.Name = "uiKc"
        Me.uiKc.Prop_DataTypeFmt = Nothing
        Me.uiKc.ShowCaption = True
        Me.uiKc.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel11)
        Me.GroupBox3.MinimumSize = New System.Drawing.Size(205, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'FlowLayoutPanel11
        '
        resources.ApplyResources(Me.FlowLayoutPanel11, "FlowLayoutPanel11")
        Me.FlowLayoutPanel11.Controls.Add(Me.uiKi)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel13)
        Me.GroupBox2.MinimumSize = New System.Drawing.Size(0, 135)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel13
        '
        resources.ApplyResources(Me.FlowLayoutPanel13, "FlowLayoutPanel13")
        Me.FlowLayoutPanel13.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel13.Controls.Add(Me.FlowLayoutPanel5)
        Me.FlowLayoutPanel13.Name = "FlowLayoutPanel13"
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMaxOutput)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMinOutput)
        Me.FlowLayoutPanel6.MinimumSize = New System.Drawing.Size(212, 0)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiMaxOutput
        '
        resources.ApplyResources(Me.uiMaxOutput, "uiMaxOutput")
        Me.uiMaxOutput.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxOutput.Name = "uiMaxOutput"
        Me.uiMaxOutput.Prop_DataTypeFmt = Nothing
        Me.uiMaxOutput.ShowCaption = True
        Me.uiMaxOutput.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'uiMinOutput
        '
        resources.ApplyResources(Me.uiMinOutput, "uiMinOutput")
        Me.uiMinOutput.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinOutput.Name = "uiMinOutput"
        Me.uiMinOutput.Prop_DataTypeFmt = Nothing
        Me.uiMinOutput.ShowCaption = True
        Me.uiMinOutput.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.uiProportionalGain)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiIntegralGain)
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiProportionalGain
        '
        resources.ApplyResources(Me.uiProportionalGain, "uiProportionalGain")
        Me.uiProportionalGain.BackColor = System.Drawing.SystemColors.Control
        Me.uiProportionalGain.Name = "uiProportionalGain"
        Me.uiProportionalGain.Prop_DataTypeFmt = Nothing
        Me.uiProportionalGain.ShowCaption = True
        Me.uiProportionalGain.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'uiIntegralGain
        '
        resources.ApplyResources(Me.uiIntegralGain, "uiIntegralGain")
        Me.uiIntegralGain.BackColor = System.Drawing.SystemColors.Control
        Me.uiIntegralGain.Name = "uiIntegralGain"
        Me.uiIntegralGain.Prop_DataTypeFmt = Nothing
        Me.uiIntegralGain.ShowCaption = True
        Me.uiIntegralGain.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'uiPhase
        '
        resources.ApplyResources(Me.uiPhase, "uiPhase")
        Me.uiPhase.BackColor = System.Drawing.SystemColors.Control
        Me.uiPhase.Name = "uiPhase"
        Me.uiPhase.Prop_DataTypeFmt = Nothing
        Me.uiPhase.ShowCaption = True
        Me.uiPhase.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'uiKp
        '
        resources.ApplyResources(Me.uiKp, "uiKp")
        Me.uiKp.BackColor = System.Drawing.SystemColors.Control
        Me.uiKp.Name = "uiKp"
        Me.uiKp.Prop_DataTypeFmt = Nothing
        Me.uiKp.ShowCaption = True
        Me.uiKp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel7)
        Me.GroupBox1.MinimumSize = New System.Drawing.Size(0, 135)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiKp)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiPhase)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.FlowLayoutPanel3)
        Me.GroupBox5.MinimumSize = New System.Drawing.Size(205, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiKg)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiKg
        '
        resources.ApplyResources(Me.uiKg, "uiKg")
        Me.uiKg.BackColor = System.Drawing.SystemColors.Control
        Me.uiKg.Name = "uiKg"
        Me.uiKg.Prop_DataTypeFmt = Nothing
        Me.uiKg.ShowCaption = True
        Me.uiKg.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.USEZEROTHROUGHNINES
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox5)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel4.Controls.Add(Me.GroupBox6)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiTblLeft
        '
        resources.ApplyResources(Me.uiTblLeft, "uiTblLeft")
        Me.uiTblLeft.Controls.Add(Me.GroupBox2, 0, 0)
        Me.uiTblLeft.Controls.Add(Me.FlowLayoutPanel9, 0, 1)
        Me.uiTblLeft.MaximumSize = New System.Drawing.Size(0, 345)
        Me.uiTblLeft.MinimumSize = New System.Drawing.Size(444, 345)
        Me.uiTblLeft.Name = "uiTblLeft"
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel9.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiTblRight
        '
        resources.ApplyResources(Me.uiTblRight, "uiTblRight")
        Me.uiTblRight.Controls.Add(Me.GroupBox7, 0, 1)
        Me.uiTblRight.Controls.Add(Me.GroupBox1, 0, 0)
        Me.uiTblRight.MaximumSize = New System.Drawing.Size(0, 345)
        Me.uiTblRight.MinimumSize = New System.Drawing.Size(138, 345)
        Me.uiTblRight.Name = "uiTblRight"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTblLeft)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTblRight)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'StaticExciterSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "StaticExciterSettings"
        Me.Controls.SetChildIndex(Me.FlowLayoutPanel1, 0)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel13.ResumeLayout(False)
        Me.FlowLayoutPanel13.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiTblLeft.ResumeLayout(False)
        Me.uiTblLeft.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.uiTblRight.ResumeLayout(False)
        Me.uiTblRight.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiKi As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents uiXl As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents uiVbMax As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents uiKc As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents uiMinOutput As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiMaxOutput As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiIntegralGain As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiProportionalGain As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiPhase As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents uiKg As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTblLeft As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTblRight As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel12 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel11 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel13 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
