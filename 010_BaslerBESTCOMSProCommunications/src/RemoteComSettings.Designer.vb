<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoteComSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemoteComSettings))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.uiStopBits = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiParity = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiDataBits = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiBaudRate = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiComPort = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiScan = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'uiStopBits
        '
        Me.uiStopBits.BackColor = System.Drawing.SystemColors.Control
        Me.uiStopBits.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiStopBits, "uiStopBits")
        Me.uiStopBits.Name = "uiStopBits"
        Me.uiStopBits.OldState = 0
        Me.uiStopBits.SelectedIndex = -1
        Me.uiStopBits.SelectedItem = Nothing
        Me.uiStopBits.Tag = Nothing
        '
        'uiParity
        '
        Me.uiParity.BackColor = System.Drawing.SystemColors.Control
        Me.uiParity.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiParity, "uiParity")
        Me.uiParity.Name = "uiParity"
        Me.uiParity.OldState = 0
        Me.uiParity.SelectedIndex = -1
        Me.uiParity.SelectedItem = Nothing
        Me.uiParity.Tag = Nothing
        '
        'uiDataBits
        '
        Me.uiDataBits.BackColor = System.Drawing.SystemColors.Control
        Me.uiDataBits.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiDataBits, "uiDataBits")
        Me.uiDataBits.Name = "uiDataBits"
        Me.uiDataBits.OldState = 0
        Me.uiDataBits.SelectedIndex = -1
        Me.uiDataBits.SelectedItem = Nothing
        Me.uiDataBits.Tag = Nothing
        '
        'uiBaudRate
        '
        Me.uiBaudRate.BackColor = System.Drawing.SystemColors.Control
        Me.uiBaudRate.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiBaudRate, "uiBaudRate")
        Me.uiBaudRate.Name = "uiBaudRate"
        Me.uiBaudRate.OldState = 0
        Me.uiBaudRate.SelectedIndex = -1
        Me.uiBaudRate.SelectedItem = Nothing
        Me.uiBaudRate.Tag = Nothing
        '
        'uiComPort
        '
        Me.uiComPort.BackColor = System.Drawing.SystemColors.Control
        Me.uiComPort.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiComPort, "uiComPort")
        Me.uiComPort.Name = "uiComPort"
        Me.uiComPort.OldState = 0
        Me.uiComPort.SelectedIndex = -1
        Me.uiComPort.SelectedItem = Nothing
        Me.uiComPort.Tag = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiScan)
        Me.GroupBox1.Controls.Add(Me.uiComPort)
        Me.GroupBox1.Controls.Add(Me.uiStopBits)
        Me.GroupBox1.Controls.Add(Me.uiBaudRate)
        Me.GroupBox1.Controls.Add(Me.uiParity)
        Me.GroupBox1.Controls.Add(Me.uiDataBits)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiScan
        '
        resources.ApplyResources(Me.uiScan, "uiScan")
        Me.uiScan.Name = "uiScan"
        Me.uiScan.UseVisualStyleBackColor = True
        '
        'RemoteComSettings
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RemoteComSettings"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents uiStopBits As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiParity As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiDataBits As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiBaudRate As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiComPort As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiScan As System.Windows.Forms.Button

End Class
