<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseBlocksDialogAdmin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseBlocksDialogAdmin))
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiSelectAll = New System.Windows.Forms.Button()
        Me.uiBlockList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiOK, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiCancel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSelectAll, 0, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        '
        'uiSelectAll
        '
        resources.ApplyResources(Me.uiSelectAll, "uiSelectAll")
        Me.uiSelectAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiSelectAll.Name = "uiSelectAll"
        '
        'uiBlockList
        '
        Me.uiBlockList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.uiBlockList.FullRowSelect = true
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.Name = "uiBlockList"
        Me.uiBlockList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.uiBlockList.UseCompatibleStateImageBehavior = false
        Me.uiBlockList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'PurchaseBlocksDialogAdmin
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.uiBlockList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "PurchaseBlocksDialogAdmin"
        Me.ShowInTaskbar = false
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents uiSelectAll As System.Windows.Forms.Button
    Friend WithEvents uiBlockList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
