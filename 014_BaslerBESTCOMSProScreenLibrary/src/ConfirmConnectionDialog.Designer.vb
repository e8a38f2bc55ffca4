<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfirmConnectionDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnIdok As System.Windows.Forms.Button
    Friend WithEvents btnIdcancel As System.Windows.Forms.Button
    Friend WithEvents chkShowitInFuture As System.Windows.Forms.CheckBox
    Friend WithEvents lblConfirmationText As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfirmConnectionDialog))
        Me.btnIdok = New System.Windows.Forms.Button()
        Me.btnIdcancel = New System.Windows.Forms.Button()
        Me.chkShowitInFuture = New System.Windows.Forms.CheckBox()
        Me.lblConfirmationText = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnIdok
        '
        resources.ApplyResources(Me.btnIdok, "btnIdok")
        Me.btnIdok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnIdok.Name = "btnIdok"
        '
        'btnIdcancel
        '
        resources.ApplyResources(Me.btnIdcancel, "btnIdcancel")
        Me.btnIdcancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIdcancel.Name = "btnIdcancel"
        '
        'chkShowitInFuture
        '
        resources.ApplyResources(Me.chkShowitInFuture, "chkShowitInFuture")
        Me.chkShowitInFuture.Name = "chkShowitInFuture"
        '
        'lblConfirmationText
        '
        resources.ApplyResources(Me.lblConfirmationText, "lblConfirmationText")
        Me.lblConfirmationText.Name = "lblConfirmationText"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnIdok, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnIdcancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ConfirmConnectionDialog
        '
        Me.AcceptButton = Me.btnIdok
        Me.CancelButton = Me.btnIdcancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.chkShowitInFuture)
        Me.Controls.Add(Me.lblConfirmationText)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfirmConnectionDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
