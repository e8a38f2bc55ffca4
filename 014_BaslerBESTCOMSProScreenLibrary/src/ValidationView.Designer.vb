Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidationView
    Inherits BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValidationView))
        Me.uiValidationMode = New DevExpress.XtraEditors.RadioGroup()
        Me.uiValidate = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiReportFormat = New DevExpress.XtraEditors.RadioGroup()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiPropertiesControl = New Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl()
        CType(Me.uiValidationMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.uiReportFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiValidationMode
        '
        Me.uiValidationMode.AutoSizeInLayoutControl = True
        resources.ApplyResources(Me.uiValidationMode, "uiValidationMode")
        Me.uiValidationMode.Name = "uiValidationMode"
        Me.uiValidationMode.Properties.Appearance.BackColor = CType(resources.GetObject("uiValidationMode.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiValidationMode.Properties.Appearance.Options.UseBackColor = True
        Me.uiValidationMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiValidationMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiValidationMode.Properties.Items"), resources.GetString("uiValidationMode.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiValidationMode.Properties.Items2"), resources.GetString("uiValidationMode.Properties.Items3"))})
        '
        'uiValidate
        '
        resources.ApplyResources(Me.uiValidate, "uiValidate")
        Me.uiValidate.Name = "uiValidate"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPropertiesControl, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiReportFormat
        '
        resources.ApplyResources(Me.uiReportFormat, "uiReportFormat")
        Me.uiReportFormat.Name = "uiReportFormat"
        Me.uiReportFormat.Properties.Appearance.BackColor = CType(resources.GetObject("uiReportFormat.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiReportFormat.Properties.Appearance.Options.UseBackColor = True
        Me.uiReportFormat.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiReportFormat.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiReportFormat.Properties.Items"), resources.GetString("uiReportFormat.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiReportFormat.Properties.Items2"), resources.GetString("uiReportFormat.Properties.Items3"))})
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiValidate)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiValidationMode)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.uiReportFormat)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiPropertiesControl
        '
        resources.ApplyResources(Me.uiPropertiesControl, "uiPropertiesControl")
        Me.uiPropertiesControl.Name = "uiPropertiesControl"
        '
        'ValidationView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ValidationView"
        CType(Me.uiValidationMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.uiReportFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiValidationMode As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiValidate As System.Windows.Forms.Button
    Private WithEvents uiReportFormat As DevExpress.XtraEditors.RadioGroup
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiPropertiesControl As Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl

End Class
