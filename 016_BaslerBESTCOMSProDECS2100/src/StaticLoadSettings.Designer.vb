<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StaticLoadSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StaticLoadSettings))
        Me.uiActiveLoad = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiReactiveLoad = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiStaticLoadGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStaticLoadGroup.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiActiveLoad
        '
        resources.ApplyResources(Me.uiActiveLoad, "uiActiveLoad")
        Me.uiActiveLoad.BackColor = System.Drawing.SystemColors.Control
        Me.uiActiveLoad.MinimumSize = New System.Drawing.Size(150, 0)
        Me.uiActiveLoad.Name = "uiActiveLoad"
        Me.uiActiveLoad.Prop_DataTypeFmt = Nothing
        Me.uiActiveLoad.ShowCaption = True
        Me.uiActiveLoad.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiReactiveLoad
        '
        resources.ApplyResources(Me.uiReactiveLoad, "uiReactiveLoad")
        Me.uiReactiveLoad.BackColor = System.Drawing.SystemColors.Control
        Me.uiReactiveLoad.Name = "uiReactiveLoad"
        Me.uiReactiveLoad.Prop_DataTypeFmt = Nothing
        Me.uiReactiveLoad.ShowCaption = True
        Me.uiReactiveLoad.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        '
        'uiStaticLoadGroup
        '
        resources.ApplyResources(Me.uiStaticLoadGroup, "uiStaticLoadGroup")
        Me.uiStaticLoadGroup.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiStaticLoadGroup.Name = "uiStaticLoadGroup"
        Me.uiStaticLoadGroup.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiActiveLoad)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiReactiveLoad)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'StaticLoadSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiStaticLoadGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "StaticLoadSettings"
        Me.Controls.SetChildIndex(Me.uiStaticLoadGroup, 0)
        Me.uiStaticLoadGroup.ResumeLayout(False)
        Me.uiStaticLoadGroup.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiActiveLoad As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiReactiveLoad As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiStaticLoadGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
