<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsReportSetupControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsReportSetupControl))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiShowInputs = New System.Windows.Forms.CheckBox()
        Me.uiShowParameters = New System.Windows.Forms.CheckBox()
        Me.uiShowOutputUserDescr = New System.Windows.Forms.CheckBox()
        Me.uiFilterGroup = New System.Windows.Forms.GroupBox()
        Me.uiInvert = New System.Windows.Forms.Button()
        Me.uiBlockGroups = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.uiUncheckAll = New System.Windows.Forms.Button()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiCheckAll = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiFilterGroup.SuspendLayout()
        CType(Me.uiBlockGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiShowInputs)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiShowParameters)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiShowOutputUserDescr)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFilterGroup)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiShowInputs
        '
        resources.ApplyResources(Me.uiShowInputs, "uiShowInputs")
        Me.uiShowInputs.Name = "uiShowInputs"
        Me.uiShowInputs.UseVisualStyleBackColor = True
        '
        'uiShowParameters
        '
        resources.ApplyResources(Me.uiShowParameters, "uiShowParameters")
        Me.uiShowParameters.Name = "uiShowParameters"
        Me.uiShowParameters.UseVisualStyleBackColor = True
        '
        'uiShowOutputUserDescr
        '
        resources.ApplyResources(Me.uiShowOutputUserDescr, "uiShowOutputUserDescr")
        Me.FlowLayoutPanel1.SetFlowBreak(Me.uiShowOutputUserDescr, True)
        Me.uiShowOutputUserDescr.Name = "uiShowOutputUserDescr"
        Me.uiShowOutputUserDescr.UseVisualStyleBackColor = True
        '
        'uiFilterGroup
        '
        Me.uiFilterGroup.Controls.Add(Me.uiInvert)
        Me.uiFilterGroup.Controls.Add(Me.uiBlockGroups)
        Me.uiFilterGroup.Controls.Add(Me.uiUncheckAll)
        Me.uiFilterGroup.Controls.Add(Me.uiApply)
        Me.uiFilterGroup.Controls.Add(Me.uiCheckAll)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.uiFilterGroup, True)
        resources.ApplyResources(Me.uiFilterGroup, "uiFilterGroup")
        Me.uiFilterGroup.Name = "uiFilterGroup"
        Me.uiFilterGroup.TabStop = False
        '
        'uiInvert
        '
        resources.ApplyResources(Me.uiInvert, "uiInvert")
        Me.uiInvert.Name = "uiInvert"
        Me.uiInvert.UseVisualStyleBackColor = True
        '
        'uiBlockGroups
        '
        Me.uiBlockGroups.Appearance.BackColor = CType(resources.GetObject("uiBlockGroups.Appearance.BackColor"), System.Drawing.Color)
        Me.uiBlockGroups.Appearance.Options.UseBackColor = True
        Me.uiBlockGroups.CheckOnClick = True
        Me.uiBlockGroups.HotTrackItems = True
        Me.uiBlockGroups.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnHotTrackEx
        resources.ApplyResources(Me.uiBlockGroups, "uiBlockGroups")
        Me.uiBlockGroups.Name = "uiBlockGroups"
        '
        'uiUncheckAll
        '
        resources.ApplyResources(Me.uiUncheckAll, "uiUncheckAll")
        Me.uiUncheckAll.Name = "uiUncheckAll"
        Me.uiUncheckAll.UseVisualStyleBackColor = True
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'uiCheckAll
        '
        resources.ApplyResources(Me.uiCheckAll, "uiCheckAll")
        Me.uiCheckAll.Name = "uiCheckAll"
        Me.uiCheckAll.UseVisualStyleBackColor = True
        '
        'SettingsReportSetupControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "SettingsReportSetupControl"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiFilterGroup.ResumeLayout(False)
        CType(Me.uiBlockGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiShowInputs As System.Windows.Forms.CheckBox
    Private WithEvents uiShowParameters As System.Windows.Forms.CheckBox
    Private WithEvents uiShowOutputUserDescr As System.Windows.Forms.CheckBox
    Friend WithEvents uiInvert As System.Windows.Forms.Button
    Private WithEvents uiBlockGroups As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents uiUncheckAll As System.Windows.Forms.Button
    Private WithEvents uiApply As System.Windows.Forms.Button
    Friend WithEvents uiCheckAll As System.Windows.Forms.Button
    Private WithEvents uiFilterGroup As System.Windows.Forms.GroupBox

End Class
