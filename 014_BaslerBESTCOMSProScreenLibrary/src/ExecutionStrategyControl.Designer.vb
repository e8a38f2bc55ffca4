<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExecutionStrategyControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExecutionStrategyControl))
        Me.uiExPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiExeVal1 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle1 = New System.Windows.Forms.TextBox()
        Me.uiExeVal3 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle3 = New System.Windows.Forms.TextBox()
        Me.uiExeVal16 = New System.Windows.Forms.TextBox()
        Me.uiExeVal15 = New System.Windows.Forms.TextBox()
        Me.uiExeVal14 = New System.Windows.Forms.TextBox()
        Me.uiExeVal13 = New System.Windows.Forms.TextBox()
        Me.uiExeVal12 = New System.Windows.Forms.TextBox()
        Me.uiExeVal11 = New System.Windows.Forms.TextBox()
        Me.uiExeVal10 = New System.Windows.Forms.TextBox()
        Me.uiExeVal9 = New System.Windows.Forms.TextBox()
        Me.uiExeVal8 = New System.Windows.Forms.TextBox()
        Me.uiExeVal7 = New System.Windows.Forms.TextBox()
        Me.uiExeVal6 = New System.Windows.Forms.TextBox()
        Me.uiExeVal5 = New System.Windows.Forms.TextBox()
        Me.uiExeVal4 = New System.Windows.Forms.TextBox()
        Me.uiExeVal2 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle16 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle15 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle14 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle13 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle12 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle11 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle10 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle9 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle8 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle7 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle6 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle5 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle4 = New System.Windows.Forms.TextBox()
        Me.uiExeTitle2 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiExecutionCycles = New System.Windows.Forms.ComboBox()
        Me.uiExPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiExPanel
        '
        Me.uiExPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uiExPanel.Controls.Add(Me.Panel1)
        Me.uiExPanel.Controls.Add(Me.Panel4)
        resources.ApplyResources(Me.uiExPanel, "uiExPanel")
        Me.uiExPanel.Name = "uiExPanel"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiExeVal1)
        Me.Panel1.Controls.Add(Me.uiExeTitle1)
        Me.Panel1.Controls.Add(Me.uiExeVal3)
        Me.Panel1.Controls.Add(Me.uiExeTitle3)
        Me.Panel1.Controls.Add(Me.uiExeVal16)
        Me.Panel1.Controls.Add(Me.uiExeVal15)
        Me.Panel1.Controls.Add(Me.uiExeVal14)
        Me.Panel1.Controls.Add(Me.uiExeVal13)
        Me.Panel1.Controls.Add(Me.uiExeVal12)
        Me.Panel1.Controls.Add(Me.uiExeVal11)
        Me.Panel1.Controls.Add(Me.uiExeVal10)
        Me.Panel1.Controls.Add(Me.uiExeVal9)
        Me.Panel1.Controls.Add(Me.uiExeVal8)
        Me.Panel1.Controls.Add(Me.uiExeVal7)
        Me.Panel1.Controls.Add(Me.uiExeVal6)
        Me.Panel1.Controls.Add(Me.uiExeVal5)
        Me.Panel1.Controls.Add(Me.uiExeVal4)
        Me.Panel1.Controls.Add(Me.uiExeVal2)
        Me.Panel1.Controls.Add(Me.uiExeTitle16)
        Me.Panel1.Controls.Add(Me.uiExeTitle15)
        Me.Panel1.Controls.Add(Me.uiExeTitle14)
        Me.Panel1.Controls.Add(Me.uiExeTitle13)
        Me.Panel1.Controls.Add(Me.uiExeTitle12)
        Me.Panel1.Controls.Add(Me.uiExeTitle11)
        Me.Panel1.Controls.Add(Me.uiExeTitle10)
        Me.Panel1.Controls.Add(Me.uiExeTitle9)
        Me.Panel1.Controls.Add(Me.uiExeTitle8)
        Me.Panel1.Controls.Add(Me.uiExeTitle7)
        Me.Panel1.Controls.Add(Me.uiExeTitle6)
        Me.Panel1.Controls.Add(Me.uiExeTitle5)
        Me.Panel1.Controls.Add(Me.uiExeTitle4)
        Me.Panel1.Controls.Add(Me.uiExeTitle2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'uiExeVal1
        '
        Me.uiExeVal1.BackColor = System.Drawing.Color.White
        Me.uiExeVal1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal1, "uiExeVal1")
        Me.uiExeVal1.Name = "uiExeVal1"
        Me.uiExeVal1.ReadOnly = True
        '
        'uiExeTitle1
        '
        Me.uiExeTitle1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle1, "uiExeTitle1")
        Me.uiExeTitle1.Name = "uiExeTitle1"
        Me.uiExeTitle1.ReadOnly = True
        Me.uiExeTitle1.TabStop = False
        '
        'uiExeVal3
        '
        Me.uiExeVal3.BackColor = System.Drawing.Color.White
        Me.uiExeVal3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal3, "uiExeVal3")
        Me.uiExeVal3.Name = "uiExeVal3"
        Me.uiExeVal3.ReadOnly = True
        '
        'uiExeTitle3
        '
        Me.uiExeTitle3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle3, "uiExeTitle3")
        Me.uiExeTitle3.Name = "uiExeTitle3"
        Me.uiExeTitle3.ReadOnly = True
        Me.uiExeTitle3.TabStop = False
        '
        'uiExeVal16
        '
        Me.uiExeVal16.BackColor = System.Drawing.Color.White
        Me.uiExeVal16.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal16, "uiExeVal16")
        Me.uiExeVal16.Name = "uiExeVal16"
        Me.uiExeVal16.ReadOnly = True
        '
        'uiExeVal15
        '
        Me.uiExeVal15.BackColor = System.Drawing.Color.White
        Me.uiExeVal15.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal15, "uiExeVal15")
        Me.uiExeVal15.Name = "uiExeVal15"
        Me.uiExeVal15.ReadOnly = True
        '
        'uiExeVal14
        '
        Me.uiExeVal14.BackColor = System.Drawing.Color.White
        Me.uiExeVal14.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal14, "uiExeVal14")
        Me.uiExeVal14.Name = "uiExeVal14"
        Me.uiExeVal14.ReadOnly = True
        '
        'uiExeVal13
        '
        Me.uiExeVal13.BackColor = System.Drawing.Color.White
        Me.uiExeVal13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal13, "uiExeVal13")
        Me.uiExeVal13.Name = "uiExeVal13"
        Me.uiExeVal13.ReadOnly = True
        '
        'uiExeVal12
        '
        Me.uiExeVal12.BackColor = System.Drawing.Color.White
        Me.uiExeVal12.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal12, "uiExeVal12")
        Me.uiExeVal12.Name = "uiExeVal12"
        Me.uiExeVal12.ReadOnly = True
        '
        'uiExeVal11
        '
        Me.uiExeVal11.BackColor = System.Drawing.Color.White
        Me.uiExeVal11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal11, "uiExeVal11")
        Me.uiExeVal11.Name = "uiExeVal11"
        Me.uiExeVal11.ReadOnly = True
        '
        'uiExeVal10
        '
        Me.uiExeVal10.BackColor = System.Drawing.Color.White
        Me.uiExeVal10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal10, "uiExeVal10")
        Me.uiExeVal10.Name = "uiExeVal10"
        Me.uiExeVal10.ReadOnly = True
        '
        'uiExeVal9
        '
        Me.uiExeVal9.BackColor = System.Drawing.Color.White
        Me.uiExeVal9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal9, "uiExeVal9")
        Me.uiExeVal9.Name = "uiExeVal9"
        Me.uiExeVal9.ReadOnly = True
        '
        'uiExeVal8
        '
        Me.uiExeVal8.BackColor = System.Drawing.Color.White
        Me.uiExeVal8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal8, "uiExeVal8")
        Me.uiExeVal8.Name = "uiExeVal8"
        Me.uiExeVal8.ReadOnly = True
        '
        'uiExeVal7
        '
        Me.uiExeVal7.BackColor = System.Drawing.Color.White
        Me.uiExeVal7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal7, "uiExeVal7")
        Me.uiExeVal7.Name = "uiExeVal7"
        Me.uiExeVal7.ReadOnly = True
        '
        'uiExeVal6
        '
        Me.uiExeVal6.BackColor = System.Drawing.Color.White
        Me.uiExeVal6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal6, "uiExeVal6")
        Me.uiExeVal6.Name = "uiExeVal6"
        Me.uiExeVal6.ReadOnly = True
        '
        'uiExeVal5
        '
        Me.uiExeVal5.BackColor = System.Drawing.Color.White
        Me.uiExeVal5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal5, "uiExeVal5")
        Me.uiExeVal5.Name = "uiExeVal5"
        Me.uiExeVal5.ReadOnly = True
        '
        'uiExeVal4
        '
        Me.uiExeVal4.BackColor = System.Drawing.Color.White
        Me.uiExeVal4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal4, "uiExeVal4")
        Me.uiExeVal4.Name = "uiExeVal4"
        Me.uiExeVal4.ReadOnly = True
        '
        'uiExeVal2
        '
        Me.uiExeVal2.BackColor = System.Drawing.Color.White
        Me.uiExeVal2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.uiExeVal2, "uiExeVal2")
        Me.uiExeVal2.Name = "uiExeVal2"
        Me.uiExeVal2.ReadOnly = True
        '
        'uiExeTitle16
        '
        Me.uiExeTitle16.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle16, "uiExeTitle16")
        Me.uiExeTitle16.Name = "uiExeTitle16"
        Me.uiExeTitle16.ReadOnly = True
        Me.uiExeTitle16.TabStop = False
        '
        'uiExeTitle15
        '
        Me.uiExeTitle15.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle15, "uiExeTitle15")
        Me.uiExeTitle15.Name = "uiExeTitle15"
        Me.uiExeTitle15.ReadOnly = True
        Me.uiExeTitle15.TabStop = False
        '
        'uiExeTitle14
        '
        Me.uiExeTitle14.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle14, "uiExeTitle14")
        Me.uiExeTitle14.Name = "uiExeTitle14"
        Me.uiExeTitle14.ReadOnly = True
        Me.uiExeTitle14.TabStop = False
        '
        'uiExeTitle13
        '
        Me.uiExeTitle13.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle13, "uiExeTitle13")
        Me.uiExeTitle13.Name = "uiExeTitle13"
        Me.uiExeTitle13.ReadOnly = True
        Me.uiExeTitle13.TabStop = False
        '
        'uiExeTitle12
        '
        Me.uiExeTitle12.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle12, "uiExeTitle12")
        Me.uiExeTitle12.Name = "uiExeTitle12"
        Me.uiExeTitle12.ReadOnly = True
        Me.uiExeTitle12.TabStop = False
        '
        'uiExeTitle11
        '
        Me.uiExeTitle11.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle11, "uiExeTitle11")
        Me.uiExeTitle11.Name = "uiExeTitle11"
        Me.uiExeTitle11.ReadOnly = True
        Me.uiExeTitle11.TabStop = False
        '
        'uiExeTitle10
        '
        Me.uiExeTitle10.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle10, "uiExeTitle10")
        Me.uiExeTitle10.Name = "uiExeTitle10"
        Me.uiExeTitle10.ReadOnly = True
        Me.uiExeTitle10.TabStop = False
        '
        'uiExeTitle9
        '
        Me.uiExeTitle9.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle9, "uiExeTitle9")
        Me.uiExeTitle9.Name = "uiExeTitle9"
        Me.uiExeTitle9.ReadOnly = True
        Me.uiExeTitle9.TabStop = False
        '
        'uiExeTitle8
        '
        Me.uiExeTitle8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle8, "uiExeTitle8")
        Me.uiExeTitle8.Name = "uiExeTitle8"
        Me.uiExeTitle8.ReadOnly = True
        Me.uiExeTitle8.TabStop = False
        '
        'uiExeTitle7
        '
        Me.uiExeTitle7.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle7, "uiExeTitle7")
        Me.uiExeTitle7.Name = "uiExeTitle7"
        Me.uiExeTitle7.ReadOnly = True
        Me.uiExeTitle7.TabStop = False
        '
        'uiExeTitle6
        '
        Me.uiExeTitle6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle6, "uiExeTitle6")
        Me.uiExeTitle6.Name = "uiExeTitle6"
        Me.uiExeTitle6.ReadOnly = True
        Me.uiExeTitle6.TabStop = False
        '
        'uiExeTitle5
        '
        Me.uiExeTitle5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle5, "uiExeTitle5")
        Me.uiExeTitle5.Name = "uiExeTitle5"
        Me.uiExeTitle5.ReadOnly = True
        Me.uiExeTitle5.TabStop = False
        '
        'uiExeTitle4
        '
        Me.uiExeTitle4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle4, "uiExeTitle4")
        Me.uiExeTitle4.Name = "uiExeTitle4"
        Me.uiExeTitle4.ReadOnly = True
        Me.uiExeTitle4.TabStop = False
        '
        'uiExeTitle2
        '
        Me.uiExeTitle2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiExeTitle2, "uiExeTitle2")
        Me.uiExeTitle2.Name = "uiExeTitle2"
        Me.uiExeTitle2.ReadOnly = True
        Me.uiExeTitle2.TabStop = False
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel4.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiExPanel.SetFlowBreak(Me.Panel4, True)
        Me.Panel4.Name = "Panel4"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiExecutionCycles)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiExecutionCycles
        '
        Me.uiExecutionCycles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiExecutionCycles.FormattingEnabled = True
        resources.ApplyResources(Me.uiExecutionCycles, "uiExecutionCycles")
        Me.uiExecutionCycles.Name = "uiExecutionCycles"
        '
        'ExecutionStrategyControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiExPanel)
        Me.Name = "ExecutionStrategyControl"
        Me.uiExPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiExPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents uiExecutionCycles As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiExeVal3 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle3 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal16 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal15 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal14 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal13 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal12 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal11 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal10 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal9 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal8 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal7 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal6 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal5 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal4 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal2 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle16 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle15 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle14 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle13 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle12 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle11 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle10 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle9 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle8 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle7 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle6 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle5 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle4 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle2 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeVal1 As System.Windows.Forms.TextBox
    Friend WithEvents uiExeTitle1 As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
