<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirmwareUploadDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                If _baseManager IsNot Nothing Then
                    _baseManager.Dispose()
                    _baseManager = Nothing
                End If
                If _rebootTimer IsNot Nothing Then
                    _rebootTimer.Dispose()
                    _rebootTimer = Nothing
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FirmwareUploadDialog))
        Me.uiShowDetails = New System.Windows.Forms.Button()
        Me.uiStatusMessage2 = New System.Windows.Forms.Label()
        Me.uiCloseButton = New System.Windows.Forms.Button()
        Me.uiCancelButton = New System.Windows.Forms.Button()
        Me.uiProgress = New System.Windows.Forms.ProgressBar()
        Me.uiStatusMessage = New System.Windows.Forms.Label()
        Me.uiDetails = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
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
        Me.uiStatusMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiStatusMessage.Name = "uiStatusMessage"
        '
        'uiDetails
        '
        resources.ApplyResources(Me.uiDetails, "uiDetails")
        Me.uiDetails.Name = "uiDetails"
        '
        'FirmwareUploadDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.uiDetails)
        Me.Controls.Add(Me.uiShowDetails)
        Me.Controls.Add(Me.uiStatusMessage2)
        Me.Controls.Add(Me.uiCloseButton)
        Me.Controls.Add(Me.uiCancelButton)
        Me.Controls.Add(Me.uiProgress)
        Me.Controls.Add(Me.uiStatusMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FirmwareUploadDialog"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiShowDetails As System.Windows.Forms.Button
    Protected Friend WithEvents uiStatusMessage2 As System.Windows.Forms.Label
    Protected Friend WithEvents uiCloseButton As System.Windows.Forms.Button
    Protected Friend WithEvents uiCancelButton As System.Windows.Forms.Button
    Protected Friend WithEvents uiProgress As System.Windows.Forms.ProgressBar
    Protected Friend WithEvents uiStatusMessage As System.Windows.Forms.Label
    Private WithEvents uiDetails As System.Windows.Forms.RichTextBox
End Class
