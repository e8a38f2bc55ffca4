Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecuritySettingsView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SecuritySettingsView))
        Me.uiPasswordsGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConfirmPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPassword = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSetPassword = New System.Windows.Forms.Button()
        Me.uiPasswordLevels = New System.Windows.Forms.ListBox()
        Me.uiPasswordsGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiPasswordsGroup
        '
        resources.ApplyResources(Me.uiPasswordsGroup, "uiPasswordsGroup")
        Me.uiPasswordsGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiPasswordsGroup.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiPasswordsGroup.Controls.Add(Me.uiSetPassword)
        Me.uiPasswordsGroup.Controls.Add(Me.uiPasswordLevels)
        Me.uiPasswordsGroup.Name = "uiPasswordsGroup"
        Me.uiPasswordsGroup.TabStop = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConfirmPassword)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiConfirmPassword
        '
        resources.ApplyResources(Me.uiConfirmPassword, "uiConfirmPassword")
        Me.uiConfirmPassword.Name = "uiConfirmPassword"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiPassword)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiPassword
        '
        resources.ApplyResources(Me.uiPassword, "uiPassword")
        Me.uiPassword.Name = "uiPassword"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiSetPassword
        '
        resources.ApplyResources(Me.uiSetPassword, "uiSetPassword")
        Me.uiSetPassword.Name = "uiSetPassword"
        Me.uiSetPassword.UseVisualStyleBackColor = True
        '
        'uiPasswordLevels
        '
        Me.uiPasswordLevels.FormattingEnabled = True
        resources.ApplyResources(Me.uiPasswordLevels, "uiPasswordLevels")
        Me.uiPasswordLevels.Name = "uiPasswordLevels"
        '
        'SecuritySettingsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPasswordsGroup)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "SecuritySettingsView"
        Me.uiPasswordsGroup.ResumeLayout(False)
        Me.uiPasswordsGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiPasswordsGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiPasswordLevels As System.Windows.Forms.ListBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiConfirmPassword As System.Windows.Forms.TextBox
    Private WithEvents uiPassword As System.Windows.Forms.TextBox
    Private WithEvents uiSetPassword As System.Windows.Forms.Button
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
