<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmHistoryView2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmHistoryView2))
        Me.uiTabControl = New System.Windows.Forms.TabControl()
        Me.uiHistoryTab = New System.Windows.Forms.TabPage()
        Me.uiAlarmHistoryLegend = New DevExpress.XtraEditors.LabelControl()
        Me.uiHistoryGridControl = New DevExpress.XtraGrid.GridControl()
        Me.uiHistoryGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uiHistoryControllerType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryState = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryControllerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryTimeValue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiHistoryLogID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiDeviceLogTab = New System.Windows.Forms.TabPage()
        Me.uiDeviceLogLegend = New DevExpress.XtraEditors.LabelControl()
        Me.uiDeviceLogGridControl = New DevExpress.XtraGrid.GridControl()
        Me.uiDeviceLogGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uiDeviceLogController = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiDeviceLogTimeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiDeviceLogDescriptionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiDeviceLogStateColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiDeviceLogID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiExport = New System.Windows.Forms.Button()
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiContentPanel = New System.Windows.Forms.Panel()
        Me.uiHistoryTimer = New System.Windows.Forms.Timer(Me.components)
        Me.uiDeviceLogTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.uiTools = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsExport = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsClear = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsClearAll = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsClearAlarms = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsClearEvents = New DevExpress.XtraBars.BarButtonItem()
        Me.uiShowAllDevices = New DevExpress.XtraBars.BarCheckItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiTabControl.SuspendLayout()
        Me.uiHistoryTab.SuspendLayout()
        CType(Me.uiHistoryGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiHistoryGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiDeviceLogTab.SuspendLayout()
        CType(Me.uiDeviceLogGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiDeviceLogGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiContentPanel.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiTabControl
        '
        Me.uiTabControl.Controls.Add(Me.uiHistoryTab)
        Me.uiTabControl.Controls.Add(Me.uiDeviceLogTab)
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedIndex = 0
        '
        'uiHistoryTab
        '
        Me.uiHistoryTab.Controls.Add(Me.uiAlarmHistoryLegend)
        Me.uiHistoryTab.Controls.Add(Me.uiHistoryGridControl)
        resources.ApplyResources(Me.uiHistoryTab, "uiHistoryTab")
        Me.uiHistoryTab.Name = "uiHistoryTab"
        Me.uiHistoryTab.UseVisualStyleBackColor = True
        '
        'uiAlarmHistoryLegend
        '
        Me.uiAlarmHistoryLegend.Appearance.BackColor = CType(resources.GetObject("uiAlarmHistoryLegend.Appearance.BackColor"), System.Drawing.Color)
        Me.uiAlarmHistoryLegend.Appearance.Font = CType(resources.GetObject("uiAlarmHistoryLegend.Appearance.Font"), System.Drawing.Font)
        Me.uiAlarmHistoryLegend.Appearance.ForeColor = CType(resources.GetObject("uiAlarmHistoryLegend.Appearance.ForeColor"), System.Drawing.Color)
        resources.ApplyResources(Me.uiAlarmHistoryLegend, "uiAlarmHistoryLegend")
        Me.uiAlarmHistoryLegend.Name = "uiAlarmHistoryLegend"
        '
        'uiHistoryGridControl
        '
        resources.ApplyResources(Me.uiHistoryGridControl, "uiHistoryGridControl")
        Me.uiHistoryGridControl.MainView = Me.uiHistoryGridView
        Me.uiHistoryGridControl.Name = "uiHistoryGridControl"
        Me.uiHistoryGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiHistoryGridView})
        '
        'uiHistoryGridView
        '
        Me.uiHistoryGridView.Appearance.EvenRow.BackColor = CType(resources.GetObject("uiHistoryGridView.Appearance.EvenRow.BackColor"), System.Drawing.Color)
        Me.uiHistoryGridView.Appearance.EvenRow.Options.UseBackColor = True
        Me.uiHistoryGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.uiHistoryControllerType, Me.uiHistoryTime, Me.uiHistoryDescription, Me.uiHistoryState, Me.uiHistoryControllerID, Me.uiHistoryTimeValue, Me.uiHistoryLogID})
        Me.uiHistoryGridView.GridControl = Me.uiHistoryGridControl
        Me.uiHistoryGridView.GroupCount = 1
        resources.ApplyResources(Me.uiHistoryGridView, "uiHistoryGridView")
        Me.uiHistoryGridView.Name = "uiHistoryGridView"
        Me.uiHistoryGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiHistoryGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiHistoryGridView.OptionsBehavior.Editable = False
        Me.uiHistoryGridView.OptionsBehavior.ReadOnly = True
        Me.uiHistoryGridView.OptionsCustomization.AllowColumnMoving = False
        Me.uiHistoryGridView.OptionsCustomization.AllowFilter = False
        Me.uiHistoryGridView.OptionsCustomization.AllowGroup = False
        Me.uiHistoryGridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiHistoryGridView.OptionsCustomization.AllowSort = False
        Me.uiHistoryGridView.OptionsMenu.EnableColumnMenu = False
        Me.uiHistoryGridView.OptionsMenu.EnableFooterMenu = False
        Me.uiHistoryGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiHistoryGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiHistoryGridView.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiHistoryGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiHistoryGridView.OptionsView.EnableAppearanceEvenRow = True
        Me.uiHistoryGridView.OptionsView.EnableAppearanceOddRow = True
        Me.uiHistoryGridView.OptionsView.ShowGroupPanel = False
        Me.uiHistoryGridView.OptionsView.ShowIndicator = False
        Me.uiHistoryGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.uiHistoryControllerType, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.uiHistoryTimeValue, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.uiHistoryLogID, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'uiHistoryControllerType
        '
        resources.ApplyResources(Me.uiHistoryControllerType, "uiHistoryControllerType")
        Me.uiHistoryControllerType.FieldName = "[ControllerName]"
        Me.uiHistoryControllerType.Name = "uiHistoryControllerType"
        Me.uiHistoryControllerType.UnboundExpression = "[ControllerName] + ' - ' + [ControllerID]"
        Me.uiHistoryControllerType.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'uiHistoryTime
        '
        resources.ApplyResources(Me.uiHistoryTime, "uiHistoryTime")
        Me.uiHistoryTime.FieldName = "Time"
        Me.uiHistoryTime.Name = "uiHistoryTime"
        '
        'uiHistoryDescription
        '
        resources.ApplyResources(Me.uiHistoryDescription, "uiHistoryDescription")
        Me.uiHistoryDescription.FieldName = "Description"
        Me.uiHistoryDescription.Name = "uiHistoryDescription"
        '
        'uiHistoryState
        '
        resources.ApplyResources(Me.uiHistoryState, "uiHistoryState")
        Me.uiHistoryState.FieldName = "State"
        Me.uiHistoryState.Name = "uiHistoryState"
        '
        'uiHistoryControllerID
        '
        resources.ApplyResources(Me.uiHistoryControllerID, "uiHistoryControllerID")
        Me.uiHistoryControllerID.DisplayFormat.FormatString = "{0:X8}"
        Me.uiHistoryControllerID.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiHistoryControllerID.FieldName = "ControllerID"
        Me.uiHistoryControllerID.Name = "uiHistoryControllerID"
        '
        'uiHistoryTimeValue
        '
        resources.ApplyResources(Me.uiHistoryTimeValue, "uiHistoryTimeValue")
        Me.uiHistoryTimeValue.FieldName = "TimeValue"
        Me.uiHistoryTimeValue.Name = "uiHistoryTimeValue"
        '
        'uiHistoryLogID
        '
        resources.ApplyResources(Me.uiHistoryLogID, "uiHistoryLogID")
        Me.uiHistoryLogID.DisplayFormat.FormatString = "D5"
        Me.uiHistoryLogID.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiHistoryLogID.FieldName = "LogID"
        Me.uiHistoryLogID.Name = "uiHistoryLogID"
        Me.uiHistoryLogID.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        '
        'uiDeviceLogTab
        '
        Me.uiDeviceLogTab.Controls.Add(Me.uiDeviceLogLegend)
        Me.uiDeviceLogTab.Controls.Add(Me.uiDeviceLogGridControl)
        resources.ApplyResources(Me.uiDeviceLogTab, "uiDeviceLogTab")
        Me.uiDeviceLogTab.Name = "uiDeviceLogTab"
        Me.uiDeviceLogTab.UseVisualStyleBackColor = True
        '
        'uiDeviceLogLegend
        '
        Me.uiDeviceLogLegend.Appearance.BackColor = CType(resources.GetObject("uiDeviceLogLegend.Appearance.BackColor"), System.Drawing.Color)
        Me.uiDeviceLogLegend.Appearance.Font = CType(resources.GetObject("uiDeviceLogLegend.Appearance.Font"), System.Drawing.Font)
        Me.uiDeviceLogLegend.Appearance.ForeColor = CType(resources.GetObject("uiDeviceLogLegend.Appearance.ForeColor"), System.Drawing.Color)
        resources.ApplyResources(Me.uiDeviceLogLegend, "uiDeviceLogLegend")
        Me.uiDeviceLogLegend.Name = "uiDeviceLogLegend"
        '
        'uiDeviceLogGridControl
        '
        resources.ApplyResources(Me.uiDeviceLogGridControl, "uiDeviceLogGridControl")
        Me.uiDeviceLogGridControl.MainView = Me.uiDeviceLogGridView
        Me.uiDeviceLogGridControl.Name = "uiDeviceLogGridControl"
        Me.uiDeviceLogGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiDeviceLogGridView})
        '
        'uiDeviceLogGridView
        '
        Me.uiDeviceLogGridView.Appearance.EvenRow.BackColor = CType(resources.GetObject("uiDeviceLogGridView.Appearance.EvenRow.BackColor"), System.Drawing.Color)
        Me.uiDeviceLogGridView.Appearance.EvenRow.Options.UseBackColor = True
        Me.uiDeviceLogGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.uiDeviceLogController, Me.uiDeviceLogTimeColumn, Me.uiDeviceLogDescriptionColumn, Me.uiDeviceLogStateColumn, Me.uiDeviceLogID})
        Me.uiDeviceLogGridView.GridControl = Me.uiDeviceLogGridControl
        Me.uiDeviceLogGridView.Name = "uiDeviceLogGridView"
        Me.uiDeviceLogGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiDeviceLogGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiDeviceLogGridView.OptionsBehavior.Editable = False
        Me.uiDeviceLogGridView.OptionsBehavior.ReadOnly = True
        Me.uiDeviceLogGridView.OptionsCustomization.AllowColumnMoving = False
        Me.uiDeviceLogGridView.OptionsCustomization.AllowFilter = False
        Me.uiDeviceLogGridView.OptionsCustomization.AllowGroup = False
        Me.uiDeviceLogGridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiDeviceLogGridView.OptionsCustomization.AllowSort = False
        Me.uiDeviceLogGridView.OptionsMenu.EnableColumnMenu = False
        Me.uiDeviceLogGridView.OptionsMenu.EnableFooterMenu = False
        Me.uiDeviceLogGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiDeviceLogGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiDeviceLogGridView.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiDeviceLogGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiDeviceLogGridView.OptionsView.EnableAppearanceEvenRow = True
        Me.uiDeviceLogGridView.OptionsView.EnableAppearanceOddRow = True
        Me.uiDeviceLogGridView.OptionsView.ShowGroupPanel = False
        Me.uiDeviceLogGridView.OptionsView.ShowIndicator = False
        Me.uiDeviceLogGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.uiDeviceLogID, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'uiDeviceLogController
        '
        resources.ApplyResources(Me.uiDeviceLogController, "uiDeviceLogController")
        Me.uiDeviceLogController.FieldName = "[ControllerName]"
        Me.uiDeviceLogController.Name = "uiDeviceLogController"
        Me.uiDeviceLogController.UnboundExpression = "[ControllerName] + ' - ' + [ControllerID]"
        Me.uiDeviceLogController.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'uiDeviceLogTimeColumn
        '
        resources.ApplyResources(Me.uiDeviceLogTimeColumn, "uiDeviceLogTimeColumn")
        Me.uiDeviceLogTimeColumn.FieldName = "Time"
        Me.uiDeviceLogTimeColumn.Name = "uiDeviceLogTimeColumn"
        '
        'uiDeviceLogDescriptionColumn
        '
        resources.ApplyResources(Me.uiDeviceLogDescriptionColumn, "uiDeviceLogDescriptionColumn")
        Me.uiDeviceLogDescriptionColumn.FieldName = "Description"
        Me.uiDeviceLogDescriptionColumn.Name = "uiDeviceLogDescriptionColumn"
        '
        'uiDeviceLogStateColumn
        '
        resources.ApplyResources(Me.uiDeviceLogStateColumn, "uiDeviceLogStateColumn")
        Me.uiDeviceLogStateColumn.FieldName = "State"
        Me.uiDeviceLogStateColumn.Name = "uiDeviceLogStateColumn"
        '
        'uiDeviceLogID
        '
        resources.ApplyResources(Me.uiDeviceLogID, "uiDeviceLogID")
        Me.uiDeviceLogID.DisplayFormat.FormatString = "D5"
        Me.uiDeviceLogID.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiDeviceLogID.FieldName = "LogID"
        Me.uiDeviceLogID.Name = "uiDeviceLogID"
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Name = "uiExport"
        Me.uiExport.UseVisualStyleBackColor = True
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Name = "uiRefresh"
        Me.uiRefresh.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiExport)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRefresh)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiContentPanel
        '
        Me.uiContentPanel.Controls.Add(Me.uiTabControl)
        resources.ApplyResources(Me.uiContentPanel, "uiContentPanel")
        Me.uiContentPanel.Name = "uiContentPanel"
        '
        'uiHistoryTimer
        '
        Me.uiHistoryTimer.Interval = 500
        '
        'uiDeviceLogTimer
        '
        Me.uiDeviceLogTimer.Interval = 500
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiTools, Me.uiToolsClear, Me.uiToolsClearAlarms, Me.uiToolsClearEvents, Me.uiToolsClearAll, Me.uiShowAllDevices, Me.uiToolsExport, Me.uiToolsRefresh})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 9
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiTools)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'uiTools
        '
        resources.ApplyResources(Me.uiTools, "uiTools")
        Me.uiTools.Id = 0
        Me.uiTools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsExport), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsClear), New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowAllDevices, True)})
        Me.uiTools.Name = "uiTools"
        '
        'uiToolsExport
        '
        resources.ApplyResources(Me.uiToolsExport, "uiToolsExport")
        Me.uiToolsExport.Id = 7
        Me.uiToolsExport.Name = "uiToolsExport"
        '
        'uiToolsRefresh
        '
        resources.ApplyResources(Me.uiToolsRefresh, "uiToolsRefresh")
        Me.uiToolsRefresh.Id = 8
        Me.uiToolsRefresh.Name = "uiToolsRefresh"
        '
        'uiToolsClear
        '
        resources.ApplyResources(Me.uiToolsClear, "uiToolsClear")
        Me.uiToolsClear.Id = 1
        Me.uiToolsClear.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsClearAll), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsClearAlarms), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsClearEvents)})
        Me.uiToolsClear.Name = "uiToolsClear"
        '
        'uiToolsClearAll
        '
        resources.ApplyResources(Me.uiToolsClearAll, "uiToolsClearAll")
        Me.uiToolsClearAll.Id = 5
        Me.uiToolsClearAll.Name = "uiToolsClearAll"
        '
        'uiToolsClearAlarms
        '
        resources.ApplyResources(Me.uiToolsClearAlarms, "uiToolsClearAlarms")
        Me.uiToolsClearAlarms.Id = 3
        Me.uiToolsClearAlarms.Name = "uiToolsClearAlarms"
        '
        'uiToolsClearEvents
        '
        resources.ApplyResources(Me.uiToolsClearEvents, "uiToolsClearEvents")
        Me.uiToolsClearEvents.Id = 4
        Me.uiToolsClearEvents.Name = "uiToolsClearEvents"
        '
        'uiShowAllDevices
        '
        resources.ApplyResources(Me.uiShowAllDevices, "uiShowAllDevices")
        Me.uiShowAllDevices.Id = 6
        Me.uiShowAllDevices.Name = "uiShowAllDevices"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'AlarmHistoryView2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiContentPanel)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "AlarmHistoryView2"
        Me.uiTabControl.ResumeLayout(False)
        Me.uiHistoryTab.ResumeLayout(False)
        Me.uiHistoryTab.PerformLayout()
        CType(Me.uiHistoryGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiHistoryGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiDeviceLogTab.ResumeLayout(False)
        Me.uiDeviceLogTab.PerformLayout()
        CType(Me.uiDeviceLogGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiDeviceLogGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.uiContentPanel.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiDeviceLogTimeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiDeviceLogDescriptionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiDeviceLogStateColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryTime As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryDescription As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryState As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryControllerType As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryControllerID As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryTimeValue As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiHistoryLogID As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiTabControl As TabControl
    Private WithEvents uiHistoryTab As TabPage
    Private WithEvents uiDeviceLogTab As TabPage
    Private WithEvents uiHistoryGridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents uiHistoryGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents uiDeviceLogGridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents uiDeviceLogGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents uiDeviceLogID As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiRefresh As Button
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents uiContentPanel As Panel
    Private WithEvents uiExport As Button
    Private WithEvents uiAlarmHistoryLegend As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiDeviceLogLegend As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiHistoryTimer As Timer
    Private WithEvents uiDeviceLogTimer As Timer
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents uiTools As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiToolsExport As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsClear As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiToolsRefresh As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsClearAll As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsClearAlarms As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsClearEvents As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiShowAllDevices As DevExpress.XtraBars.BarCheckItem
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents uiDeviceLogController As DevExpress.XtraGrid.Columns.GridColumn
End Class
