<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PSSLimiterControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PSSLimiterControl))
        Me.uiFlowParamSets = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGrpOutLim = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVMax_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiVMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrpRamp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMin_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLimitOff_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiMax_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiLimitOn_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrpLowPass = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTd_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiGrpStabilizerGain = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK5_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT5_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGrate_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK6_Sg0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlowParamSets.SuspendLayout()
        Me.uiGrpOutLim.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiGrpRamp.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiGrpLowPass.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiGrpStabilizerGain.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlowParamSets
        '
        resources.ApplyResources(Me.uiFlowParamSets, "uiFlowParamSets")
        Me.uiFlowParamSets.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowParamSets.Controls.Add(Me.uiGrpOutLim)
        Me.uiFlowParamSets.Controls.Add(Me.uiGrpRamp)
        Me.uiFlowParamSets.Controls.Add(Me.uiGrpLowPass)
        Me.uiFlowParamSets.Controls.Add(Me.uiGrpStabilizerGain)
        Me.uiFlowParamSets.Name = "uiFlowParamSets"
        '
        'uiGrpOutLim
        '
        resources.ApplyResources(Me.uiGrpOutLim, "uiGrpOutLim")
        Me.uiGrpOutLim.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiGrpOutLim.Name = "uiGrpOutLim"
        Me.uiGrpOutLim.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiVMax_Sg0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiVMin_Sg0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiVMax_Sg0
        '
        resources.ApplyResources(Me.uiVMax_Sg0, "uiVMax_Sg0")
        Me.uiVMax_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMax_Sg0.Name = "uiVMax_Sg0"
        Me.uiVMax_Sg0.ShowCaption = True
        Me.uiVMax_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiVMin_Sg0
        '
        resources.ApplyResources(Me.uiVMin_Sg0, "uiVMin_Sg0")
        Me.uiVMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiVMin_Sg0.Name = "uiVMin_Sg0"
        Me.uiVMin_Sg0.ShowCaption = True
        Me.uiVMin_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiGrpRamp
        '
        resources.ApplyResources(Me.uiGrpRamp, "uiGrpRamp")
        Me.uiGrpRamp.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiGrpRamp.Name = "uiGrpRamp"
        Me.uiGrpRamp.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiMin_Sg0)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiLimitOff_Sg0)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiMin_Sg0
        '
        resources.ApplyResources(Me.uiMin_Sg0, "uiMin_Sg0")
        Me.uiMin_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiMin_Sg0.Name = "uiMin_Sg0"
        Me.uiMin_Sg0.ShowCaption = True
        Me.uiMin_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiLimitOff_Sg0
        '
        resources.ApplyResources(Me.uiLimitOff_Sg0, "uiLimitOff_Sg0")
        Me.uiLimitOff_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOff_Sg0.Name = "uiLimitOff_Sg0"
        Me.uiLimitOff_Sg0.ShowCaption = True
        Me.uiLimitOff_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiMax_Sg0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLimitOn_Sg0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiMax_Sg0
        '
        resources.ApplyResources(Me.uiMax_Sg0, "uiMax_Sg0")
        Me.uiMax_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.FlowLayoutPanel1.SetFlowBreak(Me.uiMax_Sg0, True)
        Me.uiMax_Sg0.Name = "uiMax_Sg0"
        Me.uiMax_Sg0.ShowCaption = True
        Me.uiMax_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiLimitOn_Sg0
        '
        resources.ApplyResources(Me.uiLimitOn_Sg0, "uiLimitOn_Sg0")
        Me.uiLimitOn_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimitOn_Sg0.Name = "uiLimitOn_Sg0"
        Me.uiLimitOn_Sg0.ShowCaption = True
        Me.uiLimitOn_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiGrpLowPass
        '
        resources.ApplyResources(Me.uiGrpLowPass, "uiGrpLowPass")
        Me.uiGrpLowPass.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiGrpLowPass.Name = "uiGrpLowPass"
        Me.uiGrpLowPass.TabStop = False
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
        Me.uiTd_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiGrpStabilizerGain
        '
        resources.ApplyResources(Me.uiGrpStabilizerGain, "uiGrpStabilizerGain")
        Me.uiGrpStabilizerGain.Controls.Add(Me.FlowLayoutPanel5)
        Me.uiGrpStabilizerGain.Name = "uiGrpStabilizerGain"
        Me.uiGrpStabilizerGain.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel8)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel7)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiK5_Sg0)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiT5_Sg0)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiK5_Sg0
        '
        resources.ApplyResources(Me.uiK5_Sg0, "uiK5_Sg0")
        Me.uiK5_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK5_Sg0.Name = "uiK5_Sg0"
        Me.uiK5_Sg0.ShowCaption = True
        Me.uiK5_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiT5_Sg0
        '
        resources.ApplyResources(Me.uiT5_Sg0, "uiT5_Sg0")
        Me.uiT5_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiT5_Sg0.Name = "uiT5_Sg0"
        Me.uiT5_Sg0.ShowCaption = True
        Me.uiT5_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiGrate_Sg0)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiK6_Sg0)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiGrate_Sg0
        '
        resources.ApplyResources(Me.uiGrate_Sg0, "uiGrate_Sg0")
        Me.uiGrate_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiGrate_Sg0.Name = "uiGrate_Sg0"
        Me.uiGrate_Sg0.ShowCaption = True
        Me.uiGrate_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'uiK6_Sg0
        '
        resources.ApplyResources(Me.uiK6_Sg0, "uiK6_Sg0")
        Me.uiK6_Sg0.BackColor = System.Drawing.SystemColors.Control
        Me.uiK6_Sg0.Name = "uiK6_Sg0"
        Me.uiK6_Sg0.ShowCaption = True
        Me.uiK6_Sg0.TextBoxDataType = CType(-1, Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum)
        '
        'PSSLimiterControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowParamSets)
        Me.Name = "PSSLimiterControl"
        Me.uiFlowParamSets.ResumeLayout(False)
        Me.uiFlowParamSets.PerformLayout()
        Me.uiGrpOutLim.ResumeLayout(False)
        Me.uiGrpOutLim.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiGrpRamp.ResumeLayout(False)
        Me.uiGrpRamp.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiGrpLowPass.ResumeLayout(False)
        Me.uiGrpLowPass.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiGrpStabilizerGain.ResumeLayout(False)
        Me.uiGrpStabilizerGain.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiFlowParamSets As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiGrpOutLim As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiVMax_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiVMin_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiGrpRamp As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiMin_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiLimitOff_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiMax_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiLimitOn_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiGrpLowPass As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTd_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiGrpStabilizerGain As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiK5_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT5_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiGrate_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiK6_Sg0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
