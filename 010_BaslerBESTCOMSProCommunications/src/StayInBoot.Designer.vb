<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StayInBoot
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StayInBoot))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSendCmds = New System.Windows.Forms.Button()
        Me.uiStopCmds = New System.Windows.Forms.Button()
        Me.uiExit = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.MaximumSize = New System.Drawing.Size(275, 0)
        Me.Label1.Name = "Label1"
        '
        'uiSendCmds
        '
        resources.ApplyResources(Me.uiSendCmds, "uiSendCmds")
        Me.uiSendCmds.Name = "uiSendCmds"
        Me.uiSendCmds.UseVisualStyleBackColor = True
        '
        'uiStopCmds
        '
        resources.ApplyResources(Me.uiStopCmds, "uiStopCmds")
        Me.uiStopCmds.Name = "uiStopCmds"
        Me.uiStopCmds.UseVisualStyleBackColor = True
        '
        'uiExit
        '
        resources.ApplyResources(Me.uiExit, "uiExit")
        Me.uiExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiExit.Name = "uiExit"
        Me.uiExit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.MaximumSize = New System.Drawing.Size(275, 0)
        Me.Label2.Name = "Label2"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiExit)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiSendCmds, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiStopCmds, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'StayInBoot
        '
        Me.AcceptButton = Me.uiExit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiExit
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StayInBoot"
        Me.ShowInTaskbar = False
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiSendCmds As System.Windows.Forms.Button
    Friend WithEvents uiStopCmds As System.Windows.Forms.Button
    Friend WithEvents uiExit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
