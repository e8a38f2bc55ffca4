<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EngineeringUnitsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EngineeringUnitsDialog))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblBlock = New System.Windows.Forms.Label()
        Me.uiDisplayTypeGroup = New System.Windows.Forms.GroupBox()
        Me.uiDefaultDisplay = New DevExpress.XtraEditors.RadioGroup()
        Me.uiButtonGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.uiEngineerUnitsGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUnitsText = New System.Windows.Forms.TextBox()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.txtPrecision = New System.Windows.Forms.TextBox()
        Me.txtScaleFactor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkDisplayUnits = New System.Windows.Forms.CheckBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.uiDisplayTypeGroup.SuspendLayout()
        CType(Me.uiDefaultDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiButtonGroup.SuspendLayout()
        Me.uiEngineerUnitsGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPort)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBlock)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiDisplayTypeGroup)
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiButtonGroup)
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiEngineerUnitsGroup)
        Me.SplitContainer1.TabStop = False
        '
        'lblPort
        '
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.Name = "lblPort"
        '
        'lblBlock
        '
        resources.ApplyResources(Me.lblBlock, "lblBlock")
        Me.lblBlock.Name = "lblBlock"
        '
        'uiDisplayTypeGroup
        '
        resources.ApplyResources(Me.uiDisplayTypeGroup, "uiDisplayTypeGroup")
        Me.uiDisplayTypeGroup.Controls.Add(Me.uiDefaultDisplay)
        Me.uiDisplayTypeGroup.Name = "uiDisplayTypeGroup"
        Me.uiDisplayTypeGroup.TabStop = False
        '
        'uiDefaultDisplay
        '
        resources.ApplyResources(Me.uiDefaultDisplay, "uiDefaultDisplay")
        Me.uiDefaultDisplay.Name = "uiDefaultDisplay"
        Me.uiDefaultDisplay.Properties.AccessibleDescription = resources.GetString("uiDefaultDisplay.Properties.AccessibleDescription")
        Me.uiDefaultDisplay.Properties.AccessibleName = resources.GetString("uiDefaultDisplay.Properties.AccessibleName")
        Me.uiDefaultDisplay.Properties.Appearance.BackColor = CType(resources.GetObject("uiDefaultDisplay.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiDefaultDisplay.Properties.Appearance.GradientMode = CType(resources.GetObject("uiDefaultDisplay.Properties.Appearance.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.uiDefaultDisplay.Properties.Appearance.Image = CType(resources.GetObject("uiDefaultDisplay.Properties.Appearance.Image"), System.Drawing.Image)
        Me.uiDefaultDisplay.Properties.Appearance.Options.UseBackColor = True
        Me.uiDefaultDisplay.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiDefaultDisplay.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiDefaultDisplay.Properties.Items"), resources.GetString("uiDefaultDisplay.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiDefaultDisplay.Properties.Items2"), resources.GetString("uiDefaultDisplay.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiDefaultDisplay.Properties.Items4"), resources.GetString("uiDefaultDisplay.Properties.Items5")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiDefaultDisplay.Properties.Items6"), resources.GetString("uiDefaultDisplay.Properties.Items7"))})
        '
        'uiButtonGroup
        '
        resources.ApplyResources(Me.uiButtonGroup, "uiButtonGroup")
        Me.uiButtonGroup.Controls.Add(Me.Cancel_Button)
        Me.uiButtonGroup.Controls.Add(Me.OK_Button)
        Me.uiButtonGroup.Name = "uiButtonGroup"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'uiEngineerUnitsGroup
        '
        resources.ApplyResources(Me.uiEngineerUnitsGroup, "uiEngineerUnitsGroup")
        Me.uiEngineerUnitsGroup.Controls.Add(Me.TableLayoutPanel1)
        Me.uiEngineerUnitsGroup.Controls.Add(Me.chkDisplayUnits)
        Me.uiEngineerUnitsGroup.Name = "uiEngineerUnitsGroup"
        Me.uiEngineerUnitsGroup.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUnitsText, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOffset, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrecision, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtScaleFactor, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtUnitsText
        '
        resources.ApplyResources(Me.txtUnitsText, "txtUnitsText")
        Me.txtUnitsText.Name = "txtUnitsText"
        '
        'txtOffset
        '
        resources.ApplyResources(Me.txtOffset, "txtOffset")
        Me.txtOffset.Name = "txtOffset"
        '
        'txtPrecision
        '
        resources.ApplyResources(Me.txtPrecision, "txtPrecision")
        Me.txtPrecision.Name = "txtPrecision"
        '
        'txtScaleFactor
        '
        resources.ApplyResources(Me.txtScaleFactor, "txtScaleFactor")
        Me.txtScaleFactor.Name = "txtScaleFactor"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'chkDisplayUnits
        '
        resources.ApplyResources(Me.chkDisplayUnits, "chkDisplayUnits")
        Me.chkDisplayUnits.Name = "chkDisplayUnits"
        Me.chkDisplayUnits.UseVisualStyleBackColor = True
        '
        'EngineeringUnitsDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EngineeringUnitsDialog"
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.uiDisplayTypeGroup.ResumeLayout(False)
        CType(Me.uiDefaultDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiButtonGroup.ResumeLayout(False)
        Me.uiButtonGroup.PerformLayout()
        Me.uiEngineerUnitsGroup.ResumeLayout(False)
        Me.uiEngineerUnitsGroup.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents OK_Button As System.Windows.Forms.Button
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Private WithEvents lblBlock As System.Windows.Forms.Label
    Private WithEvents lblPort As System.Windows.Forms.Label
    Private WithEvents uiEngineerUnitsGroup As System.Windows.Forms.GroupBox
    Private WithEvents chkDisplayUnits As System.Windows.Forms.CheckBox
    Private WithEvents uiDisplayTypeGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiDefaultDisplay As DevExpress.XtraEditors.RadioGroup
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents txtPrecision As System.Windows.Forms.TextBox
    Private WithEvents txtScaleFactor As System.Windows.Forms.TextBox
    Private WithEvents txtOffset As System.Windows.Forms.TextBox
    Private WithEvents txtUnitsText As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents uiButtonGroup As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
