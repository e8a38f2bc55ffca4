<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationDialog))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiCompanyName = New System.Windows.Forms.TextBox()
        Me.uiEmail = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiActivationKey = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uiActivate = New System.Windows.Forms.Button()
        Me.lblActivateStatus = New System.Windows.Forms.Label()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActivationError = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActivationRequest = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiCopy = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiCompanyName
        '
        resources.ApplyResources(Me.uiCompanyName, "uiCompanyName")
        Me.uiCompanyName.Name = "uiCompanyName"
        '
        'uiEmail
        '
        resources.ApplyResources(Me.uiEmail, "uiEmail")
        Me.uiEmail.Name = "uiEmail"
        Me.uiEmail.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.FlowLayoutPanel2.SetFlowBreak(Me.Label5, True)
        Me.Label5.Name = "Label5"
        '
        'uiActivationKey
        '
        resources.ApplyResources(Me.uiActivationKey, "uiActivationKey")
        Me.uiActivationKey.Name = "uiActivationKey"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'uiActivate
        '
        resources.ApplyResources(Me.uiActivate, "uiActivate")
        Me.uiActivate.Name = "uiActivate"
        Me.uiActivate.UseVisualStyleBackColor = True
        '
        'lblActivateStatus
        '
        resources.ApplyResources(Me.lblActivateStatus, "lblActivateStatus")
        Me.lblActivateStatus.Name = "lblActivateStatus"
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiActivate)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblActivateStatus)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiActivationError
        '
        resources.ApplyResources(Me.uiActivationError, "uiActivationError")
        Me.uiActivationError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiActivationError.Name = "uiActivationError"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCompanyName)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiEmail)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiActivationRequest)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiActivationRequest
        '
        resources.ApplyResources(Me.uiActivationRequest, "uiActivationRequest")
        Me.uiActivationRequest.Name = "uiActivationRequest"
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiActivationError)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel7)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel5.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiCopy)
        Me.FlowLayoutPanel7.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiCopy
        '
        resources.ApplyResources(Me.uiCopy, "uiCopy")
        Me.uiCopy.Name = "uiCopy"
        Me.uiCopy.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiActivationKey)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ActivationDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.uiClose
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivationDialog"
        Me.ShowInTaskbar = False
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel6 As FlowLayoutPanel
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents Label1 As Label
    Private WithEvents Label5 As Label
    Private WithEvents Label6 As Label
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents uiActivationRequest As TextBox
    Private WithEvents uiCompanyName As TextBox
    Private WithEvents uiEmail As Button
    Private WithEvents uiActivationKey As TextBox
    Private WithEvents uiActivate As Button
    Private WithEvents lblActivateStatus As Label
    Private WithEvents uiClose As Button
    Private WithEvents uiActivationError As Label
    Private WithEvents FlowLayoutPanel7 As FlowLayoutPanel
    Private WithEvents uiCopy As Button
    Private WithEvents Label2 As Label
End Class
