<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimulatedFaultsSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimulatedFaultsSettings))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFaultDelay = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFaultPulse = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVBus2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRe3 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiXt3 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFaultDelay)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFaultPulse)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiFaultDelay
        '
        resources.ApplyResources(Me.uiFaultDelay, "uiFaultDelay")
        Me.uiFaultDelay.BackColor = System.Drawing.SystemColors.Control
        Me.uiFaultDelay.Name = "uiFaultDelay"
        Me.uiFaultDelay.Prop_DataTypeFmt = Nothing
        Me.uiFaultDelay.ShowCaption = True
        Me.uiFaultDelay.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Numeric_Real
        Me.uiFaultDelay.TextBoxWidth = 80
        '
        'uiFaultPulse
        '
        resources.ApplyResources(Me.uiFaultPulse, "uiFaultPulse")
        Me.uiFaultPulse.BackColor = System.Drawing.SystemColors.Control
        Me.uiFaultPulse.Name = "uiFaultPulse"
        Me.uiFaultPulse.Prop_DataTypeFmt = Nothing
        Me.uiFaultPulse.ShowCaption = True
        Me.uiFaultPulse.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Numeric_Real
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
        Me.FlowLayoutPanel4.Controls.Add(Me.uiVBus2)
        Me.FlowLayoutPanel4.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiVBus2
        '
        resources.ApplyResources(Me.uiVBus2, "uiVBus2")
        Me.uiVBus2.BackColor = System.Drawing.SystemColors.Control
        Me.uiVBus2.Name = "uiVBus2"
        Me.uiVBus2.Prop_DataTypeFmt = Nothing
        Me.uiVBus2.ShowCaption = True
        Me.uiVBus2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Integer
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRe3)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiXt3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiRe3
        '
        resources.ApplyResources(Me.uiRe3, "uiRe3")
        Me.uiRe3.BackColor = System.Drawing.SystemColors.Control
        Me.uiRe3.Name = "uiRe3"
        Me.uiRe3.Prop_DataTypeFmt = Nothing
        Me.uiRe3.ShowCaption = True
        Me.uiRe3.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Integer
        '
        'uiXt3
        '
        resources.ApplyResources(Me.uiXt3, "uiXt3")
        Me.uiXt3.BackColor = System.Drawing.SystemColors.Control
        Me.uiXt3.Name = "uiXt3"
        Me.uiXt3.Prop_DataTypeFmt = Nothing
        Me.uiXt3.ShowCaption = True
        Me.uiXt3.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Integer
        '
        'SimulatedFaultsSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SimulatedFaultsSettings"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents GroupBox1 As GroupBox
    Private WithEvents uiFaultDelay As MainLibrary.EZTextBoxBasic
    Private WithEvents uiFaultPulse As MainLibrary.EZTextBoxBasic
    Private WithEvents GroupBox2 As GroupBox
    Private WithEvents uiVBus2 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiRe3 As MainLibrary.EZTextBoxBasic
    Private WithEvents uiXt3 As MainLibrary.EZTextBoxBasic
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
End Class
