<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StepUpXformerView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StepUpXformerView))
        Me.uiTransformer = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiXformerBaseXt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlashVoltageGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFlashVoltage = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTransformer.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiFlashVoltageGroup.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTransformer
        '
        resources.ApplyResources(Me.uiTransformer, "uiTransformer")
        Me.uiTransformer.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiTransformer.MinimumSize = New System.Drawing.Size(215, 0)
        Me.uiTransformer.Name = "uiTransformer"
        Me.uiTransformer.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiXformerBaseXt)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiXformerBaseXt
        '
        resources.ApplyResources(Me.uiXformerBaseXt, "uiXformerBaseXt")
        Me.uiXformerBaseXt.BackColor = System.Drawing.SystemColors.Control
        Me.uiXformerBaseXt.Name = "uiXformerBaseXt"
        Me.uiXformerBaseXt.Prop_DataTypeFmt = Nothing
        Me.uiXformerBaseXt.ShowCaption = True
        Me.uiXformerBaseXt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.UnsignedNumeric
        '
        'uiFlashVoltageGroup
        '
        resources.ApplyResources(Me.uiFlashVoltageGroup, "uiFlashVoltageGroup")
        Me.uiFlashVoltageGroup.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiFlashVoltageGroup.MinimumSize = New System.Drawing.Size(215, 0)
        Me.uiFlashVoltageGroup.Name = "uiFlashVoltageGroup"
        Me.uiFlashVoltageGroup.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiFlashVoltage)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiFlashVoltage
        '
        resources.ApplyResources(Me.uiFlashVoltage, "uiFlashVoltage")
        Me.uiFlashVoltage.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlashVoltage.Name = "uiFlashVoltage"
        Me.uiFlashVoltage.Prop_DataTypeFmt = Nothing
        Me.uiFlashVoltage.ShowCaption = True
        Me.uiFlashVoltage.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.UnsignedNumeric
        '
        'StepUpXformerView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlashVoltageGroup)
        Me.Controls.Add(Me.uiTransformer)
        Me.Name = "StepUpXformerView"
        Me.Controls.SetChildIndex(Me.uiTransformer, 0)
        Me.Controls.SetChildIndex(Me.uiFlashVoltageGroup, 0)
        Me.uiTransformer.ResumeLayout(False)
        Me.uiTransformer.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiFlashVoltageGroup.ResumeLayout(False)
        Me.uiFlashVoltageGroup.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiTransformer As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiXformerBaseXt As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiFlashVoltageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFlashVoltage As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic

End Class
