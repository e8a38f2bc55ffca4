<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeCheckView
    Inherits MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RangeCheckView))
        Me.uiBlockGroup = New System.Windows.Forms.ComboBox()
        Me.uiPortsList = New System.Windows.Forms.DataGridView()
        Me.uiConfigSelect = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiMinValue = New DevExpress.XtraEditors.TextEdit()
        Me.uiMaxValue = New DevExpress.XtraEditors.TextEdit()
        Me.uiRun = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiRangeOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiExport = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.uiPortsList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiMinValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiMaxValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uiRangeOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBlockGroup
        '
        Me.uiBlockGroup.FormattingEnabled = True
        resources.ApplyResources(Me.uiBlockGroup, "uiBlockGroup")
        Me.uiBlockGroup.Name = "uiBlockGroup"
        '
        'uiPortsList
        '
        Me.uiPortsList.AllowUserToAddRows = False
        Me.uiPortsList.AllowUserToDeleteRows = False
        Me.uiPortsList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.uiPortsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.uiPortsList, "uiPortsList")
        Me.uiPortsList.Name = "uiPortsList"
        Me.uiPortsList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'uiConfigSelect
        '
        resources.ApplyResources(Me.uiConfigSelect, "uiConfigSelect")
        Me.uiConfigSelect.Name = "uiConfigSelect"
        Me.uiConfigSelect.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Vertical
        '
        'uiMinValue
        '
        resources.ApplyResources(Me.uiMinValue, "uiMinValue")
        Me.uiMinValue.Name = "uiMinValue"
        Me.uiMinValue.Properties.Mask.EditMask = resources.GetString("uiMinValue.Properties.Mask.EditMask")
        Me.uiMinValue.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiMinValue.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiMinValue.Properties.Mask.MaskType = CType(resources.GetObject("uiMinValue.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiMinValue.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiMinValue.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiMaxValue
        '
        resources.ApplyResources(Me.uiMaxValue, "uiMaxValue")
        Me.uiMaxValue.Name = "uiMaxValue"
        Me.uiMaxValue.Properties.Mask.EditMask = resources.GetString("uiMaxValue.Properties.Mask.EditMask")
        Me.uiMaxValue.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiMaxValue.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiMaxValue.Properties.Mask.MaskType = CType(resources.GetObject("uiMaxValue.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiMaxValue.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiMaxValue.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiRun
        '
        resources.ApplyResources(Me.uiRun, "uiRun")
        Me.uiRun.Name = "uiRun"
        Me.uiRun.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiSave
        '
        resources.ApplyResources(Me.uiSave, "uiSave")
        Me.uiSave.Name = "uiSave"
        Me.uiSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiMinValue)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.uiMaxValue)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiRangeOptions
        '
        resources.ApplyResources(Me.uiRangeOptions, "uiRangeOptions")
        Me.uiRangeOptions.Name = "uiRangeOptions"
        Me.uiRangeOptions.Properties.Appearance.BackColor = CType(resources.GetObject("uiRangeOptions.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiRangeOptions.Properties.Appearance.Options.UseBackColor = True
        Me.uiRangeOptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiRangeOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiRangeOptions.Properties.Items"), resources.GetString("uiRangeOptions.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiRangeOptions.Properties.Items2"), resources.GetString("uiRangeOptions.Properties.Items3"))})
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uiRangeOptions)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Name = "uiExport"
        Me.uiExport.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPortsList, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiConfigSelect)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiBlockGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.FlowLayoutPanel1, 3)
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiSave)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiRun)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiExport)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'RangeCheckView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "RangeCheckView"
        CType(Me.uiPortsList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiMinValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiMaxValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uiRangeOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiPortsList As System.Windows.Forms.DataGridView
    Private WithEvents uiBlockGroup As System.Windows.Forms.ComboBox
    Private WithEvents uiConfigSelect As MainLibrary.FileRamFlashUC
    Private WithEvents uiMinValue As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiMaxValue As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiRun As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiSave As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents uiRangeOptions As DevExpress.XtraEditors.RadioGroup
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents uiExport As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel

End Class
