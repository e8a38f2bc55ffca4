<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmsConfigurationView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmsConfigurationView))
        Me.uiAlarms = New DevExpress.XtraTreeList.TreeList()
        Me.colDescription = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colDisableNotifications = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.checkEditRepositoryItem = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colAlarmStructureID = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colStringID = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colBitNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.dsAlarmData = New System.Data.DataSet()
        Me.Alarms = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.uiAlarms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkEditRepositoryItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsAlarmData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Alarms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiAlarms
        '
        resources.ApplyResources(Me.uiAlarms, "uiAlarms")
        Me.uiAlarms.Appearance.EvenRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.uiAlarms.Appearance.EvenRow.Options.UseBackColor = true
        Me.uiAlarms.Appearance.OddRow.BackColor = System.Drawing.Color.Transparent
        Me.uiAlarms.Appearance.OddRow.Options.UseBackColor = true
        Me.uiAlarms.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDescription, Me.colDisableNotifications, Me.colAlarmStructureID, Me.colStringID, Me.colBitNumber})
        Me.uiAlarms.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsAlarmData, "Alarms.Description", true))
        Me.uiAlarms.DataSource = Me.dsAlarmData
        Me.uiAlarms.Name = "uiAlarms"
        Me.uiAlarms.OptionsBehavior.AllowIndeterminateCheckState = true
        Me.uiAlarms.OptionsMenu.EnableColumnMenu = false
        Me.uiAlarms.OptionsMenu.EnableFooterMenu = false
        Me.uiAlarms.OptionsView.EnableAppearanceEvenRow = true
        Me.uiAlarms.OptionsView.EnableAppearanceOddRow = true
        Me.uiAlarms.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.checkEditRepositoryItem})
        '
        'colDescription
        '
        Me.colDescription.FieldName = "Description"
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowEdit = false
        Me.colDescription.OptionsColumn.AllowMove = false
        Me.colDescription.OptionsColumn.AllowMoveToCustomizationForm = false
        Me.colDescription.OptionsColumn.AllowSort = false
        Me.colDescription.OptionsColumn.ShowInCustomizationForm = false
        '
        'colDisableNotifications
        '
        Me.colDisableNotifications.ColumnEdit = Me.checkEditRepositoryItem
        Me.colDisableNotifications.FieldName = "DisableNotification"
        Me.colDisableNotifications.Name = "colDisableNotifications"
        Me.colDisableNotifications.OptionsColumn.AllowMove = false
        Me.colDisableNotifications.OptionsColumn.AllowMoveToCustomizationForm = false
        Me.colDisableNotifications.OptionsColumn.AllowSort = false
        Me.colDisableNotifications.OptionsColumn.ShowInCustomizationForm = false
        resources.ApplyResources(Me.colDisableNotifications, "colDisableNotifications")
        '
        'checkEditRepositoryItem
        '
        resources.ApplyResources(Me.checkEditRepositoryItem, "checkEditRepositoryItem")
        Me.checkEditRepositoryItem.Name = "checkEditRepositoryItem"
        '
        'colAlarmStructureID
        '
        Me.colAlarmStructureID.FieldName = "AlarmStructureID"
        Me.colAlarmStructureID.Format.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colAlarmStructureID.Name = "colAlarmStructureID"
        resources.ApplyResources(Me.colAlarmStructureID, "colAlarmStructureID")
        '
        'colStringID
        '
        Me.colStringID.FieldName = "StringID"
        Me.colStringID.Format.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colStringID.Name = "colStringID"
        resources.ApplyResources(Me.colStringID, "colStringID")
        '
        'colBitNumber
        '
        Me.colBitNumber.FieldName = "BitNumber"
        Me.colBitNumber.Format.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colBitNumber.Name = "colBitNumber"
        resources.ApplyResources(Me.colBitNumber, "colBitNumber")
        '
        'dsAlarmData
        '
        Me.dsAlarmData.DataSetName = "dsAlarmData"
        Me.dsAlarmData.Tables.AddRange(New System.Data.DataTable() {Me.Alarms})
        '
        'Alarms
        '
        Me.Alarms.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn5, Me.DataColumn6, Me.DataColumn3, Me.DataColumn4, Me.DataColumn7})
        Me.Alarms.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"AlarmStructureID", "StringID"}, true)})
        Me.Alarms.PrimaryKey = New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4}
        Me.Alarms.TableName = "Alarms"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ID"
        Me.DataColumn1.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "ParentID"
        Me.DataColumn2.DataType = GetType(Integer)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Description"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "DisableNotification"
        Me.DataColumn6.DataType = GetType(Boolean)
        '
        'DataColumn3
        '
        Me.DataColumn3.AllowDBNull = false
        Me.DataColumn3.ColumnName = "AlarmStructureID"
        Me.DataColumn3.DataType = GetType(Integer)
        '
        'DataColumn4
        '
        Me.DataColumn4.AllowDBNull = false
        Me.DataColumn4.ColumnName = "StringID"
        Me.DataColumn4.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "BitNumber"
        Me.DataColumn7.DataType = GetType(Integer)
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = true
        Me.LabelControl1.Appearance.Options.UseTextOptions = true
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl1.Name = "LabelControl1"
        '
        'AlarmsConfigurationView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.uiAlarms)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "AlarmsConfigurationView"
        CType(Me.uiAlarms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEditRepositoryItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsAlarmData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Alarms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)

End Sub
    Private WithEvents uiAlarms As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Alarms As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Private WithEvents checkEditRepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents dsAlarmData As System.Data.DataSet
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents colDescription As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colDisableNotifications As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colAlarmStructureID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colStringID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colBitNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
