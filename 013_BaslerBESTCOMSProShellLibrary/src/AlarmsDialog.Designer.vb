<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmsDialog))
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.uiAlarmsGrid = New DevExpress.XtraGrid.GridControl()
        Me.uiAlarmsView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcController = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSource = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSetDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcClearedDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcPluginID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.uiAlarmsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAlarmsView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Name = "uiRefresh"
        Me.uiRefresh.UseVisualStyleBackColor = True
        '
        'uiAlarmsGrid
        '
        resources.ApplyResources(Me.uiAlarmsGrid, "uiAlarmsGrid")
        Me.uiAlarmsGrid.MainView = Me.uiAlarmsView
        Me.uiAlarmsGrid.Name = "uiAlarmsGrid"
        Me.uiAlarmsGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiAlarmsView})
        '
        'uiAlarmsView
        '
        Me.uiAlarmsView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcController, Me.gcSource, Me.gcDescription, Me.gcStatus, Me.gcSetDate, Me.gcClearedDate, Me.gcPluginID})
        Me.uiAlarmsView.GridControl = Me.uiAlarmsGrid
        Me.uiAlarmsView.GroupCount = 2
        resources.ApplyResources(Me.uiAlarmsView, "uiAlarmsView")
        Me.uiAlarmsView.Name = "uiAlarmsView"
        Me.uiAlarmsView.OptionsClipboard.CopyColumnHeaders = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiAlarmsView.OptionsBehavior.Editable = False
        Me.uiAlarmsView.OptionsBehavior.ReadOnly = True
        Me.uiAlarmsView.OptionsCustomization.AllowColumnMoving = False
        Me.uiAlarmsView.OptionsCustomization.AllowFilter = False
        Me.uiAlarmsView.OptionsCustomization.AllowGroup = False
        Me.uiAlarmsView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiAlarmsView.OptionsCustomization.AllowSort = False
        Me.uiAlarmsView.OptionsPrint.AutoWidth = False
        Me.uiAlarmsView.OptionsPrint.PrintDetails = True
        Me.uiAlarmsView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiAlarmsView.OptionsSelection.InvertSelection = True
        Me.uiAlarmsView.OptionsView.ShowGroupPanel = False
        Me.uiAlarmsView.OptionsView.ShowIndicator = False
        Me.uiAlarmsView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcController, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcSource, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'gcController
        '
        resources.ApplyResources(Me.gcController, "gcController")
        Me.gcController.FieldName = "[Controller]"
        Me.gcController.Name = "gcController"
        Me.gcController.UnboundExpression = "[Controller] + ' (ID: ' + [PluginID] +')'"
        Me.gcController.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'gcSource
        '
        Me.gcSource.AppearanceCell.Options.UseTextOptions = True
        Me.gcSource.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        resources.ApplyResources(Me.gcSource, "gcSource")
        Me.gcSource.FieldName = "Source"
        Me.gcSource.Name = "gcSource"
        Me.gcSource.OptionsColumn.AllowEdit = False
        Me.gcSource.OptionsColumn.AllowMove = False
        Me.gcSource.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        '
        'gcDescription
        '
        resources.ApplyResources(Me.gcDescription, "gcDescription")
        Me.gcDescription.FieldName = "Description"
        Me.gcDescription.Name = "gcDescription"
        Me.gcDescription.OptionsColumn.AllowMove = False
        '
        'gcStatus
        '
        resources.ApplyResources(Me.gcStatus, "gcStatus")
        Me.gcStatus.FieldName = "Status"
        Me.gcStatus.Name = "gcStatus"
        Me.gcStatus.OptionsColumn.AllowMove = False
        '
        'gcSetDate
        '
        resources.ApplyResources(Me.gcSetDate, "gcSetDate")
        Me.gcSetDate.FieldName = "SetDate"
        Me.gcSetDate.Name = "gcSetDate"
        Me.gcSetDate.OptionsColumn.AllowMove = False
        '
        'gcClearedDate
        '
        resources.ApplyResources(Me.gcClearedDate, "gcClearedDate")
        Me.gcClearedDate.FieldName = "ClearedDate"
        Me.gcClearedDate.Name = "gcClearedDate"
        Me.gcClearedDate.OptionsColumn.AllowMove = False
        '
        'gcPluginID
        '
        resources.ApplyResources(Me.gcPluginID, "gcPluginID")
        Me.gcPluginID.FieldName = "[PluginID]"
        Me.gcPluginID.Name = "gcPluginID"
        Me.gcPluginID.OptionsColumn.AllowMove = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRefresh)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'AlarmsDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiAlarmsGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "AlarmsDialog"
        CType(Me.uiAlarmsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAlarmsView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiRefresh As System.Windows.Forms.Button
    Friend WithEvents uiAlarmsGrid As DevExpress.XtraGrid.GridControl
    Private WithEvents uiAlarmsView As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents gcController As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcSource As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcDescription As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcSetDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcClearedDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcPluginID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
