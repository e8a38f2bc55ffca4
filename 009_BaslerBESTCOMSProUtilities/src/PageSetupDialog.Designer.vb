<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageSetupDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageSetupDialog))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiPaperSource = New System.Windows.Forms.ComboBox()
        Me.uiPaperSize = New System.Windows.Forms.ComboBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiSelectPrinter = New System.Windows.Forms.Button()
        Me.uiPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.uiPrinter = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiScaleGroup = New DevExpress.XtraEditors.GroupControl()
        Me.uiPercentLabel = New DevExpress.XtraEditors.LabelControl()
        Me.uiScalePercentValue = New DevExpress.XtraEditors.SpinEdit()
        Me.uiScaleMode = New DevExpress.XtraEditors.RadioGroup()
        Me.uiOrientationGroup = New DevExpress.XtraEditors.GroupControl()
        Me.uiOrientationMode = New DevExpress.XtraEditors.RadioGroup()
        Me.uiPaperGroup = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiScaleGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiScaleGroup.SuspendLayout()
        CType(Me.uiScalePercentValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiScaleMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiOrientationGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiOrientationGroup.SuspendLayout()
        CType(Me.uiOrientationMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPaperGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPaperGroup.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiPaperSource
        '
        resources.ApplyResources(Me.uiPaperSource, "uiPaperSource")
        Me.uiPaperSource.FormattingEnabled = True
        Me.uiPaperSource.Name = "uiPaperSource"
        '
        'uiPaperSize
        '
        resources.ApplyResources(Me.uiPaperSize, "uiPaperSize")
        Me.uiPaperSize.FormattingEnabled = True
        Me.uiPaperSize.Name = "uiPaperSize"
        Me.uiPaperSize.Sorted = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiSelectPrinter
        '
        resources.ApplyResources(Me.uiSelectPrinter, "uiSelectPrinter")
        Me.uiSelectPrinter.Name = "uiSelectPrinter"
        Me.uiSelectPrinter.UseVisualStyleBackColor = True
        '
        'uiPrintDialog
        '
        Me.uiPrintDialog.UseEXDialog = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'uiPrinter
        '
        resources.ApplyResources(Me.uiPrinter, "uiPrinter")
        Me.uiPrinter.Name = "uiPrinter"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSelectPrinter)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOK)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiScaleGroup
        '
        Me.uiScaleGroup.Controls.Add(Me.uiPercentLabel)
        Me.uiScaleGroup.Controls.Add(Me.uiScalePercentValue)
        Me.uiScaleGroup.Controls.Add(Me.uiScaleMode)
        resources.ApplyResources(Me.uiScaleGroup, "uiScaleGroup")
        Me.uiScaleGroup.Name = "uiScaleGroup"
        '
        'uiPercentLabel
        '
        resources.ApplyResources(Me.uiPercentLabel, "uiPercentLabel")
        Me.uiPercentLabel.Name = "uiPercentLabel"
        '
        'uiScalePercentValue
        '
        resources.ApplyResources(Me.uiScalePercentValue, "uiScalePercentValue")
        Me.uiScalePercentValue.Name = "uiScalePercentValue"
        Me.uiScalePercentValue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiScalePercentValue.Properties.IsFloatValue = False
        Me.uiScalePercentValue.Properties.Mask.EditMask = resources.GetString("uiScalePercentValue.Properties.Mask.EditMask")
        Me.uiScalePercentValue.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'uiScaleMode
        '
        resources.ApplyResources(Me.uiScaleMode, "uiScaleMode")
        Me.uiScaleMode.Name = "uiScaleMode"
        Me.uiScaleMode.Properties.Appearance.BackColor = CType(resources.GetObject("uiScaleMode.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiScaleMode.Properties.Appearance.Options.UseBackColor = True
        Me.uiScaleMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiScaleMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiScaleMode.Properties.Items"), resources.GetString("uiScaleMode.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiScaleMode.Properties.Items2"), resources.GetString("uiScaleMode.Properties.Items3"))})
        '
        'uiOrientationGroup
        '
        Me.uiOrientationGroup.Controls.Add(Me.uiOrientationMode)
        resources.ApplyResources(Me.uiOrientationGroup, "uiOrientationGroup")
        Me.uiOrientationGroup.Name = "uiOrientationGroup"
        '
        'uiOrientationMode
        '
        resources.ApplyResources(Me.uiOrientationMode, "uiOrientationMode")
        Me.uiOrientationMode.Name = "uiOrientationMode"
        Me.uiOrientationMode.Properties.Appearance.BackColor = CType(resources.GetObject("uiOrientationMode.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiOrientationMode.Properties.Appearance.Options.UseBackColor = True
        Me.uiOrientationMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiOrientationMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiOrientationMode.Properties.Items"), resources.GetString("uiOrientationMode.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiOrientationMode.Properties.Items2"), resources.GetString("uiOrientationMode.Properties.Items3"))})
        '
        'uiPaperGroup
        '
        Me.uiPaperGroup.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.uiPaperGroup, "uiPaperGroup")
        Me.uiPaperGroup.Name = "uiPaperGroup"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiPaperSource, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiPaperSize, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'PageSetupDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.uiOrientationGroup)
        Me.Controls.Add(Me.uiPaperGroup)
        Me.Controls.Add(Me.uiScaleGroup)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiPrinter)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PageSetupDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.uiScaleGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiScaleGroup.ResumeLayout(False)
        Me.uiScaleGroup.PerformLayout()
        CType(Me.uiScalePercentValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiScaleMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiOrientationGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiOrientationGroup.ResumeLayout(False)
        CType(Me.uiOrientationMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPaperGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPaperGroup.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents uiSelectPrinter As System.Windows.Forms.Button
    Friend WithEvents uiPrintDialog As System.Windows.Forms.PrintDialog
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents uiPrinter As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiScaleGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiPercentLabel As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiScalePercentValue As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiScaleMode As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiOrientationGroup As DevExpress.XtraEditors.GroupControl
    Private WithEvents uiOrientationMode As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiPaperGroup As DevExpress.XtraEditors.GroupControl
    Private WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents Label2 As Label
    Private WithEvents Label1 As Label
    Private WithEvents uiPaperSource As ComboBox
    Private WithEvents uiPaperSize As ComboBox
End Class
