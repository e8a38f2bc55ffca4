<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimpleFileTransferView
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

    ''' <summary>
    ''' Required by the Windows Form Designer
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimpleFileTransferView))
        Me.uiDetails = New System.Windows.Forms.TextBox()
        Me.uiShowDetails = New System.Windows.Forms.Button()
        Me.uiStatusMessage2 = New System.Windows.Forms.Label()
        Me.uiCloseButton = New System.Windows.Forms.Button()
        Me.uiCancelButton = New System.Windows.Forms.Button()
        Me.uiProgress = New System.Windows.Forms.ProgressBar()
        Me.uiStatusMessage = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiDetails
        '
        Me.uiDetails.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        resources.ApplyResources(Me.uiDetails, "uiDetails")
        Me.uiDetails.Name = "uiDetails"
        Me.uiDetails.ReadOnly = True
        '
        'uiShowDetails
        '
        resources.ApplyResources(Me.uiShowDetails, "uiShowDetails")
        Me.uiShowDetails.Name = "uiShowDetails"
        Me.uiShowDetails.UseVisualStyleBackColor = True
        '
        'uiStatusMessage2
        '
        resources.ApplyResources(Me.uiStatusMessage2, "uiStatusMessage2")
        Me.uiStatusMessage2.Name = "uiStatusMessage2"
        '
        'uiCloseButton
        '
        resources.ApplyResources(Me.uiCloseButton, "uiCloseButton")
        Me.uiCloseButton.Name = "uiCloseButton"
        '
        'uiCancelButton
        '
        resources.ApplyResources(Me.uiCancelButton, "uiCancelButton")
        Me.uiCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancelButton.Name = "uiCancelButton"
        '
        'uiProgress
        '
        resources.ApplyResources(Me.uiProgress, "uiProgress")
        Me.uiProgress.Name = "uiProgress"
        '
        'uiStatusMessage
        '
        resources.ApplyResources(Me.uiStatusMessage, "uiStatusMessage")
        Me.uiStatusMessage.Name = "uiStatusMessage"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCloseButton)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowDetails)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'SimpleFileTransferView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancelButton
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiDetails)
        Me.Controls.Add(Me.uiStatusMessage2)
        Me.Controls.Add(Me.uiCancelButton)
        Me.Controls.Add(Me.uiProgress)
        Me.Controls.Add(Me.uiStatusMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SimpleFileTransferView"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiDetails As System.Windows.Forms.TextBox
    Friend WithEvents uiShowDetails As System.Windows.Forms.Button
    Protected Friend WithEvents uiStatusMessage2 As System.Windows.Forms.Label
    Protected Friend WithEvents uiCloseButton As System.Windows.Forms.Button
    Protected Friend WithEvents uiCancelButton As System.Windows.Forms.Button
    Protected Friend WithEvents uiProgress As System.Windows.Forms.ProgressBar
    Protected Friend WithEvents uiStatusMessage As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
End Class
