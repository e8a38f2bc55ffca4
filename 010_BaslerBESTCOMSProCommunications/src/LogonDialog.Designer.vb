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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiPassword = New System.Windows.Forms.TextBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.components = New System.ComponentModel.Container()
        Me.uiError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.uiErrMsg = New System.Windows.Forms.Label()
        CType(Me.uiError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiPassword
        '
        resources.ApplyResources(Me.uiPassword, "uiPassword")
        Me.uiPassword.Name = "uiPassword"
        Me.uiPassword.UseSystemPasswordChar = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiError
        '
        Me.uiError.ContainerControl = Me
        '
        'uiErrMsg
        '
        resources.ApplyResources(Me.uiErrMsg, "uiErrMsg")
        Me.uiErrMsg.ForeColor = System.Drawing.Color.Red
        Me.uiErrMsg.Name = "uiErrMsg"
        '
        'LogonDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.uiErrMsg)
        Me.Controls.Add(Me.uiCancel)
        Me.Controls.Add(Me.uiOK)
        Me.Controls.Add(Me.uiPassword)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "LogonDialog"
        Me.ShowInTaskbar = False
        CType(Me.uiError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiPassword As System.Windows.Forms.TextBox
    Private WithEvents uiOK As System.Windows.Forms.Button
    Private WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents uiError As System.Windows.Forms.ErrorProvider
    Private WithEvents uiErrMsg As System.Windows.Forms.Label
End Class
