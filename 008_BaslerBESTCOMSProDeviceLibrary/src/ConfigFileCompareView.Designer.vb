<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigFileCompareView
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigFileCompareView))
        Me.uiLeftOpen = New System.Windows.Forms.Button()
        Me.uiRightOpen = New System.Windows.Forms.Button()
        Me.uiRightSourceGroupBox = New System.Windows.Forms.GroupBox()
        Me.uiRightSourceSelect = New DevExpress.XtraEditors.RadioGroup()
        Me.uiLeftSourceGroupBox = New System.Windows.Forms.GroupBox()
        Me.uiLeftSourceSelect = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiLeftDownloadGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiLeftSelect = New System.Windows.Forms.Button()
        Me.uiLeftSource = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiRightDownloadGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiRightSelect = New System.Windows.Forms.Button()
        Me.uiRightSource = New System.Windows.Forms.TextBox()
        Me.uiCompare = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiRightSourceGroupBox.SuspendLayout()
        CType(Me.uiRightSourceSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiLeftSourceGroupBox.SuspendLayout()
        CType(Me.uiLeftSourceSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.uiLeftDownloadGroup.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.uiRightDownloadGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiLeftOpen
        '
        resources.ApplyResources(Me.uiLeftOpen, "uiLeftOpen")
        Me.uiLeftOpen.Name = "uiLeftOpen"
        '
        'uiRightOpen
        '
        resources.ApplyResources(Me.uiRightOpen, "uiRightOpen")
        Me.uiRightOpen.Name = "uiRightOpen"
        '
        'uiRightSourceGroupBox
        '
        resources.ApplyResources(Me.uiRightSourceGroupBox, "uiRightSourceGroupBox")
        Me.uiRightSourceGroupBox.Controls.Add(Me.uiRightSourceSelect)
        Me.uiRightSourceGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiRightSourceGroupBox.Name = "uiRightSourceGroupBox"
        Me.uiRightSourceGroupBox.TabStop = False
        '
        'uiRightSourceSelect
        '
        resources.ApplyResources(Me.uiRightSourceSelect, "uiRightSourceSelect")
        Me.uiRightSourceSelect.Name = "uiRightSourceSelect"
        Me.uiRightSourceSelect.Properties.Appearance.BackColor = CType(resources.GetObject("uiRightSourceSelect.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiRightSourceSelect.Properties.Appearance.Options.UseBackColor = True
        Me.uiRightSourceSelect.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiRightSourceSelect.Properties.Items"), Object), resources.GetString("uiRightSourceSelect.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiRightSourceSelect.Properties.Items2"), Object), resources.GetString("uiRightSourceSelect.Properties.Items3"))})
        '
        'uiLeftSourceGroupBox
        '
        resources.ApplyResources(Me.uiLeftSourceGroupBox, "uiLeftSourceGroupBox")
        Me.uiLeftSourceGroupBox.Controls.Add(Me.uiLeftSourceSelect)
        Me.uiLeftSourceGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLeftSourceGroupBox.Name = "uiLeftSourceGroupBox"
        Me.uiLeftSourceGroupBox.TabStop = False
        '
        'uiLeftSourceSelect
        '
        resources.ApplyResources(Me.uiLeftSourceSelect, "uiLeftSourceSelect")
        Me.uiLeftSourceSelect.Name = "uiLeftSourceSelect"
        Me.uiLeftSourceSelect.Properties.Appearance.BackColor = CType(resources.GetObject("uiLeftSourceSelect.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiLeftSourceSelect.Properties.Appearance.Options.UseBackColor = True
        Me.uiLeftSourceSelect.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiLeftSourceSelect.Properties.Items"), Object), resources.GetString("uiLeftSourceSelect.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiLeftSourceSelect.Properties.Items2"), Object), resources.GetString("uiLeftSourceSelect.Properties.Items3"))})
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.uiLeftDownloadGroup)
        Me.GroupBox1.Controls.Add(Me.uiLeftOpen)
        Me.GroupBox1.Controls.Add(Me.uiLeftSource)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiLeftDownloadGroup
        '
        resources.ApplyResources(Me.uiLeftDownloadGroup, "uiLeftDownloadGroup")
        Me.uiLeftDownloadGroup.Controls.Add(Me.Label1)
        Me.uiLeftDownloadGroup.Controls.Add(Me.uiLeftSelect)
        Me.uiLeftDownloadGroup.Name = "uiLeftDownloadGroup"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiLeftSelect
        '
        resources.ApplyResources(Me.uiLeftSelect, "uiLeftSelect")
        Me.uiLeftSelect.Name = "uiLeftSelect"
        Me.uiLeftSelect.UseVisualStyleBackColor = True
        '
        'uiLeftSource
        '
        resources.ApplyResources(Me.uiLeftSource, "uiLeftSource")
        Me.uiLeftSource.Name = "uiLeftSource"
        Me.uiLeftSource.ReadOnly = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.uiRightDownloadGroup)
        Me.GroupBox2.Controls.Add(Me.uiRightOpen)
        Me.GroupBox2.Controls.Add(Me.uiRightSource)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'uiRightDownloadGroup
        '
        resources.ApplyResources(Me.uiRightDownloadGroup, "uiRightDownloadGroup")
        Me.uiRightDownloadGroup.Controls.Add(Me.Label2)
        Me.uiRightDownloadGroup.Controls.Add(Me.uiRightSelect)
        Me.uiRightDownloadGroup.Name = "uiRightDownloadGroup"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiRightSelect
        '
        resources.ApplyResources(Me.uiRightSelect, "uiRightSelect")
        Me.uiRightSelect.Name = "uiRightSelect"
        Me.uiRightSelect.UseVisualStyleBackColor = True
        '
        'uiRightSource
        '
        resources.ApplyResources(Me.uiRightSource, "uiRightSource")
        Me.uiRightSource.Name = "uiRightSource"
        Me.uiRightSource.ReadOnly = True
        '
        'uiCompare
        '
        resources.ApplyResources(Me.uiCompare, "uiCompare")
        Me.uiCompare.Name = "uiCompare"
        Me.uiCompare.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'ConfigFileCompareView
        '
        Me.AcceptButton = Me.uiCompare
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.uiClose
        Me.ControlBox = False
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiCompare)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiRightSourceGroupBox)
        Me.Controls.Add(Me.uiLeftSourceGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ConfigFileCompareView"
        Me.uiRightSourceGroupBox.ResumeLayout(False)
        CType(Me.uiRightSourceSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiLeftSourceGroupBox.ResumeLayout(False)
        CType(Me.uiLeftSourceSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uiLeftDownloadGroup.ResumeLayout(False)
        Me.uiLeftDownloadGroup.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.uiRightDownloadGroup.ResumeLayout(False)
        Me.uiRightDownloadGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiLeftOpen As System.Windows.Forms.Button
    Friend WithEvents uiRightOpen As System.Windows.Forms.Button
    Private WithEvents uiRightSourceGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents uiRightSourceSelect As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiLeftSourceGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents uiLeftSourceSelect As DevExpress.XtraEditors.RadioGroup
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents uiLeftSource As System.Windows.Forms.TextBox
    Private WithEvents uiCompare As System.Windows.Forms.Button
    Private WithEvents uiClose As System.Windows.Forms.Button
    Private WithEvents uiRightSource As System.Windows.Forms.TextBox
    Private WithEvents uiLeftDownloadGroup As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiLeftSelect As System.Windows.Forms.Button
    Private WithEvents uiRightDownloadGroup As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiRightSelect As System.Windows.Forms.Button
End Class
