<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ComServerLogonDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
   <Global.System.Security.Permissions.UIPermission(Security.Permissions.SecurityAction.Demand, Window:=Global.System.Security.Permissions.UIPermissionWindow.AllWindows)>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComServerLogonDialog))
      Me.Label1 = New System.Windows.Forms.Label()
      Me.uiUserId = New System.Windows.Forms.TextBox()
      Me.uiCancel = New System.Windows.Forms.Button()
      Me.uiOK = New System.Windows.Forms.Button()
      Me.uiPassword = New System.Windows.Forms.TextBox()
      Me.uiValidationText = New System.Windows.Forms.Label()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.uiComServer = New System.Windows.Forms.TextBox()
      Me.SuspendLayout()
      '
      'Label1
      '
      resources.ApplyResources(Me.Label1, "Label1")
      Me.Label1.Name = "Label1"
      '
      'uiUserId
      '
      resources.ApplyResources(Me.uiUserId, "uiUserId")
      Me.uiUserId.Name = "uiUserId"
      '
      'uiCancel
      '
      resources.ApplyResources(Me.uiCancel, "uiCancel")
      Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.uiCancel.Name = "uiCancel"
      '
      'uiOK
      '
      resources.ApplyResources(Me.uiOK, "uiOK")
      Me.uiOK.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.uiOK.Name = "uiOK"
      '
      'uiPassword
      '
      resources.ApplyResources(Me.uiPassword, "uiPassword")
      Me.uiPassword.Name = "uiPassword"
      '
      'uiValidationText
      '
      resources.ApplyResources(Me.uiValidationText, "uiValidationText")
      Me.uiValidationText.ForeColor = System.Drawing.Color.Red
      Me.uiValidationText.Name = "uiValidationText"
      '
      'Label3
      '
      resources.ApplyResources(Me.Label3, "Label3")
      Me.Label3.Name = "Label3"
      '
      'uiComServer
      '
      resources.ApplyResources(Me.uiComServer, "uiComServer")
      Me.uiComServer.Name = "uiComServer"
      '
      'ComServerLogonDialog
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.uiComServer)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.uiValidationText)
      Me.Controls.Add(Me.uiPassword)
      Me.Controls.Add(Me.uiOK)
      Me.Controls.Add(Me.uiCancel)
      Me.Controls.Add(Me.uiUserId)
      Me.Controls.Add(Me.Label1)
      Me.Icon = Global.Basler.BESTCOMSPro.DeviceLibrary.My.Resources.BESTCOMSPro_SoftwareIcon
      Me.Name = "ComServerLogonDialog"
      Me.ShowIcon = False
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents uiUserId As System.Windows.Forms.TextBox
   Friend WithEvents uiCancel As System.Windows.Forms.Button
   Friend WithEvents uiOK As System.Windows.Forms.Button
   Friend WithEvents uiPassword As System.Windows.Forms.TextBox
   Friend WithEvents uiValidationText As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents uiComServer As System.Windows.Forms.TextBox
End Class
