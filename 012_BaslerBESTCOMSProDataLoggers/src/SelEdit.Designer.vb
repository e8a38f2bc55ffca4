<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelEdit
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelEdit))
        Me.uiSel = New System.Windows.Forms.PictureBox()
        Me.uibtnCancel = New System.Windows.Forms.Button()
        Me.uibtnOK = New System.Windows.Forms.Button()
        Me.uiTablePanel = New System.Windows.Forms.Panel()
        Me.uiTable = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.uiTmrShown = New System.Windows.Forms.Timer(Me.components)
        Me.uiPanelLoading = New System.Windows.Forms.Panel()
        CType(Me.uiSel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.uiTablePanel.SuspendLayout
        Me.uiPanelLoading.SuspendLayout
        Me.SuspendLayout
        '
        'uiSel
        '
        resources.ApplyResources(Me.uiSel, "uiSel")
        Me.uiSel.BackColor = System.Drawing.Color.Transparent
        Me.uiSel.Name = "uiSel"
        Me.uiSel.TabStop = false
        '
        'uibtnCancel
        '
        resources.ApplyResources(Me.uibtnCancel, "uibtnCancel")
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.UseVisualStyleBackColor = true
        '
        'uibtnOK
        '
        resources.ApplyResources(Me.uibtnOK, "uibtnOK")
        Me.uibtnOK.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.UseVisualStyleBackColor = true
        '
        'uiTablePanel
        '
        resources.ApplyResources(Me.uiTablePanel, "uiTablePanel")
        Me.uiTablePanel.Controls.Add(Me.uiTable)
        Me.uiTablePanel.Name = "uiTablePanel"
        '
        'uiTable
        '
        resources.ApplyResources(Me.uiTable, "uiTable")
        Me.uiTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.uiTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.uiTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.uiTable.Name = "uiTable"
        '
        'lblLoading
        '
        resources.ApplyResources(Me.lblLoading, "lblLoading")
        Me.lblLoading.Name = "lblLoading"
        '
        'uiTmrShown
        '
        Me.uiTmrShown.Interval = 250
        '
        'uiPanelLoading
        '
        resources.ApplyResources(Me.uiPanelLoading, "uiPanelLoading")
        Me.uiPanelLoading.BackColor = System.Drawing.Color.Gainsboro
        Me.uiPanelLoading.Controls.Add(Me.lblLoading)
        Me.uiPanelLoading.Name = "uiPanelLoading"
        '
        'SelEdit
        '
        Me.AcceptButton = Me.uibtnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.uibtnCancel
        Me.ControlBox = false
        Me.Controls.Add(Me.uiPanelLoading)
        Me.Controls.Add(Me.uiTablePanel)
        Me.Controls.Add(Me.uiSel)
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "SelEdit"
        Me.ShowInTaskbar = false
        CType(Me.uiSel,System.ComponentModel.ISupportInitialize).EndInit
        Me.uiTablePanel.ResumeLayout(false)
        Me.uiTablePanel.PerformLayout
        Me.uiPanelLoading.ResumeLayout(false)
        Me.uiPanelLoading.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents uibtnOK As System.Windows.Forms.Button
    Friend WithEvents uiSel As System.Windows.Forms.PictureBox
    Friend WithEvents uiTablePanel As System.Windows.Forms.Panel
    Friend WithEvents uiTable As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents uiTmrShown As System.Windows.Forms.Timer
    Friend WithEvents uiPanelLoading As System.Windows.Forms.Panel
End Class
