<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogonDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogonDialog))
        Me.uiInitialsLabel = New System.Windows.Forms.Label()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiInitials = New DevExpress.XtraEditors.TextEdit()
        CType(Me.uiInitials.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiInitialsLabel
        '
        resources.ApplyResources(Me.uiInitialsLabel, "uiInitialsLabel")
        Me.uiInitialsLabel.Name = "uiInitialsLabel"
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        '
        'uiInitials
        '
        resources.ApplyResources(Me.uiInitials, "uiInitials")
        Me.uiInitials.Name = "uiInitials"
        Me.uiInitials.Properties.Mask.EditMask = resources.GetString("uiInitials.Properties.Mask.EditMask")
        Me.uiInitials.Properties.Mask.MaskType = CType(resources.GetObject("uiInitials.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiInitials.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiInitials.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiInitials.Properties.MaxLength = 4
        '
        'LogonDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.uiInitials)
        Me.Controls.Add(Me.uiOK)
        Me.Controls.Add(Me.uiInitialsLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LogonDialog"
        Me.ShowInTaskbar = False
        CType(Me.uiInitials.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiInitialsLabel As Label
    Friend WithEvents uiOK As Button
    Friend WithEvents uiInitials As DevExpress.XtraEditors.TextEdit
End Class
