<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmsView
    Inherits MainLibrary.BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmsView))
        Me.uiAlarmsGrid = New DevExpress.XtraGrid.GridControl()
        Me.uiAlarmsView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcController = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSource = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSetDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcClearedDate = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.uiAlarmsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAlarmsView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.uiAlarmsView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcController, Me.gcSource, Me.gcDescription, Me.gcStatus, Me.gcSetDate, Me.gcClearedDate})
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
        Me.gcController.FieldName = "Controller"
        Me.gcController.Name = "gcController"
        Me.gcController.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcController.OptionsColumn.AllowMove = False
        Me.gcController.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        '
        'gcSource
        '
        resources.ApplyResources(Me.gcSource, "gcSource")
        Me.gcSource.FieldName = "Source"
        Me.gcSource.Name = "gcSource"
        Me.gcSource.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcSource.OptionsColumn.AllowMove = False
        Me.gcSource.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        '
        'gcDescription
        '
        resources.ApplyResources(Me.gcDescription, "gcDescription")
        Me.gcDescription.FieldName = "Description"
        Me.gcDescription.Name = "gcDescription"
        '
        'gcStatus
        '
        resources.ApplyResources(Me.gcStatus, "gcStatus")
        Me.gcStatus.FieldName = "Status"
        Me.gcStatus.Name = "gcStatus"
        '
        'gcSetDate
        '
        resources.ApplyResources(Me.gcSetDate, "gcSetDate")
        Me.gcSetDate.FieldName = "SetDate"
        Me.gcSetDate.Name = "gcSetDate"
        '
        'gcClearedDate
        '
        resources.ApplyResources(Me.gcClearedDate, "gcClearedDate")
        Me.gcClearedDate.FieldName = "ClearedDate"
        Me.gcClearedDate.Name = "gcClearedDate"
        '
        'AlarmsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiAlarmsGrid)
        Me.Name = "AlarmsView"
        Me.ShowIcon = False
        CType(Me.uiAlarmsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAlarmsView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiAlarmsGrid As DevExpress.XtraGrid.GridControl
    Private WithEvents uiAlarmsView As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents gcSource As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcDescription As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcSetDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcClearedDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcController As DevExpress.XtraGrid.Columns.GridColumn
End Class
