<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DcExciterSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DcExciterSettings))
        Me.uiE2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiExciterConstantsGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiE1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSe1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSaturationCharGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiSe2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMainFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiExciterConstantsGroup.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiSaturationCharGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiMainFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiE2
        '
        resources.ApplyResources(Me.uiE2, "uiE2")
        Me.uiE2.BackColor = System.Drawing.SystemColors.Control
        Me.uiE2.Name = "uiE2"
        Me.uiE2.Prop_DataTypeFmt = Nothing
        Me.uiE2.ShowCaption = True
        Me.uiE2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiExciterConstantsGroup
        '
        resources.ApplyResources(Me.uiExciterConstantsGroup, "uiExciterConstantsGroup")
        Me.uiExciterConstantsGroup.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiExciterConstantsGroup.MaximumSize = New System.Drawing.Size(0, 145)
        Me.uiExciterConstantsGroup.MinimumSize = New System.Drawing.Size(0, 145)
        Me.uiExciterConstantsGroup.Name = "uiExciterConstantsGroup"
        Me.uiExciterConstantsGroup.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTe)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiKe)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiTe
        '
        resources.ApplyResources(Me.uiTe, "uiTe")
        Me.uiTe.BackColor = System.Drawing.SystemColors.Control
        Me.uiTe.Name = "uiTe"
        Me.uiTe.Prop_DataTypeFmt = Nothing
        Me.uiTe.ShowCaption = True
        Me.uiTe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiKe
        '
        resources.ApplyResources(Me.uiKe, "uiKe")
        Me.uiKe.BackColor = System.Drawing.SystemColors.Control
        Me.uiKe.Name = "uiKe"
        Me.uiKe.Prop_DataTypeFmt = Nothing
        Me.uiKe.ShowCaption = True
        Me.uiKe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiE1
        '
        resources.ApplyResources(Me.uiE1, "uiE1")
        Me.uiE1.BackColor = System.Drawing.SystemColors.Control
        Me.uiE1.Name = "uiE1"
        Me.uiE1.Prop_DataTypeFmt = Nothing
        Me.uiE1.ShowCaption = True
        Me.uiE1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiSe1
        '
        resources.ApplyResources(Me.uiSe1, "uiSe1")
        Me.uiSe1.BackColor = System.Drawing.SystemColors.Control
        Me.uiSe1.Name = "uiSe1"
        Me.uiSe1.Prop_DataTypeFmt = Nothing
        Me.uiSe1.ShowCaption = True
        Me.uiSe1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiSaturationCharGroup
        '
        resources.ApplyResources(Me.uiSaturationCharGroup, "uiSaturationCharGroup")
        Me.uiSaturationCharGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiSaturationCharGroup.MaximumSize = New System.Drawing.Size(0, 145)
        Me.uiSaturationCharGroup.MinimumSize = New System.Drawing.Size(0, 145)
        Me.uiSaturationCharGroup.Name = "uiSaturationCharGroup"
        Me.uiSaturationCharGroup.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiSe1)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiE1)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiSe2)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiE2)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiSe2
        '
        resources.ApplyResources(Me.uiSe2, "uiSe2")
        Me.uiSe2.BackColor = System.Drawing.SystemColors.Control
        Me.uiSe2.Name = "uiSe2"
        Me.uiSe2.Prop_DataTypeFmt = Nothing
        Me.uiSe2.ShowCaption = True
        Me.uiSe2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Decimal
        '
        'uiMainFlow
        '
        resources.ApplyResources(Me.uiMainFlow, "uiMainFlow")
        Me.uiMainFlow.Controls.Add(Me.uiExciterConstantsGroup)
        Me.uiMainFlow.Controls.Add(Me.uiSaturationCharGroup)
        Me.uiMainFlow.Name = "uiMainFlow"
        '
        'DcExciterSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiMainFlow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DcExciterSettings"
        Me.Controls.SetChildIndex(Me.uiMainFlow, 0)
        Me.uiExciterConstantsGroup.ResumeLayout(False)
        Me.uiExciterConstantsGroup.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiSaturationCharGroup.ResumeLayout(False)
        Me.uiSaturationCharGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiMainFlow.ResumeLayout(False)
        Me.uiMainFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiE2 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiExciterConstantsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiKe As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTe As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiE1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSe1 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSaturationCharGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiSe2 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiMainFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
End Class
