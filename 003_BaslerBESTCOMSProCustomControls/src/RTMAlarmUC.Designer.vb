<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTMAlarmUC
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTMAlarmUC))
        Me.uiAlarmPanel = New System.Windows.Forms.Panel()
        Me.uiLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLabelTemplate = New System.Windows.Forms.Label()
        Me.uiAlarmPanel.SuspendLayout()
        Me.uiLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiAlarmPanel
        '
        resources.ApplyResources(Me.uiAlarmPanel, "uiAlarmPanel")
        Me.uiAlarmPanel.BackColor = System.Drawing.Color.Black
        Me.uiAlarmPanel.Controls.Add(Me.uiLayout)
        Me.uiAlarmPanel.Name = "uiAlarmPanel"
        '
        'uiLayout
        '
        resources.ApplyResources(Me.uiLayout, "uiLayout")
        Me.uiLayout.BackColor = System.Drawing.Color.Black
        Me.uiLayout.Controls.Add(Me.uiLabelTemplate)
        Me.uiLayout.Name = "uiLayout"
        '
        'uiLabelTemplate
        '
        resources.ApplyResources(Me.uiLabelTemplate, "uiLabelTemplate")
        Me.uiLabelTemplate.ForeColor = System.Drawing.Color.Red
        Me.uiLabelTemplate.Name = "uiLabelTemplate"
        '
        'RTMAlarmUC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiAlarmPanel)
        Me.Name = "RTMAlarmUC"
        Me.uiAlarmPanel.ResumeLayout(False)
        Me.uiLayout.ResumeLayout(False)
        Me.uiLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiAlarmPanel As Panel
    Friend WithEvents uiLayout As FlowLayoutPanel
    Friend WithEvents uiLabelTemplate As Label
End Class
