<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AcExciterSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AcExciterSettings))
        Me.uiSaturationCharGroup = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiMaxVolt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiSe1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiE1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiMinVolt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiSe2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiE2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiKe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiKc = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiKd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiExciterConstantGroup = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiTe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
        Me.uiMainFlow = New System.Windows.Forms.FlowLayoutPanel
        Me.uiSaturationCharGroup.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiExciterConstantGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiMainFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSaturationCharGroup
        '
        resources.ApplyResources(Me.uiSaturationCharGroup, "uiSaturationCharGroup")
        Me.uiSaturationCharGroup.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiSaturationCharGroup.MaximumSize = New System.Drawing.Size(0, 245)
        Me.uiSaturationCharGroup.MinimumSize = New System.Drawing.Size(0, 245)
        Me.uiSaturationCharGroup.Name = "uiSaturationCharGroup"
        Me.uiSaturationCharGroup.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel5)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiMaxVolt)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiSe1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiE1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiMaxVolt
        '
        resources.ApplyResources(Me.uiMaxVolt, "uiMaxVolt")
        Me.uiMaxVolt.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxVolt.Name = "uiMaxVolt"
        Me.uiMaxVolt.Prop_DataTypeFmt = Nothing
        Me.uiMaxVolt.ShowCaption = True
        Me.uiMaxVolt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiSe1
        '
        resources.ApplyResources(Me.uiSe1, "uiSe1")
        Me.uiSe1.BackColor = System.Drawing.SystemColors.Control
        Me.uiSe1.Name = "uiSe1"
        Me.uiSe1.Prop_DataTypeFmt = Nothing
        Me.uiSe1.ShowCaption = True
        Me.uiSe1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiE1
        '
        resources.ApplyResources(Me.uiE1, "uiE1")
        Me.uiE1.BackColor = System.Drawing.SystemColors.Control
        Me.uiE1.Name = "uiE1"
        Me.uiE1.Prop_DataTypeFmt = Nothing
        Me.uiE1.ShowCaption = True
        Me.uiE1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiMinVolt)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiSe2)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiE2)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiMinVolt
        '
        resources.ApplyResources(Me.uiMinVolt, "uiMinVolt")
        Me.uiMinVolt.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinVolt.Name = "uiMinVolt"
        Me.uiMinVolt.Prop_DataTypeFmt = Nothing
        Me.uiMinVolt.ShowCaption = True
        Me.uiMinVolt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiSe2
        '
        resources.ApplyResources(Me.uiSe2, "uiSe2")
        Me.uiSe2.BackColor = System.Drawing.SystemColors.Control
        Me.uiSe2.Name = "uiSe2"
        Me.uiSe2.Prop_DataTypeFmt = Nothing
        Me.uiSe2.ShowCaption = True
        Me.uiSe2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiE2
        '
        resources.ApplyResources(Me.uiE2, "uiE2")
        Me.uiE2.BackColor = System.Drawing.SystemColors.Control
        Me.uiE2.Name = "uiE2"
        Me.uiE2.Prop_DataTypeFmt = Nothing
        Me.uiE2.ShowCaption = True
        Me.uiE2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiKe
        '
        resources.ApplyResources(Me.uiKe, "uiKe")
        Me.uiKe.BackColor = System.Drawing.SystemColors.Control
        Me.uiKe.Name = "uiKe"
        Me.uiKe.Prop_DataTypeFmt = Nothing
        Me.uiKe.ShowCaption = True
        Me.uiKe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiKc
        '
        resources.ApplyResources(Me.uiKc, "uiKc")
        Me.uiKc.BackColor = System.Drawing.SystemColors.Control
        Me.uiKc.Name = "uiKc"
        Me.uiKc.Prop_DataTypeFmt = Nothing
        Me.uiKc.ShowCaption = True
        Me.uiKc.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiKd
        '
        resources.ApplyResources(Me.uiKd, "uiKd")
        Me.uiKd.BackColor = System.Drawing.SystemColors.Control
        Me.uiKd.Name = "uiKd"
        Me.uiKd.Prop_DataTypeFmt = Nothing
        Me.uiKd.ShowCaption = True
        Me.uiKd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiExciterConstantGroup
        '
        resources.ApplyResources(Me.uiExciterConstantGroup, "uiExciterConstantGroup")
        Me.uiExciterConstantGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiExciterConstantGroup.MaximumSize = New System.Drawing.Size(0, 245)
        Me.uiExciterConstantGroup.MinimumSize = New System.Drawing.Size(0, 245)
        Me.uiExciterConstantGroup.Name = "uiExciterConstantGroup"
        Me.uiExciterConstantGroup.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTe)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiKe)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiKc)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiKd)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiTe
        '
        resources.ApplyResources(Me.uiTe, "uiTe")
        Me.uiTe.BackColor = System.Drawing.SystemColors.Control
        Me.uiTe.Name = "uiTe"
        Me.uiTe.Prop_DataTypeFmt = Nothing
        Me.uiTe.ShowCaption = True
        Me.uiTe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiMainFlow
        '
        resources.ApplyResources(Me.uiMainFlow, "uiMainFlow")
        Me.uiMainFlow.Controls.Add(Me.uiExciterConstantGroup)
        Me.uiMainFlow.Controls.Add(Me.uiSaturationCharGroup)
        Me.uiMainFlow.Name = "uiMainFlow"
        '
        'AcExciterSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiMainFlow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "AcExciterSettings"
        Me.Controls.SetChildIndex(Me.uiMainFlow, 0)
        Me.uiSaturationCharGroup.ResumeLayout(False)
        Me.uiSaturationCharGroup.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.uiExciterConstantGroup.ResumeLayout(False)
        Me.uiExciterConstantGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiMainFlow.ResumeLayout(False)
        Me.uiMainFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiSaturationCharGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiE2 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSe2 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiE1 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSe1 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMaxVolt As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiKe As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiKc As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiKd As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiExciterConstantGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiTe As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMinVolt As MainLibrary.EZTextBoxBasic
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiMainFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
End Class
