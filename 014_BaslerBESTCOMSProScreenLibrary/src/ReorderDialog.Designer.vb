Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReorderDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReorderDialog))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.lstBlockOrder = New DevExpress.XtraTreeList.TreeList()
        Me.colOrder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiOrderEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.colBlock = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colId = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.btnMoveBottom = New System.Windows.Forms.Button()
        Me.btnMoveTop = New System.Windows.Forms.Button()
        Me.uiFind = New DevExpress.XtraEditors.TextEdit()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.lstBlockOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiOrderEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Image = My.Resources.Resources.down_arrow
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.ToolTip1.SetToolTip(Me.btnMoveDown, resources.GetString("btnMoveDown.ToolTip"))
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Image = My.Resources.Resources.up_arrow
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.ToolTip1.SetToolTip(Me.btnMoveUp, resources.GetString("btnMoveUp.ToolTip"))
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'lstBlockOrder
        '
        resources.ApplyResources(Me.lstBlockOrder, "lstBlockOrder")
        Me.lstBlockOrder.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colOrder, Me.colBlock, Me.colId})
        Me.lstBlockOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstBlockOrder.Name = "lstBlockOrder"
        Me.lstBlockOrder.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
        Me.lstBlockOrder.OptionsDragAndDrop.ExpandNodeOnDrag = False
        Me.lstBlockOrder.OptionsMenu.EnableColumnMenu = False
        Me.lstBlockOrder.OptionsNavigation.MoveOnEdit = False
        Me.lstBlockOrder.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.lstBlockOrder.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.lstBlockOrder.OptionsView.ShowIndicator = False
        Me.lstBlockOrder.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiOrderEdit})
        '
        'colOrder
        '
        Me.colOrder.AppearanceCell.Options.UseTextOptions = True
        Me.colOrder.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colOrder, "colOrder")
        Me.colOrder.ColumnEdit = Me.uiOrderEdit
        Me.colOrder.FieldName = "Order"
        Me.colOrder.Name = "colOrder"
        '
        'uiOrderEdit
        '
        resources.ApplyResources(Me.uiOrderEdit, "uiOrderEdit")
        Me.uiOrderEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiOrderEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiOrderEdit.Buttons1"), CType(resources.GetObject("uiOrderEdit.Buttons2"), Integer), CType(resources.GetObject("uiOrderEdit.Buttons3"), Boolean), CType(resources.GetObject("uiOrderEdit.Buttons4"), Boolean), CType(resources.GetObject("uiOrderEdit.Buttons5"), Boolean), CType(resources.GetObject("uiOrderEdit.Buttons6"), DevExpress.XtraEditors.ImageLocation), CType(My.Resources.Resources.enter_arrow, System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, resources.GetString("uiOrderEdit.Buttons7"), resources.GetObject("uiOrderEdit.Buttons8"), CType(resources.GetObject("uiOrderEdit.Buttons9"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiOrderEdit.Buttons10"), Boolean))})
        Me.uiOrderEdit.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.uiOrderEdit.DisplayFormat.FormatString = "N0"
        Me.uiOrderEdit.EditFormat.FormatString = "N0"
        Me.uiOrderEdit.Mask.EditMask = resources.GetString("uiOrderEdit.Mask.EditMask")
        Me.uiOrderEdit.Mask.MaskType = CType(resources.GetObject("uiOrderEdit.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiOrderEdit.Name = "uiOrderEdit"
        '
        'colBlock
        '
        resources.ApplyResources(Me.colBlock, "colBlock")
        Me.colBlock.FieldName = "BlockName"
        Me.colBlock.Name = "colBlock"
        Me.colBlock.OptionsColumn.AllowEdit = False
        Me.colBlock.OptionsColumn.ReadOnly = True
        '
        'colId
        '
        resources.ApplyResources(Me.colId, "colId")
        Me.colId.FieldName = "Id"
        Me.colId.Name = "colId"
        '
        'btnMoveBottom
        '
        resources.ApplyResources(Me.btnMoveBottom, "btnMoveBottom")
        Me.btnMoveBottom.Image = My.Resources.Resources.double_chevron_down_arrow
        Me.btnMoveBottom.Name = "btnMoveBottom"
        Me.ToolTip1.SetToolTip(Me.btnMoveBottom, resources.GetString("btnMoveBottom.ToolTip"))
        Me.btnMoveBottom.UseVisualStyleBackColor = True
        '
        'btnMoveTop
        '
        resources.ApplyResources(Me.btnMoveTop, "btnMoveTop")
        Me.btnMoveTop.Image = My.Resources.Resources.double_chevron_up_arrow
        Me.btnMoveTop.Name = "btnMoveTop"
        Me.ToolTip1.SetToolTip(Me.btnMoveTop, resources.GetString("btnMoveTop.ToolTip"))
        Me.btnMoveTop.UseVisualStyleBackColor = True
        '
        'uiFind
        '
        resources.ApplyResources(Me.uiFind, "uiFind")
        Me.uiFind.Name = "uiFind"
        '
        'btnPrevious
        '
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.Image = My.Resources.Resources.left_arrow
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Image = My.Resources.Resources.right_arrow
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'ReorderDialog
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.uiFind)
        Me.Controls.Add(Me.lstBlockOrder)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveTop)
        Me.Controls.Add(Me.btnMoveBottom)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ReorderDialog"
        Me.ShowInTaskbar = False
        CType(Me.lstBlockOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiOrderEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnMoveUp As System.Windows.Forms.Button
    Private WithEvents btnMoveDown As Button
    Protected WithEvents lstBlockOrder As TreeList
    Protected WithEvents colId As TreeListColumn
    Protected WithEvents colBlock As TreeListColumn
    Protected WithEvents colOrder As TreeListColumn
    Friend WithEvents uiOrderEdit As RepositoryItemButtonEdit
    Private WithEvents btnMoveBottom As Button
    Private WithEvents btnMoveTop As Button
    Private WithEvents uiFind As TextEdit
    Private WithEvents btnPrevious As Button
    Private WithEvents btnNext As Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
