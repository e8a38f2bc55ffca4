<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class  CrossReferenceView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CrossReferenceView))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiConfigurationGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.uiInputsGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.uiOutputsGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.uiIncludeInputs = New System.Windows.Forms.CheckBox()
        Me.uiIncludeOutputs = New System.Windows.Forms.CheckBox()
        Me.uiIncludeUserDescriptions = New System.Windows.Forms.CheckBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.uiPropertiesControl = New Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl()
        CType(Me.uiConfigurationGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiInputsGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiOutputsGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiConfigurationGroup
        '
        resources.ApplyResources(Me.uiConfigurationGroup, "uiConfigurationGroup")
        Me.uiConfigurationGroup.Name = "uiConfigurationGroup"
        Me.uiConfigurationGroup.Properties.Appearance.BackColor = CType(resources.GetObject("uiConfigurationGroup.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiConfigurationGroup.Properties.Appearance.Options.UseBackColor = True
        Me.uiConfigurationGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiConfigurationGroup.Properties.Items"), resources.GetString("uiConfigurationGroup.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiConfigurationGroup.Properties.Items2"), resources.GetString("uiConfigurationGroup.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiConfigurationGroup.Properties.Items4"), resources.GetString("uiConfigurationGroup.Properties.Items5"))})
        '
        'uiInputsGroup
        '
        resources.ApplyResources(Me.uiInputsGroup, "uiInputsGroup")
        Me.uiInputsGroup.Name = "uiInputsGroup"
        Me.uiInputsGroup.Properties.Appearance.BackColor = CType(resources.GetObject("uiInputsGroup.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiInputsGroup.Properties.Appearance.Options.UseBackColor = True
        Me.uiInputsGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiInputsGroup.Properties.Items"), resources.GetString("uiInputsGroup.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiInputsGroup.Properties.Items2"), resources.GetString("uiInputsGroup.Properties.Items3"))})
        '
        'uiOutputsGroup
        '
        resources.ApplyResources(Me.uiOutputsGroup, "uiOutputsGroup")
        Me.uiOutputsGroup.Name = "uiOutputsGroup"
        Me.uiOutputsGroup.Properties.Appearance.BackColor = CType(resources.GetObject("uiOutputsGroup.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiOutputsGroup.Properties.Appearance.Options.UseBackColor = True
        Me.uiOutputsGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiOutputsGroup.Properties.Items"), resources.GetString("uiOutputsGroup.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiOutputsGroup.Properties.Items2"), resources.GetString("uiOutputsGroup.Properties.Items3"))})
        '
        'uiIncludeInputs
        '
        resources.ApplyResources(Me.uiIncludeInputs, "uiIncludeInputs")
        Me.uiIncludeInputs.Name = "uiIncludeInputs"
        Me.uiIncludeInputs.UseVisualStyleBackColor = True
        '
        'uiIncludeOutputs
        '
        resources.ApplyResources(Me.uiIncludeOutputs, "uiIncludeOutputs")
        Me.uiIncludeOutputs.Name = "uiIncludeOutputs"
        Me.uiIncludeOutputs.UseVisualStyleBackColor = True
        '
        'uiIncludeUserDescriptions
        '
        resources.ApplyResources(Me.uiIncludeUserDescriptions, "uiIncludeUserDescriptions")
        Me.uiIncludeUserDescriptions.Name = "uiIncludeUserDescriptions"
        Me.uiIncludeUserDescriptions.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiIncludeUserDescriptions, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPropertiesControl, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.uiOK)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.uiConfigurationGroup)
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.uiIncludeInputs)
        Me.Panel2.Controls.Add(Me.uiInputsGroup)
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.uiIncludeOutputs)
        Me.Panel3.Controls.Add(Me.uiOutputsGroup)
        Me.Panel3.Name = "Panel3"
        '
        'uiPropertiesControl
        '
        resources.ApplyResources(Me.uiPropertiesControl, "uiPropertiesControl")
        Me.uiPropertiesControl.Name = "uiPropertiesControl"
        Me.TableLayoutPanel1.SetRowSpan(Me.uiPropertiesControl, 4)
        '
        'CrossReferenceView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Document Or WeifenLuo.WinFormsUI.Docking.DockAreas.Float) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "CrossReferenceView"
        CType(Me.uiConfigurationGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiInputsGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiOutputsGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiConfigurationGroup As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiInputsGroup As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiOutputsGroup As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiIncludeInputs As System.Windows.Forms.CheckBox
    Private WithEvents uiIncludeOutputs As System.Windows.Forms.CheckBox
    Private WithEvents uiIncludeUserDescriptions As System.Windows.Forms.CheckBox
    Private WithEvents uiOK As System.Windows.Forms.Button
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiPropertiesControl As PropertiesControl
End Class
