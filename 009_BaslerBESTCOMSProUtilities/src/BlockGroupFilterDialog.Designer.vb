<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockGroupFilterDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockGroupFilterDialog))
        Me.uiGroups = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiCheckAll = New System.Windows.Forms.Button()
        Me.uiUncheckAll = New System.Windows.Forms.Button()
        Me.uiInvert = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        CType(Me.uiGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiGroups
        '
        resources.ApplyResources(Me.uiGroups, "uiGroups")
        Me.uiGroups.CheckOnClick = True
        Me.uiGroups.HorizontalScrollbar = True
        Me.uiGroups.Name = "uiGroups"
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'uiCheckAll
        '
        resources.ApplyResources(Me.uiCheckAll, "uiCheckAll")
        Me.uiCheckAll.Name = "uiCheckAll"
        Me.uiCheckAll.UseVisualStyleBackColor = True
        '
        'uiUncheckAll
        '
        resources.ApplyResources(Me.uiUncheckAll, "uiUncheckAll")
        Me.uiUncheckAll.Name = "uiUncheckAll"
        Me.uiUncheckAll.UseVisualStyleBackColor = True
        '
        'uiInvert
        '
        resources.ApplyResources(Me.uiInvert, "uiInvert")
        Me.uiInvert.Name = "uiInvert"
        Me.uiInvert.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'BlockGroupFilterDialog
        '
        Me.AcceptButton = Me.uiClose
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.uiCancel)
        Me.Controls.Add(Me.uiInvert)
        Me.Controls.Add(Me.uiUncheckAll)
        Me.Controls.Add(Me.uiCheckAll)
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiApply)
        Me.Controls.Add(Me.uiGroups)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "BlockGroupFilterDialog"
        CType(Me.uiGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents uiGroups As DevExpress.XtraEditors.CheckedListBoxControl
    Private WithEvents uiApply As System.Windows.Forms.Button
    Private WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiCheckAll As System.Windows.Forms.Button
    Friend WithEvents uiUncheckAll As System.Windows.Forms.Button
    Friend WithEvents uiInvert As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button

End Class
