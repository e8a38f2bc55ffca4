<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExecutionView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExecutionView))
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.uiToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsFind = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsReorder = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsResetExecutionTimes = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsRefreshExecutionTimes = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiOptionsPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkModifiedBy = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.uiFlash = New System.Windows.Forms.RadioButton()
        Me.uiRam = New System.Windows.Forms.RadioButton()
        Me.uiFile = New System.Windows.Forms.RadioButton()
        Me.uiRamExecutionLimitGroup = New Basler.BESTCOMSPro.CustomControls.BaslerGroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRamExecutionLimit = New DevExpress.XtraEditors.TextEdit()
        Me.uiSetRamExecutionLimit = New DevExpress.XtraEditors.SimpleButton()
        Me.uiConfigurationPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiConfigurationGrid = New DevExpress.XtraGrid.GridControl()
        Me.cmRightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmHelpOnBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmBlockProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSetExecutionsPerCycle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmReorder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFindInWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmAppConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDiagramFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDiagramRAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDiagramFlash = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmExecutionFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmExecutionRAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmExecutionFlash = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiConfigurationGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.uiDataGrid = New DevExpress.XtraGrid.GridControl()
        Me.uiDataGridView = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.uiHeader = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiOptionsPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.uiRamExecutionLimitGroup.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiRamExecutionLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiConfigurationPanel.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.uiConfigurationGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmRightClickMenu.SuspendLayout()
        CType(Me.uiConfigurationGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.uiOptionsPanel, Me.uiConfigurationPanel})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowItemAnimatedHighlighting = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiToolsReorder, Me.uiToolsResetExecutionTimes, Me.uiToolsMenu, Me.uiToolsFind, Me.uiToolsRefreshExecutionTimes})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 7
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsMenu)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.RotateWhenVertical = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'uiToolsMenu
        '
        resources.ApplyResources(Me.uiToolsMenu, "uiToolsMenu")
        Me.uiToolsMenu.Id = 4
        Me.uiToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsFind), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsReorder), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsResetExecutionTimes), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsRefreshExecutionTimes)})
        Me.uiToolsMenu.Name = "uiToolsMenu"
        '
        'uiToolsFind
        '
        resources.ApplyResources(Me.uiToolsFind, "uiToolsFind")
        Me.uiToolsFind.Id = 5
        Me.uiToolsFind.Name = "uiToolsFind"
        '
        'uiToolsReorder
        '
        resources.ApplyResources(Me.uiToolsReorder, "uiToolsReorder")
        Me.uiToolsReorder.Id = 1
        Me.uiToolsReorder.Name = "uiToolsReorder"
        '
        'uiToolsResetExecutionTimes
        '
        resources.ApplyResources(Me.uiToolsResetExecutionTimes, "uiToolsResetExecutionTimes")
        Me.uiToolsResetExecutionTimes.Id = 2
        Me.uiToolsResetExecutionTimes.Name = "uiToolsResetExecutionTimes"
        '
        'uiToolsRefreshExecutionTimes
        '
        resources.ApplyResources(Me.uiToolsRefreshExecutionTimes, "uiToolsRefreshExecutionTimes")
        Me.uiToolsRefreshExecutionTimes.Id = 6
        Me.uiToolsRefreshExecutionTimes.Name = "uiToolsRefreshExecutionTimes"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar3, "Bar3")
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
        'uiOptionsPanel
        '
        Me.uiOptionsPanel.Controls.Add(Me.DockPanel1_Container)
        Me.uiOptionsPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiOptionsPanel.FloatVertical = True
        Me.uiOptionsPanel.ID = New System.Guid("03c9fc32-6391-4d64-818a-970ada01093c")
        resources.ApplyResources(Me.uiOptionsPanel, "uiOptionsPanel")
        Me.uiOptionsPanel.Name = "uiOptionsPanel"
        Me.uiOptionsPanel.Options.AllowFloating = False
        Me.uiOptionsPanel.Options.FloatOnDblClick = False
        Me.uiOptionsPanel.Options.ShowCloseButton = False
        Me.uiOptionsPanel.OriginalSize = New System.Drawing.Size(200, 200)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.XtraScrollableControl1)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.FlowLayoutPanel2)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiRamExecutionLimitGroup)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkModifiedBy)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkModifiedBy
        '
        resources.ApplyResources(Me.chkModifiedBy, "chkModifiedBy")
        Me.chkModifiedBy.Name = "chkModifiedBy"
        Me.chkModifiedBy.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.uiFlash)
        Me.GroupBox4.Controls.Add(Me.uiRam)
        Me.GroupBox4.Controls.Add(Me.uiFile)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'uiFlash
        '
        resources.ApplyResources(Me.uiFlash, "uiFlash")
        Me.uiFlash.Name = "uiFlash"
        Me.uiFlash.UseVisualStyleBackColor = True
        '
        'uiRam
        '
        resources.ApplyResources(Me.uiRam, "uiRam")
        Me.uiRam.Name = "uiRam"
        Me.uiRam.UseVisualStyleBackColor = True
        '
        'uiFile
        '
        resources.ApplyResources(Me.uiFile, "uiFile")
        Me.uiFile.Checked = True
        Me.uiFile.Name = "uiFile"
        Me.uiFile.TabStop = True
        Me.uiFile.UseVisualStyleBackColor = True
        '
        'uiRamExecutionLimitGroup
        '
        resources.ApplyResources(Me.uiRamExecutionLimitGroup, "uiRamExecutionLimitGroup")
        Me.uiRamExecutionLimitGroup.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiRamExecutionLimitGroup.Name = "uiRamExecutionLimitGroup"
        Me.uiRamExecutionLimitGroup.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRamExecutionLimit)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSetRamExecutionLimit)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiRamExecutionLimit
        '
        resources.ApplyResources(Me.uiRamExecutionLimit, "uiRamExecutionLimit")
        Me.uiRamExecutionLimit.MenuManager = Me.BarManager1
        Me.uiRamExecutionLimit.Name = "uiRamExecutionLimit"
        Me.uiRamExecutionLimit.Properties.Mask.EditMask = resources.GetString("uiRamExecutionLimit.Properties.Mask.EditMask")
        Me.uiRamExecutionLimit.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiRamExecutionLimit.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiRamExecutionLimit.Properties.Mask.MaskType = CType(resources.GetObject("uiRamExecutionLimit.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRamExecutionLimit.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRamExecutionLimit.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiSetRamExecutionLimit
        '
        resources.ApplyResources(Me.uiSetRamExecutionLimit, "uiSetRamExecutionLimit")
        Me.uiSetRamExecutionLimit.Name = "uiSetRamExecutionLimit"
        '
        'uiConfigurationPanel
        '
        Me.uiConfigurationPanel.Controls.Add(Me.ControlContainer1)
        Me.uiConfigurationPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.uiConfigurationPanel.FloatSize = New System.Drawing.Size(200, 186)
        Me.uiConfigurationPanel.FloatVertical = True
        Me.uiConfigurationPanel.ID = New System.Guid("55bbb50e-d60a-4ed7-b76b-914492d027ea")
        resources.ApplyResources(Me.uiConfigurationPanel, "uiConfigurationPanel")
        Me.uiConfigurationPanel.Name = "uiConfigurationPanel"
        Me.uiConfigurationPanel.Options.AllowDockFill = False
        Me.uiConfigurationPanel.Options.AllowDockLeft = False
        Me.uiConfigurationPanel.Options.AllowDockRight = False
        Me.uiConfigurationPanel.Options.AllowDockTop = False
        Me.uiConfigurationPanel.Options.AllowFloating = False
        Me.uiConfigurationPanel.Options.FloatOnDblClick = False
        Me.uiConfigurationPanel.Options.ShowCloseButton = False
        Me.uiConfigurationPanel.Options.ShowMaximizeButton = False
        Me.uiConfigurationPanel.OriginalSize = New System.Drawing.Size(200, 113)
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.uiConfigurationGrid)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'uiConfigurationGrid
        '
        Me.uiConfigurationGrid.ContextMenuStrip = Me.cmRightClickMenu
        resources.ApplyResources(Me.uiConfigurationGrid, "uiConfigurationGrid")
        Me.uiConfigurationGrid.MainView = Me.uiConfigurationGridView
        Me.uiConfigurationGrid.Name = "uiConfigurationGrid"
        Me.uiConfigurationGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiConfigurationGridView, Me.GridView1})
        '
        'cmRightClickMenu
        '
        Me.cmRightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmHelpOnBlock, Me.cmBlockProperties, Me.cmSetExecutionsPerCycle, Me.cmReorder, Me.cmFindInWindow})
        Me.cmRightClickMenu.Name = "cmRightClickMenu"
        resources.ApplyResources(Me.cmRightClickMenu, "cmRightClickMenu")
        '
        'cmHelpOnBlock
        '
        Me.cmHelpOnBlock.Name = "cmHelpOnBlock"
        resources.ApplyResources(Me.cmHelpOnBlock, "cmHelpOnBlock")
        '
        'cmBlockProperties
        '
        Me.cmBlockProperties.Name = "cmBlockProperties"
        resources.ApplyResources(Me.cmBlockProperties, "cmBlockProperties")
        '
        'cmSetExecutionsPerCycle
        '
        Me.cmSetExecutionsPerCycle.Name = "cmSetExecutionsPerCycle"
        resources.ApplyResources(Me.cmSetExecutionsPerCycle, "cmSetExecutionsPerCycle")
        '
        'cmReorder
        '
        Me.cmReorder.Name = "cmReorder"
        resources.ApplyResources(Me.cmReorder, "cmReorder")
        '
        'cmFindInWindow
        '
        Me.cmFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAppConfiguration, Me.cmDiagramFile, Me.cmDiagramRAM, Me.cmDiagramFlash, Me.cmExecutionFile, Me.cmExecutionRAM, Me.cmExecutionFlash})
        Me.cmFindInWindow.Name = "cmFindInWindow"
        resources.ApplyResources(Me.cmFindInWindow, "cmFindInWindow")
        '
        'cmAppConfiguration
        '
        Me.cmAppConfiguration.Name = "cmAppConfiguration"
        resources.ApplyResources(Me.cmAppConfiguration, "cmAppConfiguration")
        Me.cmAppConfiguration.Tag = "AppConfigController"
        '
        'cmDiagramFile
        '
        Me.cmDiagramFile.Name = "cmDiagramFile"
        resources.ApplyResources(Me.cmDiagramFile, "cmDiagramFile")
        Me.cmDiagramFile.Tag = "DiagramViewController;File"
        '
        'cmDiagramRAM
        '
        Me.cmDiagramRAM.Name = "cmDiagramRAM"
        resources.ApplyResources(Me.cmDiagramRAM, "cmDiagramRAM")
        Me.cmDiagramRAM.Tag = "DiagramViewController;RAM"
        '
        'cmDiagramFlash
        '
        Me.cmDiagramFlash.Name = "cmDiagramFlash"
        resources.ApplyResources(Me.cmDiagramFlash, "cmDiagramFlash")
        Me.cmDiagramFlash.Tag = "DiagramViewController;Flsh"
        '
        'cmExecutionFile
        '
        Me.cmExecutionFile.Name = "cmExecutionFile"
        resources.ApplyResources(Me.cmExecutionFile, "cmExecutionFile")
        Me.cmExecutionFile.Tag = "ExecutionController;File"
        '
        'cmExecutionRAM
        '
        Me.cmExecutionRAM.Name = "cmExecutionRAM"
        resources.ApplyResources(Me.cmExecutionRAM, "cmExecutionRAM")
        Me.cmExecutionRAM.Tag = "ExecutionController;RAM"
        '
        'cmExecutionFlash
        '
        Me.cmExecutionFlash.Name = "cmExecutionFlash"
        resources.ApplyResources(Me.cmExecutionFlash, "cmExecutionFlash")
        Me.cmExecutionFlash.Tag = "ExecutionController;Flsh"
        '
        'uiConfigurationGridView
        '
        Me.uiConfigurationGridView.GridControl = Me.uiConfigurationGrid
        Me.uiConfigurationGridView.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.uiConfigurationGridView.Name = "uiConfigurationGridView"
        Me.uiConfigurationGridView.OptionsBehavior.Editable = False
        Me.uiConfigurationGridView.OptionsCustomization.AllowColumnMoving = False
        Me.uiConfigurationGridView.OptionsCustomization.AllowFilter = False
        Me.uiConfigurationGridView.OptionsCustomization.AllowGroup = False
        Me.uiConfigurationGridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiConfigurationGridView.OptionsCustomization.AllowSort = False
        Me.uiConfigurationGridView.OptionsFilter.AllowColumnMRUFilterList = False
        Me.uiConfigurationGridView.OptionsFilter.AllowFilterEditor = False
        Me.uiConfigurationGridView.OptionsFilter.AllowMRUFilterList = False
        Me.uiConfigurationGridView.OptionsMenu.EnableColumnMenu = False
        Me.uiConfigurationGridView.OptionsMenu.EnableFooterMenu = False
        Me.uiConfigurationGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiConfigurationGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiConfigurationGridView.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiConfigurationGridView.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiConfigurationGridView.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiConfigurationGridView.OptionsView.ColumnAutoWidth = False
        Me.uiConfigurationGridView.OptionsView.ShowGroupPanel = False
        Me.uiConfigurationGridView.OptionsView.ShowIndicator = False
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.uiConfigurationGrid
        Me.GridView1.Name = "GridView1"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.uiDataGrid)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'uiDataGrid
        '
        Me.uiDataGrid.ContextMenuStrip = Me.cmRightClickMenu
        resources.ApplyResources(Me.uiDataGrid, "uiDataGrid")
        Me.uiDataGrid.MainView = Me.uiDataGridView
        Me.uiDataGrid.Name = "uiDataGrid"
        Me.uiDataGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiDataGridView, Me.GridView2})
        '
        'uiDataGridView
        '
        Me.uiDataGridView.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.uiHeader})
        Me.uiDataGridView.GridControl = Me.uiDataGrid
        Me.uiDataGridView.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.uiDataGridView.Name = "uiDataGridView"
        Me.uiDataGridView.OptionsBehavior.Editable = False
        Me.uiDataGridView.OptionsCustomization.AllowColumnMoving = False
        Me.uiDataGridView.OptionsCustomization.AllowColumnResizing = False
        Me.uiDataGridView.OptionsCustomization.AllowFilter = False
        Me.uiDataGridView.OptionsCustomization.AllowGroup = False
        Me.uiDataGridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiDataGridView.OptionsCustomization.AllowSort = False
        Me.uiDataGridView.OptionsFilter.AllowColumnMRUFilterList = False
        Me.uiDataGridView.OptionsFilter.AllowFilterEditor = False
        Me.uiDataGridView.OptionsFilter.AllowMRUFilterList = False
        Me.uiDataGridView.OptionsMenu.EnableColumnMenu = False
        Me.uiDataGridView.OptionsMenu.EnableFooterMenu = False
        Me.uiDataGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiDataGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiDataGridView.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiDataGridView.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiDataGridView.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiDataGridView.OptionsView.ShowGroupPanel = False
        Me.uiDataGridView.OptionsView.ShowIndicator = False
        '
        'uiHeader
        '
        resources.ApplyResources(Me.uiHeader, "uiHeader")
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.uiDataGrid
        Me.GridView2.Name = "GridView2"
        '
        'ExecutionView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.uiConfigurationPanel)
        Me.Controls.Add(Me.uiOptionsPanel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ExecutionView"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiOptionsPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.uiRamExecutionLimitGroup.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.uiRamExecutionLimit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiConfigurationPanel.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.uiConfigurationGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmRightClickMenu.ResumeLayout(False)
        CType(Me.uiConfigurationGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents uiDataGrid As DevExpress.XtraGrid.GridControl
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents Bar3 As DevExpress.XtraBars.Bar
    Private WithEvents uiDataGridView As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Private WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Private WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents chkModifiedBy As System.Windows.Forms.CheckBox
    Private WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents uiHeader As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents uiFlash As System.Windows.Forms.RadioButton
    Private WithEvents uiFile As System.Windows.Forms.RadioButton
    Private WithEvents uiToolsReorder As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsResetExecutionTimes As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsMenu As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiToolsFind As DevExpress.XtraBars.BarButtonItem
    Private WithEvents cmRightClickMenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents cmFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmAppConfiguration As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramFlash As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionFlash As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmHelpOnBlock As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmBlockProperties As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmSetExecutionsPerCycle As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmReorder As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents uiConfigurationPanel As DevExpress.XtraBars.Docking.DockPanel
    Private WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents uiConfigurationGrid As DevExpress.XtraGrid.GridControl
    Private WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents uiConfigurationGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents uiOptionsPanel As DevExpress.XtraBars.Docking.DockPanel
    Private WithEvents uiRam As System.Windows.Forms.RadioButton
    Private WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents uiRamExecutionLimit As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiToolsRefreshExecutionTimes As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiSetRamExecutionLimit As DevExpress.XtraEditors.SimpleButton
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRamExecutionLimitGroup As Basler.BESTCOMSPro.CustomControls.BaslerGroupBox
End Class
