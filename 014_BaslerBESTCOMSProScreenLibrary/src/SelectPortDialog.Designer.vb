<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectPortDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectPortDialog))
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiPortList = New DevExpress.XtraTreeList.TreeList()
        Me.colBlockName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colBlockNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        CType(Me.uiPortList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'uiPortList
        '
        Me.uiPortList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colBlockName, Me.colPortName, Me.colBlockNumber, Me.colPortNumber, Me.colPortType})
        resources.ApplyResources(Me.uiPortList, "uiPortList")
        Me.uiPortList.Name = "uiPortList"
        Me.uiPortList.OptionsBehavior.AllowExpandOnDblClick = False
        Me.uiPortList.OptionsPrint.UsePrintStyles = True
        Me.uiPortList.OptionsView.ShowIndicator = False
        Me.uiPortList.OptionsView.ShowRoot = False
        '
        'colBlockName
        '
        resources.ApplyResources(Me.colBlockName, "colBlockName")
        Me.colBlockName.FieldName = "BlockName"
        Me.colBlockName.Name = "colBlockName"
        Me.colBlockName.OptionsColumn.AllowEdit = False
        Me.colBlockName.OptionsColumn.AllowFocus = False
        Me.colBlockName.OptionsColumn.AllowMove = False
        Me.colBlockName.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colBlockName.OptionsColumn.ReadOnly = True
        '
        'colPortName
        '
        resources.ApplyResources(Me.colPortName, "colPortName")
        Me.colPortName.FieldName = "PortName"
        Me.colPortName.Name = "colPortName"
        Me.colPortName.OptionsColumn.AllowEdit = False
        Me.colPortName.OptionsColumn.AllowFocus = False
        Me.colPortName.OptionsColumn.AllowMove = False
        Me.colPortName.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colPortName.OptionsColumn.ReadOnly = True
        '
        'colBlockNumber
        '
        resources.ApplyResources(Me.colBlockNumber, "colBlockNumber")
        Me.colBlockNumber.FieldName = "BlockNumber"
        Me.colBlockNumber.Name = "colBlockNumber"
        '
        'colPortNumber
        '
        resources.ApplyResources(Me.colPortNumber, "colPortNumber")
        Me.colPortNumber.FieldName = "PortNumber"
        Me.colPortNumber.Name = "colPortNumber"
        '
        'colPortType
        '
        resources.ApplyResources(Me.colPortType, "colPortType")
        Me.colPortType.FieldName = "PortType"
        Me.colPortType.Name = "colPortType"
        '
        'SelectPortDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.uiPortList)
        Me.Controls.Add(Me.uiCancel)
        Me.Controls.Add(Me.uiOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SelectPortDialog"
        Me.ShowInTaskbar = False
        CType(Me.uiPortList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents colBlockName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colPortName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colBlockNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colPortNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colPortType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents uiPortList As DevExpress.XtraTreeList.TreeList
    Private WithEvents uiOK As System.Windows.Forms.Button
    Private WithEvents uiCancel As System.Windows.Forms.Button
End Class
