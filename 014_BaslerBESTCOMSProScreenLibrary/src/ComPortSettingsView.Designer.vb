<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComPortSettingsView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComPortSettingsView))
        Me.uiConfigList = New System.Windows.Forms.ListBox()
        Me.cboBaudrate = New System.Windows.Forms.ComboBox()
        Me.cboCommMode = New System.Windows.Forms.ComboBox()
        Me.cboDatabits = New System.Windows.Forms.ComboBox()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.cboStopbits = New System.Windows.Forms.ComboBox()
        Me.lblLabelBaud = New System.Windows.Forms.Label()
        Me.lblLabelDatabits = New System.Windows.Forms.Label()
        Me.lblLabelParity = New System.Windows.Forms.Label()
        Me.lblLabelStopbits = New System.Windows.Forms.Label()
        Me.lblStatic1 = New System.Windows.Forms.Label()
        Me.uiComSettingsPnl = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiUpdate = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiComSettingsPnl.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiConfigList
        '
        Me.uiConfigList.FormattingEnabled = True
        resources.ApplyResources(Me.uiConfigList, "uiConfigList")
        Me.uiConfigList.Name = "uiConfigList"
        '
        'cboBaudrate
        '
        Me.cboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBaudrate, "cboBaudrate")
        Me.cboBaudrate.Name = "cboBaudrate"
        '
        'cboCommMode
        '
        Me.cboCommMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboCommMode, "cboCommMode")
        Me.cboCommMode.Name = "cboCommMode"
        '
        'cboDatabits
        '
        Me.cboDatabits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboDatabits, "cboDatabits")
        Me.cboDatabits.Name = "cboDatabits"
        '
        'cboParity
        '
        Me.cboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboParity, "cboParity")
        Me.cboParity.Name = "cboParity"
        '
        'cboStopbits
        '
        Me.cboStopbits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboStopbits, "cboStopbits")
        Me.cboStopbits.Name = "cboStopbits"
        '
        'lblLabelBaud
        '
        resources.ApplyResources(Me.lblLabelBaud, "lblLabelBaud")
        Me.lblLabelBaud.Name = "lblLabelBaud"
        '
        'lblLabelDatabits
        '
        resources.ApplyResources(Me.lblLabelDatabits, "lblLabelDatabits")
        Me.lblLabelDatabits.Name = "lblLabelDatabits"
        '
        'lblLabelParity
        '
        resources.ApplyResources(Me.lblLabelParity, "lblLabelParity")
        Me.lblLabelParity.Name = "lblLabelParity"
        '
        'lblLabelStopbits
        '
        resources.ApplyResources(Me.lblLabelStopbits, "lblLabelStopbits")
        Me.lblLabelStopbits.Name = "lblLabelStopbits"
        '
        'lblStatic1
        '
        resources.ApplyResources(Me.lblStatic1, "lblStatic1")
        Me.lblStatic1.Name = "lblStatic1"
        '
        'uiComSettingsPnl
        '
        resources.ApplyResources(Me.uiComSettingsPnl, "uiComSettingsPnl")
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel6)
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel5)
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiComSettingsPnl.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiComSettingsPnl.Name = "uiComSettingsPnl"
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiUpdate)
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiUpdate
        '
        resources.ApplyResources(Me.uiUpdate, "uiUpdate")
        Me.uiUpdate.Name = "uiUpdate"
        Me.uiUpdate.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.cboCommMode)
        Me.FlowLayoutPanel5.Controls.Add(Me.lblStatic1)
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.cboStopbits)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblLabelStopbits)
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.cboParity)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblLabelParity)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cboBaudrate)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblLabelBaud)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.cboDatabits)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblLabelDatabits)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'ComPortSettingsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uiComSettingsPnl)
        Me.Controls.Add(Me.uiConfigList)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ComPortSettingsView"
        Me.uiComSettingsPnl.ResumeLayout(False)
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents uiConfigList As System.Windows.Forms.ListBox
    Protected WithEvents cboBaudrate As System.Windows.Forms.ComboBox
    Protected WithEvents cboCommMode As System.Windows.Forms.ComboBox
    Protected WithEvents cboDatabits As System.Windows.Forms.ComboBox
    Protected WithEvents cboParity As System.Windows.Forms.ComboBox
    Protected WithEvents cboStopbits As System.Windows.Forms.ComboBox
    Protected WithEvents lblLabelBaud As System.Windows.Forms.Label
    Protected WithEvents lblLabelDatabits As System.Windows.Forms.Label
    Protected WithEvents lblLabelParity As System.Windows.Forms.Label
    Protected WithEvents lblLabelStopbits As System.Windows.Forms.Label
    Protected WithEvents lblStatic1 As System.Windows.Forms.Label
    Protected WithEvents uiComSettingsPnl As System.Windows.Forms.Panel
    Protected WithEvents uiUpdate As System.Windows.Forms.Button
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Protected WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Protected WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Protected WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Protected WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Protected WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
End Class
