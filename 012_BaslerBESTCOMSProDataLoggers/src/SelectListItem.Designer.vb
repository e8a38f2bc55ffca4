<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectListItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectListItem))
        Me.uicboList = New System.Windows.Forms.ComboBox()
        Me.uilblCaption = New System.Windows.Forms.Label()
        Me.uibtnCancel = New System.Windows.Forms.Button()
        Me.uibtnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uicboList
        '
        Me.uicboList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uicboList.FormattingEnabled = True
        resources.ApplyResources(Me.uicboList, "uicboList")
        Me.uicboList.Name = "uicboList"
        '
        'uilblCaption
        '
        resources.ApplyResources(Me.uilblCaption, "uilblCaption")
        Me.uilblCaption.Name = "uilblCaption"
        '
        'uibtnCancel
        '
        Me.uibtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.uibtnCancel, "uibtnCancel")
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.UseVisualStyleBackColor = True
        '
        'uibtnOK
        '
        Me.uibtnOK.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.uibtnOK, "uibtnOK")
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.UseVisualStyleBackColor = True
        '
        'SelectListItem
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.Controls.Add(Me.uilblCaption)
        Me.Controls.Add(Me.uicboList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectListItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uicboList As System.Windows.Forms.ComboBox
    Friend WithEvents uilblCaption As System.Windows.Forms.Label
    Friend WithEvents uibtnOK As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
End Class
