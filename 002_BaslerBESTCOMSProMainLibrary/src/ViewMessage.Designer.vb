<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewMessage))
        Me.uiViewMessageHideButton = New System.Windows.Forms.Button()
        Me.uiViewMessageMainFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiViewMessageCaption = New System.Windows.Forms.Label()
        Me.uiViewMessageMainFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiViewMessageHideButton
        '
        resources.ApplyResources(Me.uiViewMessageHideButton, "uiViewMessageHideButton")
        Me.uiViewMessageHideButton.Name = "uiViewMessageHideButton"
        Me.uiViewMessageHideButton.UseVisualStyleBackColor = True
        '
        'uiViewMessageMainFlow
        '
        resources.ApplyResources(Me.uiViewMessageMainFlow, "uiViewMessageMainFlow")
        Me.uiViewMessageMainFlow.BackColor = System.Drawing.Color.DodgerBlue
        Me.uiViewMessageMainFlow.Controls.Add(Me.uiViewMessageCaption)
        Me.uiViewMessageMainFlow.Controls.Add(Me.uiViewMessageHideButton)
        Me.uiViewMessageMainFlow.Name = "uiViewMessageMainFlow"
        '
        'uiViewMessageCaption
        '
        resources.ApplyResources(Me.uiViewMessageCaption, "uiViewMessageCaption")
        Me.uiViewMessageMainFlow.SetFlowBreak(Me.uiViewMessageCaption, True)
        Me.uiViewMessageCaption.ForeColor = System.Drawing.Color.White
        Me.uiViewMessageCaption.MaximumSize = New System.Drawing.Size(384, 0)
        Me.uiViewMessageCaption.Name = "uiViewMessageCaption"
        '
        'ViewMessage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.uiViewMessageMainFlow)
        Me.MaximumSize = New System.Drawing.Size(395, 500)
        Me.Name = "ViewMessage"
        Me.uiViewMessageMainFlow.ResumeLayout(False)
        Me.uiViewMessageMainFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiViewMessageHideButton As System.Windows.Forms.Button
    Friend WithEvents uiViewMessageMainFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiViewMessageCaption As System.Windows.Forms.Label

End Class
