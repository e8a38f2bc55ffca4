<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FindDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tlstBlocks = New DevExpress.XtraTreeList.TreeList()
        Me.colBlock = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colStatus = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cboWindow = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.txtHide = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.tlstBlocks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnFind, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnFind
        '
        resources.ApplyResources(Me.btnFind, "btnFind")
        Me.btnFind.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnFind.Name = "btnFind"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'tlstBlocks
        '
        resources.ApplyResources(Me.tlstBlocks, "tlstBlocks")
        Me.tlstBlocks.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colBlock, Me.colStatus, Me.colPortType, Me.colPortNumber})
        Me.tlstBlocks.Name = "tlstBlocks"
        Me.tlstBlocks.OptionsBehavior.Editable = False
        Me.tlstBlocks.OptionsBehavior.ImmediateEditor = False
        Me.tlstBlocks.OptionsMenu.EnableColumnMenu = False
        Me.tlstBlocks.OptionsMenu.EnableFooterMenu = False
        Me.tlstBlocks.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tlstBlocks.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tlstBlocks.OptionsView.ShowIndicator = False
        '
        'colBlock
        '
        resources.ApplyResources(Me.colBlock, "colBlock")
        Me.colBlock.FieldName = "Block"
        Me.colBlock.Name = "colBlock"
        Me.colBlock.OptionsColumn.AllowEdit = False
        '
        'colStatus
        '
        resources.ApplyResources(Me.colStatus, "colStatus")
        Me.colStatus.FieldName = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.OptionsColumn.AllowEdit = False
        '
        'colPortType
        '
        resources.ApplyResources(Me.colPortType, "colPortType")
        Me.colPortType.FieldName = "Port Type"
        Me.colPortType.Name = "colPortType"
        Me.colPortType.OptionsColumn.AllowEdit = False
        '
        'colPortNumber
        '
        resources.ApplyResources(Me.colPortNumber, "colPortNumber")
        Me.colPortNumber.FieldName = "Port Number"
        Me.colPortNumber.Name = "colPortNumber"
        '
        'cboWindow
        '
        Me.cboWindow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWindow.FormattingEnabled = True
        resources.ApplyResources(Me.cboWindow, "cboWindow")
        Me.cboWindow.Name = "cboWindow"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.Name = "txtSearch"
        '
        'txtHide
        '
        resources.ApplyResources(Me.txtHide, "txtHide")
        Me.txtHide.Name = "txtHide"
        '
        'FindDialog
        '
        Me.AcceptButton = Me.btnFind
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.txtHide)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboWindow)
        Me.Controls.Add(Me.tlstBlocks)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.tlstBlocks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlstBlocks As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colBlock As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents colStatus As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents colPortType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents colPortNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cboWindow As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents txtHide As System.Windows.Forms.TextBox

End Class
