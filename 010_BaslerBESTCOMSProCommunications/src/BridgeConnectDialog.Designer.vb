<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BridgeConnectDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BridgeConnectDialog))
        Me.BaslerLabel1 = New System.Windows.Forms.Label()
        Me.uiBridge = New Basler.BESTCOMSPro.CustomControls.BaslerComboBox()
        Me.BaslerLabel2 = New System.Windows.Forms.Label()
        Me.uiAlternatePaths = New System.Windows.Forms.Button()
        Me.uiOk = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.BaslerGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowBridge = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BaslerGroupBox1.SuspendLayout()
        Me.uiFlowBridge.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'uiBridge
        '
        Me.uiBridge.DisableMouseWheelScrool = True
        Me.uiBridge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.uiBridge, "uiBridge")
        Me.uiBridge.FormattingEnabled = True
        Me.uiBridge.Name = "uiBridge"
        Me.uiBridge.OldState = 0
        Me.uiBridge.Tag = Nothing
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.MaximumSize = New System.Drawing.Size(260, 0)
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'uiAlternatePaths
        '
        resources.ApplyResources(Me.uiAlternatePaths, "uiAlternatePaths")
        Me.uiAlternatePaths.Name = "uiAlternatePaths"
        Me.uiAlternatePaths.UseVisualStyleBackColor = True
        '
        'uiOk
        '
        resources.ApplyResources(Me.uiOk, "uiOk")
        Me.uiOk.Name = "uiOk"
        Me.uiOk.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'BaslerGroupBox1
        '
        Me.BaslerGroupBox1.Controls.Add(Me.BaslerLabel2)
        Me.BaslerGroupBox1.Controls.Add(Me.uiFlowBridge)
        Me.BaslerGroupBox1.Controls.Add(Me.uiAlternatePaths)
        Me.BaslerGroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.BaslerGroupBox1, "BaslerGroupBox1")
        Me.BaslerGroupBox1.Name = "BaslerGroupBox1"
        Me.BaslerGroupBox1.TabStop = False
        '
        'uiFlowBridge
        '
        Me.uiFlowBridge.Controls.Add(Me.BaslerLabel1)
        Me.uiFlowBridge.Controls.Add(Me.uiBridge)
        resources.ApplyResources(Me.uiFlowBridge, "uiFlowBridge")
        Me.uiFlowBridge.Name = "uiFlowBridge"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'BridgeConnectDialog
        '
        Me.AcceptButton = Me.uiOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.BaslerGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BridgeConnectDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.BaslerGroupBox1.ResumeLayout(False)
        Me.BaslerGroupBox1.PerformLayout()
        Me.uiFlowBridge.ResumeLayout(False)
        Me.uiFlowBridge.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BaslerLabel1 As System.Windows.Forms.Label
    Friend WithEvents uiBridge As Basler.BESTCOMSPro.CustomControls.BaslerComboBox
    Friend WithEvents BaslerLabel2 As System.Windows.Forms.Label
    Friend WithEvents uiAlternatePaths As System.Windows.Forms.Button
    Friend WithEvents uiOk As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents BaslerGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiFlowBridge As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
