<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiagramPageSetupDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiagramPageSetupDialog))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPageSize = New System.Windows.Forms.RadioButton()
        Me.uiActualSize = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiActualWidth = New DevExpress.XtraEditors.SpinEdit()
        Me.uiActualHeight = New DevExpress.XtraEditors.SpinEdit()
        Me.uiPageHeight = New DevExpress.XtraEditors.SpinEdit()
        Me.uiPageWidth = New DevExpress.XtraEditors.SpinEdit()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.uiUnitsGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.uiShowPageBreaks = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.uiPrintHeight_mm = New System.Windows.Forms.TextBox()
        Me.uiPrintWidth_mm = New System.Windows.Forms.TextBox()
        Me.uiPrintHeight_in = New System.Windows.Forms.TextBox()
        Me.uiPrintWidth_in = New System.Windows.Forms.TextBox()
        Me.grpStatic5 = New System.Windows.Forms.GroupBox()
        Me.uiLandscape = New System.Windows.Forms.RadioButton()
        Me.uiPortrait = New System.Windows.Forms.RadioButton()
        Me.uiPaperSizes = New System.Windows.Forms.ComboBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiPageScalingGroup = New System.Windows.Forms.GroupBox()
        Me.uiPageScalePanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiPageScale = New DevExpress.XtraEditors.SpinEdit()
        Me.uiShrinkLastPage = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.uiActualWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiActualHeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPageHeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPageWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.uiUnitsGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpStatic5.SuspendLayout()
        Me.uiPageScalingGroup.SuspendLayout()
        Me.uiPageScalePanel.SuspendLayout()
        CType(Me.uiPageScale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiPageSize, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.uiActualSize, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiActualWidth, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiActualHeight, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiPageHeight, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.uiPageWidth, 1, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiPageSize
        '
        resources.ApplyResources(Me.uiPageSize, "uiPageSize")
        Me.uiPageSize.Name = "uiPageSize"
        Me.uiPageSize.UseVisualStyleBackColor = True
        '
        'uiActualSize
        '
        resources.ApplyResources(Me.uiActualSize, "uiActualSize")
        Me.uiActualSize.Checked = True
        Me.uiActualSize.Name = "uiActualSize"
        Me.uiActualSize.TabStop = True
        Me.uiActualSize.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'uiActualWidth
        '
        resources.ApplyResources(Me.uiActualWidth, "uiActualWidth")
        Me.uiActualWidth.Name = "uiActualWidth"
        Me.uiActualWidth.Properties.IsFloatValue = False
        Me.uiActualWidth.Properties.Mask.EditMask = resources.GetString("uiActualWidth.Properties.Mask.EditMask")
        Me.uiActualWidth.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiActualWidth.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiActualWidth.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("uiActualWidth.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        '
        'uiActualHeight
        '
        resources.ApplyResources(Me.uiActualHeight, "uiActualHeight")
        Me.uiActualHeight.Name = "uiActualHeight"
        Me.uiActualHeight.Properties.IsFloatValue = False
        Me.uiActualHeight.Properties.Mask.EditMask = resources.GetString("uiActualHeight.Properties.Mask.EditMask")
        Me.uiActualHeight.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiActualHeight.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiActualHeight.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("uiActualHeight.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        '
        'uiPageHeight
        '
        resources.ApplyResources(Me.uiPageHeight, "uiPageHeight")
        Me.uiPageHeight.Name = "uiPageHeight"
        Me.uiPageHeight.Properties.IsFloatValue = False
        Me.uiPageHeight.Properties.Mask.EditMask = resources.GetString("uiPageHeight.Properties.Mask.EditMask")
        Me.uiPageHeight.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiPageHeight.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiPageHeight.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("uiPageHeight.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        '
        'uiPageWidth
        '
        resources.ApplyResources(Me.uiPageWidth, "uiPageWidth")
        Me.uiPageWidth.Name = "uiPageWidth"
        Me.uiPageWidth.Properties.IsFloatValue = False
        Me.uiPageWidth.Properties.Mask.EditMask = resources.GetString("uiPageWidth.Properties.Mask.EditMask")
        Me.uiPageWidth.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiPageWidth.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiPageWidth.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("uiPageWidth.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.uiUnitsGroup)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'uiUnitsGroup
        '
        Me.uiUnitsGroup.AutoSizeInLayoutControl = True
        resources.ApplyResources(Me.uiUnitsGroup, "uiUnitsGroup")
        Me.uiUnitsGroup.Name = "uiUnitsGroup"
        Me.uiUnitsGroup.Properties.Appearance.BackColor = CType(resources.GetObject("uiUnitsGroup.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiUnitsGroup.Properties.Appearance.Options.UseBackColor = True
        Me.uiUnitsGroup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiUnitsGroup.Properties.Columns = 3
        Me.uiUnitsGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUnitsGroup.Properties.Items"), resources.GetString("uiUnitsGroup.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUnitsGroup.Properties.Items2"), resources.GetString("uiUnitsGroup.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUnitsGroup.Properties.Items4"), resources.GetString("uiUnitsGroup.Properties.Items5"))})
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.uiShowPageBreaks)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.uiPrintHeight_mm)
        Me.GroupBox1.Controls.Add(Me.uiPrintWidth_mm)
        Me.GroupBox1.Controls.Add(Me.uiPrintHeight_in)
        Me.GroupBox1.Controls.Add(Me.uiPrintWidth_in)
        Me.GroupBox1.Controls.Add(Me.grpStatic5)
        Me.GroupBox1.Controls.Add(Me.uiPaperSizes)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'uiShowPageBreaks
        '
        resources.ApplyResources(Me.uiShowPageBreaks, "uiShowPageBreaks")
        Me.uiShowPageBreaks.Name = "uiShowPageBreaks"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'uiPrintHeight_mm
        '
        Me.uiPrintHeight_mm.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.uiPrintHeight_mm, "uiPrintHeight_mm")
        Me.uiPrintHeight_mm.Name = "uiPrintHeight_mm"
        Me.uiPrintHeight_mm.ReadOnly = True
        Me.uiPrintHeight_mm.TabStop = False
        '
        'uiPrintWidth_mm
        '
        Me.uiPrintWidth_mm.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.uiPrintWidth_mm, "uiPrintWidth_mm")
        Me.uiPrintWidth_mm.Name = "uiPrintWidth_mm"
        Me.uiPrintWidth_mm.ReadOnly = True
        Me.uiPrintWidth_mm.TabStop = False
        '
        'uiPrintHeight_in
        '
        Me.uiPrintHeight_in.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.uiPrintHeight_in, "uiPrintHeight_in")
        Me.uiPrintHeight_in.Name = "uiPrintHeight_in"
        Me.uiPrintHeight_in.ReadOnly = True
        Me.uiPrintHeight_in.TabStop = False
        '
        'uiPrintWidth_in
        '
        Me.uiPrintWidth_in.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.uiPrintWidth_in, "uiPrintWidth_in")
        Me.uiPrintWidth_in.Name = "uiPrintWidth_in"
        Me.uiPrintWidth_in.ReadOnly = True
        Me.uiPrintWidth_in.TabStop = False
        '
        'grpStatic5
        '
        Me.grpStatic5.Controls.Add(Me.uiLandscape)
        Me.grpStatic5.Controls.Add(Me.uiPortrait)
        resources.ApplyResources(Me.grpStatic5, "grpStatic5")
        Me.grpStatic5.Name = "grpStatic5"
        Me.grpStatic5.TabStop = False
        '
        'uiLandscape
        '
        resources.ApplyResources(Me.uiLandscape, "uiLandscape")
        Me.uiLandscape.Name = "uiLandscape"
        Me.uiLandscape.TabStop = True
        '
        'uiPortrait
        '
        resources.ApplyResources(Me.uiPortrait, "uiPortrait")
        Me.uiPortrait.Name = "uiPortrait"
        Me.uiPortrait.TabStop = True
        '
        'uiPaperSizes
        '
        Me.uiPaperSizes.FormattingEnabled = True
        resources.ApplyResources(Me.uiPaperSizes, "uiPaperSizes")
        Me.uiPaperSizes.Name = "uiPaperSizes"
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
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'uiPageScalingGroup
        '
        resources.ApplyResources(Me.uiPageScalingGroup, "uiPageScalingGroup")
        Me.uiPageScalingGroup.Controls.Add(Me.uiPageScalePanel)
        Me.uiPageScalingGroup.Controls.Add(Me.uiShrinkLastPage)
        Me.uiPageScalingGroup.Name = "uiPageScalingGroup"
        Me.uiPageScalingGroup.TabStop = False
        '
        'uiPageScalePanel
        '
        Me.uiPageScalePanel.Controls.Add(Me.Label1)
        Me.uiPageScalePanel.Controls.Add(Me.Label2)
        Me.uiPageScalePanel.Controls.Add(Me.Label3)
        Me.uiPageScalePanel.Controls.Add(Me.uiPageScale)
        resources.ApplyResources(Me.uiPageScalePanel, "uiPageScalePanel")
        Me.uiPageScalePanel.Name = "uiPageScalePanel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.uiPageScalePanel.SetFlowBreak(Me.Label2, True)
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiPageScale
        '
        resources.ApplyResources(Me.uiPageScale, "uiPageScale")
        Me.uiPageScale.Name = "uiPageScale"
        Me.uiPageScale.Properties.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.uiPageScale.Properties.Mask.EditMask = resources.GetString("uiPageScale.Properties.Mask.EditMask")
        Me.uiPageScale.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiPageScale.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiPageScale.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("uiPageScale.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.uiPageScale.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.uiPageScale.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'uiShrinkLastPage
        '
        resources.ApplyResources(Me.uiShrinkLastPage, "uiShrinkLastPage")
        Me.uiShrinkLastPage.Name = "uiShrinkLastPage"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiPageScalingGroup)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiApply, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiOK)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiCancel)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'DiagramPageSetupDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DiagramPageSetupDialog"
        Me.ShowInTaskbar = False
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.uiActualWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiActualHeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPageHeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPageWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.uiUnitsGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpStatic5.ResumeLayout(False)
        Me.uiPageScalingGroup.ResumeLayout(False)
        Me.uiPageScalePanel.ResumeLayout(False)
        Me.uiPageScalePanel.PerformLayout()
        CType(Me.uiPageScale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents uiUnitsGroup As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiPaperSizes As System.Windows.Forms.ComboBox
    Private WithEvents uiShowPageBreaks As System.Windows.Forms.CheckBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents uiPrintHeight_in As System.Windows.Forms.TextBox
    Private WithEvents uiPrintWidth_in As System.Windows.Forms.TextBox
    Private WithEvents grpStatic5 As System.Windows.Forms.GroupBox
    Private WithEvents uiLandscape As System.Windows.Forms.RadioButton
    Private WithEvents uiPortrait As System.Windows.Forms.RadioButton
    Private WithEvents uiOK As System.Windows.Forms.Button
    Private WithEvents uiCancel As System.Windows.Forms.Button
    Private WithEvents uiApply As System.Windows.Forms.Button
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents uiPrintHeight_mm As System.Windows.Forms.TextBox
    Private WithEvents uiPrintWidth_mm As System.Windows.Forms.TextBox
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiPageSize As System.Windows.Forms.RadioButton
    Private WithEvents uiActualSize As System.Windows.Forms.RadioButton
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents uiActualWidth As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiActualHeight As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPageHeight As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPageWidth As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPageScalingGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiShrinkLastPage As System.Windows.Forms.CheckBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiPageScale As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPageScalePanel As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
