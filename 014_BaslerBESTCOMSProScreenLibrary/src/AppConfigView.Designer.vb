Partial Class AppConfigView
  Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView
  Implements MainLibrary.IPrintable

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim uiRamRefreshGrp As System.Windows.Forms.GroupBox
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppConfigView))
    Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel
    Me.uichkFullRefresh = New DevExpress.XtraEditors.CheckEdit
    Me.BarManager1 = New DevExpress.XtraBars.BarManager
    Me.uiMainMenu = New DevExpress.XtraBars.Bar
    Me.uiEdit = New DevExpress.XtraBars.BarSubItem
    Me.uiEditFind = New DevExpress.XtraBars.BarButtonItem
    Me.uiEditSearchGrid = New DevExpress.XtraBars.BarButtonItem
    Me.uiEditFindDifferences = New DevExpress.XtraBars.BarButtonItem
    Me.uiEditFindNextDifference = New DevExpress.XtraBars.BarButtonItem
    Me.uiClearHighlights = New DevExpress.XtraBars.BarButtonItem
    Me.uiView = New DevExpress.XtraBars.BarSubItem
    Me.uiViewExpandAll = New DevExpress.XtraBars.BarButtonItem
    Me.uiViewCollapseAll = New DevExpress.XtraBars.BarButtonItem
    Me.uiViewRefreshRAMValues = New DevExpress.XtraBars.BarButtonItem
    Me.uiViewRefreshSelectedRAM = New DevExpress.XtraBars.BarButtonItem
    Me.uiViewClearSelectedRAM = New DevExpress.XtraBars.BarButtonItem
    Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
    Me.uiExport = New DevExpress.XtraBars.BarButtonItem
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager
    Me.uiToolboxDock = New DevExpress.XtraBars.Docking.DockPanel
    Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer
    Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
    Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
    Me.XtraScrollableControl3 = New DevExpress.XtraEditors.XtraScrollableControl
    Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.rgInput = New DevExpress.XtraEditors.RadioGroup
    Me.grpOther = New System.Windows.Forms.GroupBox
    Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
    Me.Panel5 = New System.Windows.Forms.Panel
    Me.chkOutputs = New DevExpress.XtraEditors.CheckEdit
    Me.Panel4 = New System.Windows.Forms.Panel
    Me.chkFullInputOutputNames = New DevExpress.XtraEditors.CheckEdit
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.chkDisplayEngineeringUnits = New DevExpress.XtraEditors.CheckEdit
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.chkUsrDescShowOutOnIn = New DevExpress.XtraEditors.CheckEdit
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.chkPrintAllRows = New DevExpress.XtraEditors.CheckEdit
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.uiTabOrientation = New DevExpress.XtraEditors.CheckEdit
    Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
    Me.sclPropertiesScrollbar = New DevExpress.XtraEditors.XtraScrollableControl
    Me.uiPropFlow = New System.Windows.Forms.FlowLayoutPanel
    Me.grpMainColumns = New System.Windows.Forms.GroupBox
    Me.loMainColumns = New System.Windows.Forms.FlowLayoutPanel
    Me.grpIOColumns = New Basler.BESTCOMSPro.CustomControls.BaslerGroupBox
    Me.loIOColumns = New System.Windows.Forms.FlowLayoutPanel
    Me.uiRamRefreshTab = New DevExpress.XtraTab.XtraTabPage
    Me.XtraScrollableControl4 = New DevExpress.XtraEditors.XtraScrollableControl
    Me.uiFilterTab = New DevExpress.XtraTab.XtraTabPage
    Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel
    Me.uiFilterSelection = New DevExpress.XtraEditors.RadioGroup
    Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
    Me.uiUserDefsList = New DevExpress.XtraEditors.XtraScrollableControl
    Me.uiAddEditFilters = New DevExpress.XtraEditors.SimpleButton
    Me.uiBlockGroupFilters = New DevExpress.XtraEditors.SimpleButton
    Me.uichkSelectedRefresh = New DevExpress.XtraEditors.CheckEdit
    Me.uiRamRefreshBtns = New DevExpress.XtraEditors.RadioGroup
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
    Me.uiRamRefreshSelLbl = New DevExpress.XtraEditors.LabelControl
    Me.uiRamRefreshSelRate = New DevExpress.XtraEditors.TextEdit
    Me.lblTime = New System.Windows.Forms.Label
    Me.ControlContainer2 = New DevExpress.XtraBars.Docking.ControlContainer
    Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
    Me.uiData = New DevExpress.XtraGrid.GridControl
    Me.cmMainContextMenu = New System.Windows.Forms.ContextMenuStrip
    Me.mnuHelpOnInput = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuPanToConnection = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuEngineeringUnits = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.mnuFileAssignment = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuRAMAssignment = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuCopyToFile = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuCopyToRAM = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuCopyDescriptionToFile = New System.Windows.Forms.ToolStripMenuItem
    Me.mnuCopyDescriptionToRAM = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.mnuFindInWindow = New System.Windows.Forms.ToolStripMenuItem
    Me.cmDiagramFile = New System.Windows.Forms.ToolStripMenuItem
    Me.cmDiagramRAM = New System.Windows.Forms.ToolStripMenuItem
    Me.cmDiagramFlash = New System.Windows.Forms.ToolStripMenuItem
    Me.cmExecutionFile = New System.Windows.Forms.ToolStripMenuItem
    Me.cmExecutionRAM = New System.Windows.Forms.ToolStripMenuItem
    Me.cmExecutionFlash = New System.Windows.Forms.ToolStripMenuItem
    Me.uiDataGridView = New DevExpress.XtraGrid.Views.Grid.GridView
    Me.uiUserDefsRepository = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Me.uiAssignmentEditRepository = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Me.uiReadOnlyRepository = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    uiRamRefreshGrp = New System.Windows.Forms.GroupBox
    uiRamRefreshGrp.SuspendLayout()
    Me.FlowLayoutPanel4.SuspendLayout()
    CType(Me.uichkFullRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.uiToolboxDock.SuspendLayout()
    Me.ControlContainer1.SuspendLayout()
    CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.XtraTabControl1.SuspendLayout()
    Me.XtraTabPage1.SuspendLayout()
    Me.XtraScrollableControl3.SuspendLayout()
    Me.FlowLayoutPanel3.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.Panel1.SuspendLayout()
    CType(Me.rgInput.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpOther.SuspendLayout()
    Me.FlowLayoutPanel2.SuspendLayout()
    Me.Panel5.SuspendLayout()
    CType(Me.chkOutputs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel4.SuspendLayout()
    CType(Me.chkFullInputOutputNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel3.SuspendLayout()
    CType(Me.chkDisplayEngineeringUnits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    CType(Me.chkUsrDescShowOutOnIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    CType(Me.chkPrintAllRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    CType(Me.uiTabOrientation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.XtraTabPage2.SuspendLayout()
    Me.sclPropertiesScrollbar.SuspendLayout()
    Me.uiPropFlow.SuspendLayout()
    Me.grpMainColumns.SuspendLayout()
    Me.grpIOColumns.SuspendLayout()
    Me.uiRamRefreshTab.SuspendLayout()
    Me.XtraScrollableControl4.SuspendLayout()
    Me.uiFilterTab.SuspendLayout()
    Me.XtraScrollableControl1.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.FlowLayoutPanel5.SuspendLayout()
    CType(Me.uiFilterSelection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl1.SuspendLayout()
    CType(Me.uichkSelectedRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uiRamRefreshBtns.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.FlowLayoutPanel1.SuspendLayout()
    CType(Me.uiRamRefreshSelRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelControl1.SuspendLayout()
    CType(Me.uiData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.cmMainContextMenu.SuspendLayout()
    CType(Me.uiDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uiUserDefsRepository, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uiAssignmentEditRepository, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uiReadOnlyRepository, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'uiRamRefreshGrp
    '
    resources.ApplyResources(uiRamRefreshGrp, "uiRamRefreshGrp")
    uiRamRefreshGrp.Controls.Add(Me.FlowLayoutPanel4)
    uiRamRefreshGrp.Name = "uiRamRefreshGrp"
    uiRamRefreshGrp.TabStop = False
    '
    'FlowLayoutPanel4
    '
    resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
    Me.FlowLayoutPanel4.Controls.Add(Me.uichkFullRefresh)
    Me.FlowLayoutPanel4.Controls.Add(Me.uichkSelectedRefresh)
    Me.FlowLayoutPanel4.Controls.Add(Me.uiRamRefreshBtns)
    Me.FlowLayoutPanel4.Controls.Add(Me.FlowLayoutPanel1)
    Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
    '
    'uichkFullRefresh
    '
    resources.ApplyResources(Me.uichkFullRefresh, "uichkFullRefresh")
    Me.uichkFullRefresh.MenuManager = Me.BarManager1
    Me.uichkFullRefresh.Name = "uichkFullRefresh"
    Me.uichkFullRefresh.Properties.Caption = resources.GetString("uichkFullRefresh.Properties.Caption")
    '
    'BarManager1
    '
    Me.BarManager1.AllowCustomization = False
    Me.BarManager1.AllowItemAnimatedHighlighting = False
    Me.BarManager1.AllowMoveBarOnToolbar = False
    Me.BarManager1.AllowQuickCustomization = False
    Me.BarManager1.AllowShowToolbarsPopup = False
    Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainMenu})
    Me.BarManager1.DockControls.Add(Me.barDockControlTop)
    Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.BarManager1.DockControls.Add(Me.barDockControlRight)
    Me.BarManager1.DockManager = Me.DockManager1
    Me.BarManager1.Form = Me
    Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiEdit, Me.uiView, Me.uiEditSearchGrid, Me.uiViewExpandAll, Me.uiViewCollapseAll, Me.uiViewRefreshRAMValues, Me.uiEditFindNextDifference, Me.uiEditFind, Me.uiViewRefreshSelectedRAM, Me.uiViewClearSelectedRAM, Me.uiEditFindDifferences, Me.uiClearHighlights, Me.BarSubItem1, Me.uiExport})
    Me.BarManager1.MainMenu = Me.uiMainMenu
    Me.BarManager1.MaxItemId = 32
    '
    'uiMainMenu
    '
    Me.uiMainMenu.BarName = "Main menu"
    Me.uiMainMenu.DockCol = 0
    Me.uiMainMenu.DockRow = 0
    Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.uiView), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1)})
    Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
    Me.uiMainMenu.OptionsBar.DisableCustomization = True
    Me.uiMainMenu.OptionsBar.DrawDragBorder = False
    Me.uiMainMenu.OptionsBar.MultiLine = True
    Me.uiMainMenu.OptionsBar.UseWholeRow = True
    resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
    '
    'uiEdit
    '
    resources.ApplyResources(Me.uiEdit, "uiEdit")
    Me.uiEdit.Id = 0
    Me.uiEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditFind), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditSearchGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditFindDifferences), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditFindNextDifference), New DevExpress.XtraBars.LinkPersistInfo(Me.uiClearHighlights)})
    Me.uiEdit.Name = "uiEdit"
    '
    'uiEditFind
    '
    resources.ApplyResources(Me.uiEditFind, "uiEditFind")
    Me.uiEditFind.Id = 25
    Me.uiEditFind.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
    Me.uiEditFind.Name = "uiEditFind"
    '
    'uiEditSearchGrid
    '
    resources.ApplyResources(Me.uiEditSearchGrid, "uiEditSearchGrid")
    Me.uiEditSearchGrid.Id = 4
    Me.uiEditSearchGrid.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
    Me.uiEditSearchGrid.Name = "uiEditSearchGrid"
    '
    'uiEditFindDifferences
    '
    resources.ApplyResources(Me.uiEditFindDifferences, "uiEditFindDifferences")
    Me.uiEditFindDifferences.Id = 28
    Me.uiEditFindDifferences.Name = "uiEditFindDifferences"
    '
    'uiEditFindNextDifference
    '
    resources.ApplyResources(Me.uiEditFindNextDifference, "uiEditFindNextDifference")
    Me.uiEditFindNextDifference.Id = 15
    Me.uiEditFindNextDifference.Name = "uiEditFindNextDifference"
    '
    'uiClearHighlights
    '
    resources.ApplyResources(Me.uiClearHighlights, "uiClearHighlights")
    Me.uiClearHighlights.Id = 29
    Me.uiClearHighlights.Name = "uiClearHighlights"
    '
    'uiView
    '
    resources.ApplyResources(Me.uiView, "uiView")
    Me.uiView.Id = 1
    Me.uiView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewExpandAll), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewRefreshRAMValues, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewRefreshSelectedRAM), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewClearSelectedRAM)})
    Me.uiView.Name = "uiView"
    '
    'uiViewExpandAll
    '
    resources.ApplyResources(Me.uiViewExpandAll, "uiViewExpandAll")
    Me.uiViewExpandAll.Id = 6
    Me.uiViewExpandAll.Name = "uiViewExpandAll"
    Me.uiViewExpandAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    '
    'uiViewCollapseAll
    '
    resources.ApplyResources(Me.uiViewCollapseAll, "uiViewCollapseAll")
    Me.uiViewCollapseAll.Id = 7
    Me.uiViewCollapseAll.Name = "uiViewCollapseAll"
    '
    'uiViewRefreshRAMValues
    '
    resources.ApplyResources(Me.uiViewRefreshRAMValues, "uiViewRefreshRAMValues")
    Me.uiViewRefreshRAMValues.Id = 9
    Me.uiViewRefreshRAMValues.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
    Me.uiViewRefreshRAMValues.Name = "uiViewRefreshRAMValues"
    '
    'uiViewRefreshSelectedRAM
    '
    resources.ApplyResources(Me.uiViewRefreshSelectedRAM, "uiViewRefreshSelectedRAM")
    Me.uiViewRefreshSelectedRAM.Id = 26
    Me.uiViewRefreshSelectedRAM.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
    Me.uiViewRefreshSelectedRAM.Name = "uiViewRefreshSelectedRAM"
    '
    'uiViewClearSelectedRAM
    '
    resources.ApplyResources(Me.uiViewClearSelectedRAM, "uiViewClearSelectedRAM")
    Me.uiViewClearSelectedRAM.Id = 27
    Me.uiViewClearSelectedRAM.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
    Me.uiViewClearSelectedRAM.Name = "uiViewClearSelectedRAM"
    '
    'BarSubItem1
    '
    resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
    Me.BarSubItem1.Id = 30
    Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiExport)})
    Me.BarSubItem1.Name = "BarSubItem1"
    '
    'uiExport
    '
    resources.ApplyResources(Me.uiExport, "uiExport")
    Me.uiExport.Id = 31
    Me.uiExport.Name = "uiExport"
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
    'DockManager1
    '
    Me.DockManager1.DockingOptions.CloseActiveTabOnly = False
    Me.DockManager1.DockingOptions.FloatOnDblClick = False
    Me.DockManager1.DockingOptions.ShowCloseButton = False
    Me.DockManager1.DockingOptions.ShowMaximizeButton = False
    Me.DockManager1.DockModeVS2005FadeSpeed = 150000
    Me.DockManager1.Form = Me
    Me.DockManager1.MenuManager = Me.BarManager1
    Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.uiToolboxDock})
    Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
    '
    'uiToolboxDock
    '
    Me.uiToolboxDock.Appearance.BackColor = CType(resources.GetObject("uiToolboxDock.Appearance.BackColor"), System.Drawing.Color)
    Me.uiToolboxDock.Appearance.Options.UseBackColor = True
    Me.uiToolboxDock.Controls.Add(Me.ControlContainer1)
    Me.uiToolboxDock.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
    Me.uiToolboxDock.ID = New System.Guid("1e53b418-aaf3-4263-a925-0f5600f70423")
    resources.ApplyResources(Me.uiToolboxDock, "uiToolboxDock")
    Me.uiToolboxDock.Name = "uiToolboxDock"
    Me.uiToolboxDock.Options.AllowDockBottom = False
    Me.uiToolboxDock.Options.AllowDockFill = False
    Me.uiToolboxDock.Options.AllowDockRight = False
    Me.uiToolboxDock.Options.AllowDockTop = False
    Me.uiToolboxDock.Options.AllowFloating = False
    Me.uiToolboxDock.Options.FloatOnDblClick = False
    Me.uiToolboxDock.Options.ShowCloseButton = False
    Me.uiToolboxDock.Options.ShowMaximizeButton = False
    Me.uiToolboxDock.OriginalSize = New System.Drawing.Size(245, DETAIL_MAX_COLUMN_WIDTH)
    '
    'ControlContainer1
    '
    Me.ControlContainer1.Controls.Add(Me.XtraTabControl1)
    resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
    Me.ControlContainer1.Name = "ControlContainer1"
    '
    'XtraTabControl1
    '
    resources.ApplyResources(Me.XtraTabControl1, "XtraTabControl1")
    Me.XtraTabControl1.Name = "XtraTabControl1"
    Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
    Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.uiRamRefreshTab, Me.uiFilterTab})
    '
    'XtraTabPage1
    '
    Me.XtraTabPage1.Controls.Add(Me.XtraScrollableControl3)
    Me.XtraTabPage1.Name = "XtraTabPage1"
    resources.ApplyResources(Me.XtraTabPage1, "XtraTabPage1")
    '
    'XtraScrollableControl3
    '
    Me.XtraScrollableControl3.Appearance.BackColor = CType(resources.GetObject("XtraScrollableControl3.Appearance.BackColor"), System.Drawing.Color)
    Me.XtraScrollableControl3.Appearance.Options.UseBackColor = True
    Me.XtraScrollableControl3.Controls.Add(Me.FlowLayoutPanel3)
    resources.ApplyResources(Me.XtraScrollableControl3, "XtraScrollableControl3")
    Me.XtraScrollableControl3.Name = "XtraScrollableControl3"
    '
    'FlowLayoutPanel3
    '
    resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
    Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox1)
    Me.FlowLayoutPanel3.Controls.Add(Me.grpOther)
    Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox2)
    Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox3)
    Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Controls.Add(Me.Panel1)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.rgInput)
    resources.ApplyResources(Me.Panel1, "Panel1")
    Me.Panel1.Name = "Panel1"
    '
    'rgInput
    '
    resources.ApplyResources(Me.rgInput, "rgInput")
    Me.rgInput.Name = "rgInput"
    Me.rgInput.Properties.Appearance.BackColor = CType(resources.GetObject("rgInput.Properties.Appearance.BackColor"), System.Drawing.Color)
    Me.rgInput.Properties.Appearance.Options.UseBackColor = True
    Me.rgInput.Properties.Appearance.Options.UseTextOptions = True
    Me.rgInput.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.rgInput.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.rgInput.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgInput.Properties.Items"), resources.GetString("rgInput.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgInput.Properties.Items2"), resources.GetString("rgInput.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgInput.Properties.Items4"), resources.GetString("rgInput.Properties.Items5"))})
    '
    'grpOther
    '
    resources.ApplyResources(Me.grpOther, "grpOther")
    Me.grpOther.BackColor = System.Drawing.Color.Transparent
    Me.grpOther.Controls.Add(Me.FlowLayoutPanel2)
    Me.grpOther.Name = "grpOther"
    Me.grpOther.TabStop = False
    '
    'FlowLayoutPanel2
    '
    resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
    Me.FlowLayoutPanel2.Controls.Add(Me.Panel5)
    Me.FlowLayoutPanel2.Controls.Add(Me.Panel4)
    Me.FlowLayoutPanel2.Controls.Add(Me.Panel3)
    Me.FlowLayoutPanel2.Controls.Add(Me.Panel2)
    Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
    '
    'Panel5
    '
    resources.ApplyResources(Me.Panel5, "Panel5")
    Me.Panel5.Controls.Add(Me.chkOutputs)
    Me.Panel5.Name = "Panel5"
    '
    'chkOutputs
    '
    resources.ApplyResources(Me.chkOutputs, "chkOutputs")
    Me.chkOutputs.MenuManager = Me.BarManager1
    Me.chkOutputs.Name = "chkOutputs"
    Me.chkOutputs.Properties.Appearance.Options.UseTextOptions = True
    Me.chkOutputs.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.chkOutputs.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkOutputs.Properties.Caption = resources.GetString("chkOutputs.Properties.Caption")
    '
    'Panel4
    '
    resources.ApplyResources(Me.Panel4, "Panel4")
    Me.Panel4.Controls.Add(Me.chkFullInputOutputNames)
    Me.Panel4.Name = "Panel4"
    '
    'chkFullInputOutputNames
    '
    Me.chkFullInputOutputNames.AutoSizeInLayoutControl = True
    resources.ApplyResources(Me.chkFullInputOutputNames, "chkFullInputOutputNames")
    Me.chkFullInputOutputNames.MenuManager = Me.BarManager1
    Me.chkFullInputOutputNames.Name = "chkFullInputOutputNames"
    Me.chkFullInputOutputNames.Properties.Appearance.Options.UseTextOptions = True
    Me.chkFullInputOutputNames.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.chkFullInputOutputNames.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkFullInputOutputNames.Properties.Caption = resources.GetString("chkFullInputOutputNames.Properties.Caption")
    '
    'Panel3
    '
    resources.ApplyResources(Me.Panel3, "Panel3")
    Me.Panel3.Controls.Add(Me.chkDisplayEngineeringUnits)
    Me.Panel3.Name = "Panel3"
    '
    'chkDisplayEngineeringUnits
    '
    resources.ApplyResources(Me.chkDisplayEngineeringUnits, "chkDisplayEngineeringUnits")
    Me.chkDisplayEngineeringUnits.MenuManager = Me.BarManager1
    Me.chkDisplayEngineeringUnits.Name = "chkDisplayEngineeringUnits"
    Me.chkDisplayEngineeringUnits.Properties.Appearance.Options.UseTextOptions = True
    Me.chkDisplayEngineeringUnits.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.chkDisplayEngineeringUnits.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkDisplayEngineeringUnits.Properties.Caption = resources.GetString("chkDisplayEngineeringUnits.Properties.Caption")
    '
    'Panel2
    '
    resources.ApplyResources(Me.Panel2, "Panel2")
    Me.Panel2.Controls.Add(Me.chkUsrDescShowOutOnIn)
    Me.Panel2.Name = "Panel2"
    '
    'chkUsrDescShowOutOnIn
    '
    Me.chkUsrDescShowOutOnIn.AutoSizeInLayoutControl = True
    resources.ApplyResources(Me.chkUsrDescShowOutOnIn, "chkUsrDescShowOutOnIn")
    Me.chkUsrDescShowOutOnIn.MenuManager = Me.BarManager1
    Me.chkUsrDescShowOutOnIn.Name = "chkUsrDescShowOutOnIn"
    Me.chkUsrDescShowOutOnIn.Properties.Appearance.Options.UseTextOptions = True
    Me.chkUsrDescShowOutOnIn.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.chkUsrDescShowOutOnIn.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkUsrDescShowOutOnIn.Properties.Caption = resources.GetString("chkUsrDescShowOutOnIn.Properties.Caption")
    '
    'GroupBox2
    '
    resources.ApplyResources(Me.GroupBox2, "GroupBox2")
    Me.GroupBox2.Controls.Add(Me.chkPrintAllRows)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.TabStop = False
    '
    'chkPrintAllRows
    '
    Me.chkPrintAllRows.AutoSizeInLayoutControl = True
    resources.ApplyResources(Me.chkPrintAllRows, "chkPrintAllRows")
    Me.chkPrintAllRows.MenuManager = Me.BarManager1
    Me.chkPrintAllRows.Name = "chkPrintAllRows"
    Me.chkPrintAllRows.Properties.Appearance.Options.UseTextOptions = True
    Me.chkPrintAllRows.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkPrintAllRows.Properties.Caption = resources.GetString("chkPrintAllRows.Properties.Caption")
    '
    'GroupBox3
    '
    resources.ApplyResources(Me.GroupBox3, "GroupBox3")
    Me.GroupBox3.Controls.Add(Me.uiTabOrientation)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.TabStop = False
    '
    'uiTabOrientation
    '
    Me.uiTabOrientation.AutoSizeInLayoutControl = True
    resources.ApplyResources(Me.uiTabOrientation, "uiTabOrientation")
    Me.uiTabOrientation.Name = "uiTabOrientation"
    Me.uiTabOrientation.Properties.Appearance.Options.UseTextOptions = True
    Me.uiTabOrientation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.uiTabOrientation.Properties.Caption = resources.GetString("uiTabOrientation.Properties.Caption")
    '
    'XtraTabPage2
    '
    Me.XtraTabPage2.Controls.Add(Me.sclPropertiesScrollbar)
    Me.XtraTabPage2.Name = "XtraTabPage2"
    resources.ApplyResources(Me.XtraTabPage2, "XtraTabPage2")
    '
    'sclPropertiesScrollbar
    '
    Me.sclPropertiesScrollbar.Controls.Add(Me.uiPropFlow)
    resources.ApplyResources(Me.sclPropertiesScrollbar, "sclPropertiesScrollbar")
    Me.sclPropertiesScrollbar.Name = "sclPropertiesScrollbar"
    '
    'uiPropFlow
    '
    resources.ApplyResources(Me.uiPropFlow, "uiPropFlow")
    Me.uiPropFlow.Controls.Add(Me.grpMainColumns)
    Me.uiPropFlow.Controls.Add(Me.grpIOColumns)
    Me.uiPropFlow.Name = "uiPropFlow"
    '
    'grpMainColumns
    '
    resources.ApplyResources(Me.grpMainColumns, "grpMainColumns")
    Me.grpMainColumns.Controls.Add(Me.loMainColumns)
    Me.grpMainColumns.Name = "grpMainColumns"
    Me.grpMainColumns.TabStop = False
    '
    'loMainColumns
    '
    resources.ApplyResources(Me.loMainColumns, "loMainColumns")
    Me.loMainColumns.Name = "loMainColumns"
    '
    'grpIOColumns
    '
    resources.ApplyResources(Me.grpIOColumns, "grpIOColumns")
    Me.grpIOColumns.Controls.Add(Me.loIOColumns)
    Me.grpIOColumns.Name = "grpIOColumns"
    Me.grpIOColumns.TabStop = False
    '
    'loIOColumns
    '
    resources.ApplyResources(Me.loIOColumns, "loIOColumns")
    Me.loIOColumns.Name = "loIOColumns"
    '
    'uiRamRefreshTab
    '
    Me.uiRamRefreshTab.Controls.Add(Me.XtraScrollableControl4)
    Me.uiRamRefreshTab.Name = "uiRamRefreshTab"
    resources.ApplyResources(Me.uiRamRefreshTab, "uiRamRefreshTab")
    '
    'XtraScrollableControl4
    '
    Me.XtraScrollableControl4.Controls.Add(uiRamRefreshGrp)
    resources.ApplyResources(Me.XtraScrollableControl4, "XtraScrollableControl4")
    Me.XtraScrollableControl4.Name = "XtraScrollableControl4"
    '
    'uiFilterTab
    '
    Me.uiFilterTab.Controls.Add(Me.XtraScrollableControl1)
    Me.uiFilterTab.Name = "uiFilterTab"
    resources.ApplyResources(Me.uiFilterTab, "uiFilterTab")
    '
    'XtraScrollableControl1
    '
    Me.XtraScrollableControl1.Controls.Add(Me.GroupBox4)
    Me.XtraScrollableControl1.Controls.Add(Me.uiBlockGroupFilters)
    resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
    Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.FlowLayoutPanel5)
    resources.ApplyResources(Me.GroupBox4, "GroupBox4")
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.TabStop = False
    '
    'FlowLayoutPanel5
    '
    Me.FlowLayoutPanel5.Controls.Add(Me.uiFilterSelection)
    Me.FlowLayoutPanel5.Controls.Add(Me.GroupControl1)
    Me.FlowLayoutPanel5.Controls.Add(Me.uiAddEditFilters)
    resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
    Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
    '
    'uiFilterSelection
    '
    resources.ApplyResources(Me.uiFilterSelection, "uiFilterSelection")
    Me.uiFilterSelection.MenuManager = Me.BarManager1
    Me.uiFilterSelection.Name = "uiFilterSelection"
    Me.uiFilterSelection.Properties.Appearance.BackColor = CType(resources.GetObject("uiFilterSelection.Properties.Appearance.BackColor"), System.Drawing.Color)
    Me.uiFilterSelection.Properties.Appearance.Options.UseBackColor = True
    Me.uiFilterSelection.Properties.Appearance.Options.UseTextOptions = True
    Me.uiFilterSelection.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.uiFilterSelection.Properties.Columns = 1
    Me.uiFilterSelection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiFilterSelection.Properties.Items"), resources.GetString("uiFilterSelection.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiFilterSelection.Properties.Items2"), resources.GetString("uiFilterSelection.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiFilterSelection.Properties.Items4"), resources.GetString("uiFilterSelection.Properties.Items5"))})
    '
    'GroupControl1
    '
    Me.GroupControl1.Appearance.BackColor = CType(resources.GetObject("GroupControl1.Appearance.BackColor"), System.Drawing.Color)
    Me.GroupControl1.Appearance.Options.UseBackColor = True
    Me.GroupControl1.Controls.Add(Me.uiUserDefsList)
    resources.ApplyResources(Me.GroupControl1, "GroupControl1")
    Me.GroupControl1.Name = "GroupControl1"
    '
    'uiUserDefsList
    '
    Me.uiUserDefsList.Appearance.BackColor = CType(resources.GetObject("uiUserDefsList.Appearance.BackColor"), System.Drawing.Color)
    Me.uiUserDefsList.Appearance.Options.UseBackColor = True
    resources.ApplyResources(Me.uiUserDefsList, "uiUserDefsList")
    Me.uiUserDefsList.Name = "uiUserDefsList"
    '
    'uiAddEditFilters
    '
    resources.ApplyResources(Me.uiAddEditFilters, "uiAddEditFilters")
    Me.uiAddEditFilters.Name = "uiAddEditFilters"
    '
    'uiBlockGroupFilters
    '
    resources.ApplyResources(Me.uiBlockGroupFilters, "uiBlockGroupFilters")
    Me.uiBlockGroupFilters.Name = "uiBlockGroupFilters"
    '
    'uichkSelectedRefresh
    '
    resources.ApplyResources(Me.uichkSelectedRefresh, "uichkSelectedRefresh")
    Me.uichkSelectedRefresh.MenuManager = Me.BarManager1
    Me.uichkSelectedRefresh.Name = "uichkSelectedRefresh"
    Me.uichkSelectedRefresh.Properties.Caption = resources.GetString("uichkSelectedRefresh.Properties.Caption")
    '
    'uiRamRefreshBtns
    '
    resources.ApplyResources(Me.uiRamRefreshBtns, "uiRamRefreshBtns")
    Me.uiRamRefreshBtns.Name = "uiRamRefreshBtns"
    Me.uiRamRefreshBtns.Properties.Appearance.BackColor = CType(resources.GetObject("uiRamRefreshBtns.Properties.Appearance.BackColor"), System.Drawing.Color)
    Me.uiRamRefreshBtns.Properties.Appearance.Options.UseBackColor = True
    Me.uiRamRefreshBtns.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.uiRamRefreshBtns.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetString("uiRamRefreshBtns.Properties.Items"), resources.GetString("uiRamRefreshBtns.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetString("uiRamRefreshBtns.Properties.Items2"), resources.GetString("uiRamRefreshBtns.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetString("uiRamRefreshBtns.Properties.Items4"), resources.GetString("uiRamRefreshBtns.Properties.Items5"))})
    '
    'FlowLayoutPanel1
    '
    resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
    Me.FlowLayoutPanel1.Controls.Add(Me.uiRamRefreshSelLbl)
    Me.FlowLayoutPanel1.Controls.Add(Me.uiRamRefreshSelRate)
    Me.FlowLayoutPanel1.Controls.Add(Me.lblTime)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    '
    'uiRamRefreshSelLbl
    '
    resources.ApplyResources(Me.uiRamRefreshSelLbl, "uiRamRefreshSelLbl")
    Me.uiRamRefreshSelLbl.Name = "uiRamRefreshSelLbl"
    '
    'uiRamRefreshSelRate
    '
    resources.ApplyResources(Me.uiRamRefreshSelRate, "uiRamRefreshSelRate")
    Me.uiRamRefreshSelRate.MenuManager = Me.BarManager1
    Me.uiRamRefreshSelRate.Name = "uiRamRefreshSelRate"
    Me.uiRamRefreshSelRate.Properties.Mask.EditMask = resources.GetString("uiRamRefreshSelRate.Properties.Mask.EditMask")
    Me.uiRamRefreshSelRate.Properties.Mask.MaskType = CType(resources.GetObject("uiRamRefreshSelRate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
    Me.uiRamRefreshSelRate.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRamRefreshSelRate.Properties.Mask.ShowPlaceHolders"), Boolean)
    '
    'lblTime
    '
    resources.ApplyResources(Me.lblTime, "lblTime")
    Me.lblTime.Name = "lblTime"
    '
    'ControlContainer2
    '
    resources.ApplyResources(Me.ControlContainer2, "ControlContainer2")
    Me.ControlContainer2.Name = "ControlContainer2"
    '
    'PanelControl1
    '
    Me.PanelControl1.Controls.Add(Me.uiData)
    resources.ApplyResources(Me.PanelControl1, "PanelControl1")
    Me.PanelControl1.Name = "PanelControl1"
    '
    'uiData
    '
    Me.uiData.ContextMenuStrip = Me.cmMainContextMenu
    resources.ApplyResources(Me.uiData, "uiData")
    Me.uiData.MainView = Me.uiDataGridView
    Me.uiData.Name = "uiData"
    Me.uiData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiUserDefsRepository, Me.uiAssignmentEditRepository, Me.uiReadOnlyRepository})
    Me.uiData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiDataGridView})
    '
    'cmMainContextMenu
    '
    Me.cmMainContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpOnInput, Me.mnuProperties, Me.mnuPanToConnection, Me.mnuEngineeringUnits, Me.ToolStripSeparator1, Me.mnuFileAssignment, Me.mnuRAMAssignment, Me.mnuCopyToFile, Me.mnuCopyToRAM, Me.mnuCopyDescriptionToFile, Me.mnuCopyDescriptionToRAM, Me.ToolStripSeparator2, Me.mnuFindInWindow})
    Me.cmMainContextMenu.Name = "ContextMenuStrip1"
    resources.ApplyResources(Me.cmMainContextMenu, "cmMainContextMenu")
    '
    'mnuHelpOnInput
    '
    Me.mnuHelpOnInput.Name = "mnuHelpOnInput"
    resources.ApplyResources(Me.mnuHelpOnInput, "mnuHelpOnInput")
    '
    'mnuProperties
    '
    Me.mnuProperties.Name = "mnuProperties"
    resources.ApplyResources(Me.mnuProperties, "mnuProperties")
    '
    'mnuPanToConnection
    '
    Me.mnuPanToConnection.Name = "mnuPanToConnection"
    resources.ApplyResources(Me.mnuPanToConnection, "mnuPanToConnection")
    '
    'mnuEngineeringUnits
    '
    Me.mnuEngineeringUnits.Name = "mnuEngineeringUnits"
    resources.ApplyResources(Me.mnuEngineeringUnits, "mnuEngineeringUnits")
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
    '
    'mnuFileAssignment
    '
    Me.mnuFileAssignment.Name = "mnuFileAssignment"
    resources.ApplyResources(Me.mnuFileAssignment, "mnuFileAssignment")
    '
    'mnuRAMAssignment
    '
    Me.mnuRAMAssignment.Name = "mnuRAMAssignment"
    resources.ApplyResources(Me.mnuRAMAssignment, "mnuRAMAssignment")
    '
    'mnuCopyToFile
    '
    Me.mnuCopyToFile.Name = "mnuCopyToFile"
    resources.ApplyResources(Me.mnuCopyToFile, "mnuCopyToFile")
    '
    'mnuCopyToRAM
    '
    Me.mnuCopyToRAM.Name = "mnuCopyToRAM"
    resources.ApplyResources(Me.mnuCopyToRAM, "mnuCopyToRAM")
    '
    'mnuCopyDescriptionToFile
    '
    Me.mnuCopyDescriptionToFile.Name = "mnuCopyDescriptionToFile"
    resources.ApplyResources(Me.mnuCopyDescriptionToFile, "mnuCopyDescriptionToFile")
    '
    'mnuCopyDescriptionToRAM
    '
    Me.mnuCopyDescriptionToRAM.Name = "mnuCopyDescriptionToRAM"
    resources.ApplyResources(Me.mnuCopyDescriptionToRAM, "mnuCopyDescriptionToRAM")
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
    '
    'mnuFindInWindow
    '
    Me.mnuFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmDiagramFile, Me.cmDiagramRAM, Me.cmDiagramFlash, Me.cmExecutionFile, Me.cmExecutionRAM, Me.cmExecutionFlash})
    Me.mnuFindInWindow.Name = "mnuFindInWindow"
    resources.ApplyResources(Me.mnuFindInWindow, "mnuFindInWindow")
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
    'uiDataGridView
    '
    Me.uiDataGridView.ActiveFilterEnabled = False
    Me.uiDataGridView.Appearance.FocusedRow.ForeColor = CType(resources.GetObject("uiDataGridView.Appearance.FocusedRow.ForeColor"), System.Drawing.Color)
    Me.uiDataGridView.Appearance.FocusedRow.Options.UseForeColor = True
    Me.uiDataGridView.Appearance.HeaderPanel.Options.UseTextOptions = True
    Me.uiDataGridView.Appearance.HeaderPanel.TextOptions.Trimming = DevExpress.Utils.Trimming.None
    Me.uiDataGridView.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.uiDataGridView.Appearance.HideSelectionRow.ForeColor = CType(resources.GetObject("uiDataGridView.Appearance.HideSelectionRow.ForeColor"), System.Drawing.Color)
    Me.uiDataGridView.Appearance.HideSelectionRow.Options.UseForeColor = True
    Me.uiDataGridView.Appearance.SelectedRow.ForeColor = CType(resources.GetObject("uiDataGridView.Appearance.SelectedRow.ForeColor"), System.Drawing.Color)
    Me.uiDataGridView.Appearance.SelectedRow.Options.UseForeColor = True
    Me.uiDataGridView.GridControl = Me.uiData
    Me.uiDataGridView.Name = "uiDataGridView"
    Me.uiDataGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
    Me.uiDataGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
    Me.uiDataGridView.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown
    Me.uiDataGridView.OptionsCustomization.AllowColumnMoving = False
    Me.uiDataGridView.OptionsCustomization.AllowFilter = False
    Me.uiDataGridView.OptionsCustomization.AllowGroup = False
    Me.uiDataGridView.OptionsCustomization.AllowQuickHideColumns = False
    Me.uiDataGridView.OptionsMenu.EnableColumnMenu = False
    Me.uiDataGridView.OptionsMenu.EnableFooterMenu = False
    Me.uiDataGridView.OptionsMenu.EnableGroupPanelMenu = False
    Me.uiDataGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
    Me.uiDataGridView.OptionsMenu.ShowGroupSortSummaryItems = False
    Me.uiDataGridView.OptionsPrint.AutoWidth = False
    Me.uiDataGridView.OptionsPrint.PrintDetails = True
    Me.uiDataGridView.OptionsSelection.EnableAppearanceFocusedCell = False
    Me.uiDataGridView.OptionsSelection.MultiSelect = True
    Me.uiDataGridView.OptionsView.ColumnAutoWidth = False
    Me.uiDataGridView.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.uiDataGridView.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.uiDataGridView.OptionsView.ShowGroupPanel = False
    Me.uiDataGridView.OptionsView.ShowIndicator = False
    '
    'uiUserDefsRepository
    '
    resources.ApplyResources(Me.uiUserDefsRepository, "uiUserDefsRepository")
    Me.uiUserDefsRepository.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiUserDefsRepository.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
    Me.uiUserDefsRepository.Name = "uiUserDefsRepository"
    Me.uiUserDefsRepository.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
    '
    'uiAssignmentEditRepository
    '
    Me.uiAssignmentEditRepository.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
    resources.ApplyResources(Me.uiAssignmentEditRepository, "uiAssignmentEditRepository")
    Me.uiAssignmentEditRepository.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.uiAssignmentEditRepository.Name = "uiAssignmentEditRepository"
    Me.uiAssignmentEditRepository.ReadOnly = True
    Me.uiAssignmentEditRepository.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
    '
    'uiReadOnlyRepository
    '
    resources.ApplyResources(Me.uiReadOnlyRepository, "uiReadOnlyRepository")
    Me.uiReadOnlyRepository.Name = "uiReadOnlyRepository"
    Me.uiReadOnlyRepository.ReadOnly = True
    '
    'AppConfigView
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    resources.ApplyResources(Me, "$this")
    Me.Controls.Add(Me.PanelControl1)
    Me.Controls.Add(Me.uiToolboxDock)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
    Me.Name = "AppConfigView"
    Me.TabText = "AppConfigView"
    uiRamRefreshGrp.ResumeLayout(False)
    uiRamRefreshGrp.PerformLayout()
    Me.FlowLayoutPanel4.ResumeLayout(False)
    Me.FlowLayoutPanel4.PerformLayout()
    CType(Me.uichkFullRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.uiToolboxDock.ResumeLayout(False)
    Me.ControlContainer1.ResumeLayout(False)
    CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.XtraTabControl1.ResumeLayout(False)
    Me.XtraTabPage1.ResumeLayout(False)
    Me.XtraScrollableControl3.ResumeLayout(False)
    Me.XtraScrollableControl3.PerformLayout()
    Me.FlowLayoutPanel3.ResumeLayout(False)
    Me.FlowLayoutPanel3.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    CType(Me.rgInput.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpOther.ResumeLayout(False)
    Me.grpOther.PerformLayout()
    Me.FlowLayoutPanel2.ResumeLayout(False)
    Me.FlowLayoutPanel2.PerformLayout()
    Me.Panel5.ResumeLayout(False)
    CType(Me.chkOutputs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel4.ResumeLayout(False)
    CType(Me.chkFullInputOutputNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel3.ResumeLayout(False)
    CType(Me.chkDisplayEngineeringUnits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    CType(Me.chkUsrDescShowOutOnIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    CType(Me.chkPrintAllRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    CType(Me.uiTabOrientation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.XtraTabPage2.ResumeLayout(False)
    Me.sclPropertiesScrollbar.ResumeLayout(False)
    Me.sclPropertiesScrollbar.PerformLayout()
    Me.uiPropFlow.ResumeLayout(False)
    Me.uiPropFlow.PerformLayout()
    Me.grpMainColumns.ResumeLayout(False)
    Me.grpMainColumns.PerformLayout()
    Me.grpIOColumns.ResumeLayout(False)
    Me.grpIOColumns.PerformLayout()
    Me.uiRamRefreshTab.ResumeLayout(False)
    Me.XtraScrollableControl4.ResumeLayout(False)
    Me.XtraScrollableControl4.PerformLayout()
    Me.uiFilterTab.ResumeLayout(False)
    Me.XtraScrollableControl1.ResumeLayout(False)
    Me.GroupBox4.ResumeLayout(False)
    Me.FlowLayoutPanel5.ResumeLayout(False)
    CType(Me.uiFilterSelection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl1.ResumeLayout(False)
    CType(Me.uichkSelectedRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uiRamRefreshBtns.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FlowLayoutPanel1.ResumeLayout(False)
    Me.FlowLayoutPanel1.PerformLayout()
    CType(Me.uiRamRefreshSelRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelControl1.ResumeLayout(False)
    CType(Me.uiData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.cmMainContextMenu.ResumeLayout(False)
    CType(Me.uiDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uiUserDefsRepository, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uiAssignmentEditRepository, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uiReadOnlyRepository, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
