<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZCheckBoxBitMasked
    Inherits EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZCheckBoxBitMasked))
        Me.uiBitCheck = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'uiBitCheck
        '
        resources.ApplyResources(Me.uiBitCheck, "uiBitCheck")
        Me.uiBitCheck.Name = "uiBitCheck"
        Me.uiBitCheck.UseVisualStyleBackColor = True
        '
        'EZCheckBoxBitMasked
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiBitCheck)
        Me.Name = "EZCheckBoxBitMasked"
        Me.Controls.SetChildIndex(Me.uiBitCheck, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBitCheck As System.Windows.Forms.CheckBox

End Class
