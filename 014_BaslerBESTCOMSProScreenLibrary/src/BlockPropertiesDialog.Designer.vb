<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockPropertiesDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockPropertiesDialog))
        Me.uiPropertiesControl = New Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiPropertiesControl
        '
        resources.ApplyResources(Me.uiPropertiesControl, "uiPropertiesControl")
        Me.uiPropertiesControl.Name = "uiPropertiesControl"
        '
        'uiCancel
        '
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'BlockPropertiesDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.uiCancel)
        Me.Controls.Add(Me.uiPropertiesControl)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlockPropertiesDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiCancel As System.Windows.Forms.Button
    Private WithEvents uiPropertiesControl As Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl
End Class
