Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogonPasswordView
    Inherits BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogonPasswordView))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiPassword = New System.Windows.Forms.TextBox()
        Me.uiSetPassword = New System.Windows.Forms.Button()
        Me.uiClearPassword = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiPasswordVerify = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiLogon = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiPassword
        '
        resources.ApplyResources(Me.uiPassword, "uiPassword")
        Me.uiPassword.Name = "uiPassword"
        Me.uiPassword.UseSystemPasswordChar = True
        '
        'uiSetPassword
        '
        resources.ApplyResources(Me.uiSetPassword, "uiSetPassword")
        Me.uiSetPassword.Name = "uiSetPassword"
        Me.uiSetPassword.UseVisualStyleBackColor = True
        '
        'uiClearPassword
        '
        resources.ApplyResources(Me.uiClearPassword, "uiClearPassword")
        Me.uiClearPassword.Name = "uiClearPassword"
        Me.uiClearPassword.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.uiPasswordVerify)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.uiClearPassword)
        Me.GroupBox1.Controls.Add(Me.uiPassword)
        Me.GroupBox1.Controls.Add(Me.uiSetPassword)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiPasswordVerify
        '
        resources.ApplyResources(Me.uiPasswordVerify, "uiPasswordVerify")
        Me.uiPasswordVerify.Name = "uiPasswordVerify"
        Me.uiPasswordVerify.UseSystemPasswordChar = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiLogon
        '
        resources.ApplyResources(Me.uiLogon, "uiLogon")
        Me.uiLogon.Name = "uiLogon"
        Me.uiLogon.UseVisualStyleBackColor = True
        '
        'LogonPasswordView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiLogon)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "LogonPasswordView"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiPassword As System.Windows.Forms.TextBox
    Private WithEvents uiSetPassword As System.Windows.Forms.Button
    Private WithEvents uiClearPassword As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents uiPasswordVerify As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiLogon As System.Windows.Forms.Button
End Class
