<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomMessageBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomMessageBox))
        Me.uiMessageDetails = New System.Windows.Forms.RichTextBox()
        Me.uiButton1 = New System.Windows.Forms.Button()
        Me.uiButton2 = New System.Windows.Forms.Button()
        Me.uiButton3 = New System.Windows.Forms.Button()
        Me.uiPictureBox = New System.Windows.Forms.PictureBox()
        Me.uiMessage = New System.Windows.Forms.Label()
        CType(Me.uiPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiMessageDetails
        '
        resources.ApplyResources(Me.uiMessageDetails, "uiMessageDetails")
        Me.uiMessageDetails.BackColor = System.Drawing.SystemColors.Control
        Me.uiMessageDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiMessageDetails.Name = "uiMessageDetails"
        Me.uiMessageDetails.ReadOnly = True
        Me.uiMessageDetails.TabStop = False
        '
        'uiButton1
        '
        resources.ApplyResources(Me.uiButton1, "uiButton1")
        Me.uiButton1.Name = "uiButton1"
        '
        'uiButton2
        '
        resources.ApplyResources(Me.uiButton2, "uiButton2")
        Me.uiButton2.Name = "uiButton2"
        '
        'uiButton3
        '
        resources.ApplyResources(Me.uiButton3, "uiButton3")
        Me.uiButton3.Name = "uiButton3"
        '
        'uiPictureBox
        '
        resources.ApplyResources(Me.uiPictureBox, "uiPictureBox")
        Me.uiPictureBox.Name = "uiPictureBox"
        Me.uiPictureBox.TabStop = False
        '
        'uiMessage
        '
        resources.ApplyResources(Me.uiMessage, "uiMessage")
        Me.uiMessage.Name = "uiMessage"
        '
        'CustomMessageBox
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.uiMessage)
        Me.Controls.Add(Me.uiPictureBox)
        Me.Controls.Add(Me.uiButton3)
        Me.Controls.Add(Me.uiButton2)
        Me.Controls.Add(Me.uiButton1)
        Me.Controls.Add(Me.uiMessageDetails)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomMessageBox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.uiPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiButton1 As System.Windows.Forms.Button
    Friend WithEvents uiButton2 As System.Windows.Forms.Button
    Friend WithEvents uiButton3 As System.Windows.Forms.Button
    Friend WithEvents uiMessageDetails As System.Windows.Forms.RichTextBox
    Friend WithEvents uiPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents uiMessage As System.Windows.Forms.Label

End Class
