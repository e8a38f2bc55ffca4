<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileRamFlashUC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileRamFlashUC))
        Me.uiRadioGrp = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRBFile = New System.Windows.Forms.RadioButton()
        Me.uiRBRam = New System.Windows.Forms.RadioButton()
        Me.uiRBFlash = New System.Windows.Forms.RadioButton()
        Me.uiRadioGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiRadioGrp
        '
        resources.ApplyResources(Me.uiRadioGrp, "uiRadioGrp")
        Me.uiRadioGrp.Controls.Add(Me.uiRBFile)
        Me.uiRadioGrp.Controls.Add(Me.uiRBRam)
        Me.uiRadioGrp.Controls.Add(Me.uiRBFlash)
        Me.uiRadioGrp.Name = "uiRadioGrp"
        '
        'uiRBFile
        '
        resources.ApplyResources(Me.uiRBFile, "uiRBFile")
        Me.uiRBFile.Name = "uiRBFile"
        Me.uiRBFile.UseVisualStyleBackColor = True
        '
        'uiRBRam
        '
        resources.ApplyResources(Me.uiRBRam, "uiRBRam")
        Me.uiRBRam.Name = "uiRBRam"
        Me.uiRBRam.UseVisualStyleBackColor = True
        '
        'uiRBFlash
        '
        resources.ApplyResources(Me.uiRBFlash, "uiRBFlash")
        Me.uiRBFlash.Name = "uiRBFlash"
        Me.uiRBFlash.UseVisualStyleBackColor = True
        '
        'FileRamFlashUC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiRadioGrp)
        Me.Name = "FileRamFlashUC"
        Me.uiRadioGrp.ResumeLayout(False)
        Me.uiRadioGrp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiRadioGrp As FlowLayoutPanel
    Friend WithEvents uiRBFile As RadioButton
    Friend WithEvents uiRBRam As RadioButton
    Friend WithEvents uiRBFlash As RadioButton
End Class
