<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationRequiredDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationRequiredDialog))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.uiActivationError = New System.Windows.Forms.Label()
        Me.uiHideMessage = New System.Windows.Forms.CheckBox()
        Me.uiRequestActivation = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'uiActivationError
        '
        resources.ApplyResources(Me.uiActivationError, "uiActivationError")
        Me.uiActivationError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiActivationError.MaximumSize = New System.Drawing.Size(425, 0)
        Me.uiActivationError.Name = "uiActivationError"
        '
        'uiHideMessage
        '
        resources.ApplyResources(Me.uiHideMessage, "uiHideMessage")
        Me.uiHideMessage.Name = "uiHideMessage"
        Me.uiHideMessage.UseVisualStyleBackColor = True
        '
        'uiRequestActivation
        '
        resources.ApplyResources(Me.uiRequestActivation, "uiRequestActivation")
        Me.uiRequestActivation.Name = "uiRequestActivation"
        Me.uiRequestActivation.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.OK_Button)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'ActivationRequiredDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiRequestActivation)
        Me.Controls.Add(Me.uiHideMessage)
        Me.Controls.Add(Me.uiActivationError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivationRequiredDialog"
        Me.ShowInTaskbar = False
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents uiActivationError As System.Windows.Forms.Label
    Friend WithEvents uiHideMessage As System.Windows.Forms.CheckBox
    Friend WithEvents uiRequestActivation As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
