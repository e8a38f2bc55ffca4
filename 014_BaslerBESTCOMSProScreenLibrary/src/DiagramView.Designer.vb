Partial Friend Class DiagramView
    Inherits MainLibrary.BaseSettingsView


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiagramView))
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.uiDrawArea = New System.Windows.Forms.Panel()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.BlockPropertiesDock = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiBlockList = New System.Windows.Forms.DataGridView()
        Me.BlockName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiDrawToolbar = New DevExpress.XtraBars.Bar()
        Me.uiDynamicEdit = New DevExpress.XtraBars.BarCheckItem()
        Me.uiPanMode = New DevExpress.XtraBars.BarCheckItem()
        Me.uiSelectRectangleMode = New DevExpress.XtraBars.BarCheckItem()
        Me.uiZoomInMode = New DevExpress.XtraBars.BarCheckItem()
        Me.uiZoomToFit = New DevExpress.XtraBars.BarButtonItem()
        Me.uiZoomToBox = New DevExpress.XtraBars.BarCheckItem()
        Me.uiZoomToBase = New DevExpress.XtraBars.BarCheckItem()
        Me.uiZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.uiZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.uiDisplayRAMValues = New DevExpress.XtraBars.BarCheckItem()
        Me.uiFileName = New DevExpress.XtraBars.BarStaticItem()
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiViewMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewZoomFit = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewZoomBox = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewZoomToBase = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewBlockProperties = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewPageBreaks = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewShowEngUnits = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewDisplayRamValues = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewRedraw = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRefreshRamValues = New DevExpress.XtraBars.BarButtonItem()
        Me.uiNavWindow = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsFind = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsAllowDynamicEdit = New DevExpress.XtraBars.BarCheckItem()
        Me.uiExportToMetafile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiResizeCanvas = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPageSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPrintSelected = New DevExpress.XtraBars.BarButtonItem()
        Me.uiShowInvisblePorts = New DevExpress.XtraBars.BarCheckItem()
        Me.uiHideBlockParms = New DevExpress.XtraBars.BarCheckItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.uiStatusBlockDescription = New DevExpress.XtraBars.BarStaticItem()
        Me.uiStatusCoordinates = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiEditMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiConfigurationAddBlock = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationRemoveBlock = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemImageComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBox3 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBox4 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.DefaultToolTipController1 = New DevExpress.Utils.DefaultToolTipController(Me.components)
        Me.DockPanel3_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiUserDescriptions = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDisplayRamValues = New System.Windows.Forms.CheckBox()
        Me.chkDynamicEdit = New System.Windows.Forms.CheckBox()
        Me.chkShowEngUnits = New System.Windows.Forms.CheckBox()
        Me.chkShowBlockProperties = New System.Windows.Forms.CheckBox()
        Me.chkViewPageBreaks = New System.Windows.Forms.CheckBox()
        Me.InputContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsInputHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputEngUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsInputMenuAssign = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiAssignTrue = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiAssignFalse = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiAssignZero = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDisplayInputConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRedrawInputConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputMenuPan = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputDisplayProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsInputMenuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputMenuFindInWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAppConfig_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFile_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramRAM_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFlash_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFile_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionRAM_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFlash_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsInputMenuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInputMenuRefreshRam = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsOutputHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputEngUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDisplayOutputConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputMenuPan = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputDisplayProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsOutputMenuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputMenuFindInWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAppConfig_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFile_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramRam_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFlash_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFile_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionRAM_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFlash_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsOutputMenuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsOutputMenuRefreshRam = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsBlockHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsBlockProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsConfigureBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiBlockRedrawAllConnections = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsHideBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsBlockDisplayProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBlockMenuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsBlockMenuFindInWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAppConfig_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFile_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramRAM_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDiagramFlash_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFile_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionRAM_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsExecutionFlash_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBlockMenuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsBlockMenuRefreshRam = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsAddBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRemoveBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsConfigureBlocks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.uiPrintSelectedToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.uiAddComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiEditComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiRemoveComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFormMenuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFormMenuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFormMenuRefreshRam = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsAddPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPoint1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPoint2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPoint3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPoint4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPoint5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRemovePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRemoveAllPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsHideBlockList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPanToBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolboxDock = New DevExpress.XtraBars.Docking.DockPanel()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.BlockPropertiesDock.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.uiBlockList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel3_Container.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uiUserDescriptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.InputContextMenu.SuspendLayout()
        Me.OutputContextMenu.SuspendLayout()
        Me.BlockContextMenu.SuspendLayout()
        Me.FormContextMenu.SuspendLayout()
        Me.LineContextMenu.SuspendLayout()
        Me.BlockListContextMenu.SuspendLayout()
        Me.ToolboxDock.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerControl1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.SplitContainerControl1, CType(resources.GetObject("SplitContainerControl1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.SplitContainerControl1, "SplitContainerControl1")
        Me.SplitContainerControl1.FireScrollEventOnMouseWheel = True
        Me.SplitContainerControl1.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        resources.ApplyResources(Me.SplitContainerControl1.Panel1, "SplitContainerControl1.Panel1")
        '
        'SplitContainerControl1.Panel2
        '
        resources.ApplyResources(Me.SplitContainerControl1.Panel2, "SplitContainerControl1.Panel2")
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.uiDrawArea)
        Me.SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Me.SplitContainerControl1.SplitterPosition = 441
        '
        'uiDrawArea
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.uiDrawArea, CType(resources.GetObject("uiDrawArea.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiDrawArea, "uiDrawArea")
        Me.uiDrawArea.Name = "uiDrawArea"
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerRight})
        Me.DockManager1.DockingOptions.FloatOnDblClick = False
        Me.DockManager1.DockingOptions.ShowCloseButton = False
        Me.DockManager1.DockingOptions.ShowMaximizeButton = False
        Me.DockManager1.DockModeVS2005FadeFramesCount = 20
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.ToolboxDock})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerRight
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.hideContainerRight, CType(resources.GetObject("hideContainerRight.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.hideContainerRight.BackColor = System.Drawing.SystemColors.Control
        Me.hideContainerRight.Controls.Add(Me.BlockPropertiesDock)
        resources.ApplyResources(Me.hideContainerRight, "hideContainerRight")
        Me.hideContainerRight.Name = "hideContainerRight"
        '
        'BlockPropertiesDock
        '
        Me.BlockPropertiesDock.Appearance.BackColor = CType(resources.GetObject("BlockPropertiesDock.Appearance.BackColor"), System.Drawing.Color)
        Me.BlockPropertiesDock.Appearance.Options.UseBackColor = True
        Me.BlockPropertiesDock.Controls.Add(Me.DockPanel2_Container)
        Me.BlockPropertiesDock.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.BlockPropertiesDock.ID = New System.Guid("fbe5499f-4ae9-41f6-93b7-9bfcf5f05bf6")
        resources.ApplyResources(Me.BlockPropertiesDock, "BlockPropertiesDock")
        Me.BlockPropertiesDock.Name = "BlockPropertiesDock"
        Me.BlockPropertiesDock.Options.AllowDockBottom = False
        Me.BlockPropertiesDock.Options.AllowDockFill = False
        Me.BlockPropertiesDock.Options.AllowDockLeft = False
        Me.BlockPropertiesDock.Options.AllowDockTop = False
        Me.BlockPropertiesDock.Options.AllowFloating = False
        Me.BlockPropertiesDock.Options.FloatOnDblClick = False
        Me.BlockPropertiesDock.Options.ShowCloseButton = False
        Me.BlockPropertiesDock.Options.ShowMaximizeButton = False
        Me.BlockPropertiesDock.OriginalSize = New System.Drawing.Size(200, 200)
        Me.BlockPropertiesDock.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.BlockPropertiesDock.SavedIndex = 0
        Me.BlockPropertiesDock.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel2_Container
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DockPanel2_Container, CType(resources.GetObject("DockPanel2_Container.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DockPanel2_Container.Controls.Add(Me.uiBlockList)
        resources.ApplyResources(Me.DockPanel2_Container, "DockPanel2_Container")
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        '
        'uiBlockList
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.uiBlockList, CType(resources.GetObject("uiBlockList.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.uiBlockList.AllowUserToAddRows = False
        Me.uiBlockList.AllowUserToDeleteRows = False
        Me.uiBlockList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.uiBlockList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BlockName, Me.Status})
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.Name = "uiBlockList"
        Me.uiBlockList.ReadOnly = True
        Me.uiBlockList.RowHeadersVisible = False
        Me.uiBlockList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BlockName
        '
        resources.ApplyResources(Me.BlockName, "BlockName")
        Me.BlockName.Name = "BlockName"
        Me.BlockName.ReadOnly = True
        '
        'Status
        '
        resources.ApplyResources(Me.Status, "Status")
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowItemAnimatedHighlighting = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiDrawToolbar, Me.uiMainMenu, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.MenuImageList
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiZoomIn, Me.uiZoomOut, Me.uiZoomToFit, Me.uiViewMenu, Me.uiViewZoomFit, Me.uiViewZoomBox, Me.uiViewZoomToBase, Me.uiViewZoomIn, Me.uiViewZoomOut, Me.uiViewRedraw, Me.uiRefreshRamValues, Me.uiEditMenu, Me.uiStatusCoordinates, Me.uiStatusBlockDescription, Me.uiViewPageBreaks, Me.uiViewShowEngUnits, Me.uiViewDisplayRamValues, Me.uiToolsAllowDynamicEdit, Me.uiDynamicEdit, Me.uiPanMode, Me.uiSelectRectangleMode, Me.uiDisplayRAMValues, Me.uiZoomInMode, Me.uiZoomToBox, Me.uiZoomToBase, Me.uiConfigurationAddBlock, Me.uiConfigurationRemoveBlock, Me.BarButtonItem1, Me.uiToolsFind, Me.uiViewBlockProperties, Me.uiToolsMenu, Me.uiNavWindow, Me.uiExportToMetafile, Me.uiResizeCanvas, Me.uiPageSetup, Me.uiFileName, Me.uiShowInvisblePorts, Me.uiHideBlockParms, Me.uiPrintSelected})
        Me.BarManager1.MainMenu = Me.uiMainMenu
        Me.BarManager1.MaxItemId = 83
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageComboBox2, Me.RepositoryItemImageComboBox1, Me.RepositoryItemImageComboBox3, Me.RepositoryItemImageComboBox4, Me.RepositoryItemTextEdit1, Me.RepositoryItemComboBox1})
        Me.BarManager1.StatusBar = Me.Bar1
        Me.BarManager1.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'uiDrawToolbar
        '
        Me.uiDrawToolbar.BarName = "Tools"
        Me.uiDrawToolbar.DockCol = 0
        Me.uiDrawToolbar.DockRow = 1
        Me.uiDrawToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiDrawToolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiDynamicEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPanMode), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSelectRectangleMode), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomInMode), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomToFit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomToBox), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomToBase), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDisplayRAMValues), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileName, True)})
        Me.uiDrawToolbar.OptionsBar.AllowQuickCustomization = False
        Me.uiDrawToolbar.OptionsBar.DrawDragBorder = False
        Me.uiDrawToolbar.OptionsBar.MultiLine = True
        Me.uiDrawToolbar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiDrawToolbar, "uiDrawToolbar")
        '
        'uiDynamicEdit
        '
        resources.ApplyResources(Me.uiDynamicEdit, "uiDynamicEdit")
        Me.uiDynamicEdit.Enabled = False
        Me.uiDynamicEdit.Id = 35
        Me.uiDynamicEdit.ImageIndex = 2
        Me.uiDynamicEdit.Name = "uiDynamicEdit"
        '
        'uiPanMode
        '
        resources.ApplyResources(Me.uiPanMode, "uiPanMode")
        Me.uiPanMode.Checked = True
        Me.uiPanMode.GroupIndex = 1
        Me.uiPanMode.Id = 36
        Me.uiPanMode.ImageIndex = 3
        Me.uiPanMode.ItemAppearance.Normal.Options.UseBackColor = True
        Me.uiPanMode.ItemAppearance.Normal.Options.UseImage = True
        Me.uiPanMode.Name = "uiPanMode"
        '
        'uiSelectRectangleMode
        '
        resources.ApplyResources(Me.uiSelectRectangleMode, "uiSelectRectangleMode")
        Me.uiSelectRectangleMode.Enabled = False
        Me.uiSelectRectangleMode.GroupIndex = 1
        Me.uiSelectRectangleMode.Id = 37
        Me.uiSelectRectangleMode.ImageIndex = 4
        Me.uiSelectRectangleMode.Name = "uiSelectRectangleMode"
        '
        'uiZoomInMode
        '
        resources.ApplyResources(Me.uiZoomInMode, "uiZoomInMode")
        Me.uiZoomInMode.GroupIndex = 1
        Me.uiZoomInMode.Id = 40
        Me.uiZoomInMode.ImageIndex = 12
        Me.uiZoomInMode.Name = "uiZoomInMode"
        '
        'uiZoomToFit
        '
        resources.ApplyResources(Me.uiZoomToFit, "uiZoomToFit")
        Me.uiZoomToFit.GroupIndex = 1
        Me.uiZoomToFit.Id = 5
        Me.uiZoomToFit.ImageIndex = 5
        Me.uiZoomToFit.Name = "uiZoomToFit"
        '
        'uiZoomToBox
        '
        resources.ApplyResources(Me.uiZoomToBox, "uiZoomToBox")
        Me.uiZoomToBox.GroupIndex = 1
        Me.uiZoomToBox.Id = 42
        Me.uiZoomToBox.ImageIndex = 7
        Me.uiZoomToBox.Name = "uiZoomToBox"
        '
        'uiZoomToBase
        '
        resources.ApplyResources(Me.uiZoomToBase, "uiZoomToBase")
        Me.uiZoomToBase.GroupIndex = 1
        Me.uiZoomToBase.Id = 43
        Me.uiZoomToBase.ImageIndex = 6
        Me.uiZoomToBase.Name = "uiZoomToBase"
        '
        'uiZoomIn
        '
        resources.ApplyResources(Me.uiZoomIn, "uiZoomIn")
        Me.uiZoomIn.GroupIndex = 1
        Me.uiZoomIn.Id = 0
        Me.uiZoomIn.ImageIndex = 13
        Me.uiZoomIn.Name = "uiZoomIn"
        '
        'uiZoomOut
        '
        resources.ApplyResources(Me.uiZoomOut, "uiZoomOut")
        Me.uiZoomOut.GroupIndex = 1
        Me.uiZoomOut.Id = 1
        Me.uiZoomOut.ImageIndex = 14
        Me.uiZoomOut.Name = "uiZoomOut"
        '
        'uiDisplayRAMValues
        '
        resources.ApplyResources(Me.uiDisplayRAMValues, "uiDisplayRAMValues")
        Me.uiDisplayRAMValues.Id = 39
        Me.uiDisplayRAMValues.ImageIndex = 10
        Me.uiDisplayRAMValues.Name = "uiDisplayRAMValues"
        '
        'uiFileName
        '
        Me.uiFileName.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.uiFileName, "uiFileName")
        Me.uiFileName.Id = 75
        Me.uiFileName.ItemAppearance.Normal.Font = CType(resources.GetObject("uiFileName.ItemAppearance.Normal.Font"), System.Drawing.Font)
        Me.uiFileName.ItemAppearance.Normal.Options.UseFont = True
        Me.uiFileName.ItemAppearance.Normal.Options.UseTextOptions = True
        Me.uiFileName.ItemAppearance.Normal.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.uiFileName.Name = "uiFileName"
        Me.uiFileName.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiMainMenu
        '
        Me.uiMainMenu.BarAppearance.Normal.BackColor = CType(resources.GetObject("uiMainMenu.BarAppearance.Normal.BackColor"), System.Drawing.Color)
        Me.uiMainMenu.BarAppearance.Normal.BackColor2 = CType(resources.GetObject("uiMainMenu.BarAppearance.Normal.BackColor2"), System.Drawing.Color)
        Me.uiMainMenu.BarAppearance.Normal.ForeColor = CType(resources.GetObject("uiMainMenu.BarAppearance.Normal.ForeColor"), System.Drawing.Color)
        Me.uiMainMenu.BarName = "uiMainMenu"
        Me.uiMainMenu.DockCol = 0
        Me.uiMainMenu.DockRow = 0
        Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsMenu)})
        Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
        Me.uiMainMenu.OptionsBar.DisableCustomization = True
        Me.uiMainMenu.OptionsBar.DrawDragBorder = False
        Me.uiMainMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
        '
        'uiViewMenu
        '
        resources.ApplyResources(Me.uiViewMenu, "uiViewMenu")
        Me.uiViewMenu.Id = 13
        Me.uiViewMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewZoomFit), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewZoomBox), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewZoomToBase), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewBlockProperties, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewPageBreaks), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewShowEngUnits), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewDisplayRamValues), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewRedraw, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRefreshRamValues), New DevExpress.XtraBars.LinkPersistInfo(Me.uiNavWindow, True)})
        Me.uiViewMenu.Name = "uiViewMenu"
        '
        'uiViewZoomFit
        '
        resources.ApplyResources(Me.uiViewZoomFit, "uiViewZoomFit")
        Me.uiViewZoomFit.Id = 14
        Me.uiViewZoomFit.Name = "uiViewZoomFit"
        '
        'uiViewZoomBox
        '
        resources.ApplyResources(Me.uiViewZoomBox, "uiViewZoomBox")
        Me.uiViewZoomBox.Id = 15
        Me.uiViewZoomBox.Name = "uiViewZoomBox"
        '
        'uiViewZoomToBase
        '
        resources.ApplyResources(Me.uiViewZoomToBase, "uiViewZoomToBase")
        Me.uiViewZoomToBase.Id = 16
        Me.uiViewZoomToBase.Name = "uiViewZoomToBase"
        '
        'uiViewZoomIn
        '
        resources.ApplyResources(Me.uiViewZoomIn, "uiViewZoomIn")
        Me.uiViewZoomIn.Id = 17
        Me.uiViewZoomIn.Name = "uiViewZoomIn"
        '
        'uiViewZoomOut
        '
        resources.ApplyResources(Me.uiViewZoomOut, "uiViewZoomOut")
        Me.uiViewZoomOut.Id = 18
        Me.uiViewZoomOut.Name = "uiViewZoomOut"
        '
        'uiViewBlockProperties
        '
        resources.ApplyResources(Me.uiViewBlockProperties, "uiViewBlockProperties")
        Me.uiViewBlockProperties.Id = 63
        Me.uiViewBlockProperties.Name = "uiViewBlockProperties"
        '
        'uiViewPageBreaks
        '
        resources.ApplyResources(Me.uiViewPageBreaks, "uiViewPageBreaks")
        Me.uiViewPageBreaks.Id = 31
        Me.uiViewPageBreaks.Name = "uiViewPageBreaks"
        '
        'uiViewShowEngUnits
        '
        resources.ApplyResources(Me.uiViewShowEngUnits, "uiViewShowEngUnits")
        Me.uiViewShowEngUnits.Id = 32
        Me.uiViewShowEngUnits.Name = "uiViewShowEngUnits"
        '
        'uiViewDisplayRamValues
        '
        resources.ApplyResources(Me.uiViewDisplayRamValues, "uiViewDisplayRamValues")
        Me.uiViewDisplayRamValues.Id = 33
        Me.uiViewDisplayRamValues.Name = "uiViewDisplayRamValues"
        '
        'uiViewRedraw
        '
        resources.ApplyResources(Me.uiViewRedraw, "uiViewRedraw")
        Me.uiViewRedraw.Id = 24
        Me.uiViewRedraw.Name = "uiViewRedraw"
        '
        'uiRefreshRamValues
        '
        resources.ApplyResources(Me.uiRefreshRamValues, "uiRefreshRamValues")
        Me.uiRefreshRamValues.Id = 25
        Me.uiRefreshRamValues.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.uiRefreshRamValues.Name = "uiRefreshRamValues"
        '
        'uiNavWindow
        '
        resources.ApplyResources(Me.uiNavWindow, "uiNavWindow")
        Me.uiNavWindow.Id = 72
        Me.uiNavWindow.Name = "uiNavWindow"
        '
        'uiToolsMenu
        '
        resources.ApplyResources(Me.uiToolsMenu, "uiToolsMenu")
        Me.uiToolsMenu.Id = 66
        Me.uiToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsFind), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsAllowDynamicEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.uiExportToMetafile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiResizeCanvas), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPageSetup), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPrintSelected, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowInvisblePorts, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHideBlockParms)})
        Me.uiToolsMenu.Name = "uiToolsMenu"
        '
        'uiToolsFind
        '
        resources.ApplyResources(Me.uiToolsFind, "uiToolsFind")
        Me.uiToolsFind.Id = 62
        Me.uiToolsFind.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.uiToolsFind.Name = "uiToolsFind"
        '
        'uiToolsAllowDynamicEdit
        '
        resources.ApplyResources(Me.uiToolsAllowDynamicEdit, "uiToolsAllowDynamicEdit")
        Me.uiToolsAllowDynamicEdit.Enabled = False
        Me.uiToolsAllowDynamicEdit.Id = 34
        Me.uiToolsAllowDynamicEdit.Name = "uiToolsAllowDynamicEdit"
        '
        'uiExportToMetafile
        '
        resources.ApplyResources(Me.uiExportToMetafile, "uiExportToMetafile")
        Me.uiExportToMetafile.Id = 74
        Me.uiExportToMetafile.Name = "uiExportToMetafile"
        '
        'uiResizeCanvas
        '
        resources.ApplyResources(Me.uiResizeCanvas, "uiResizeCanvas")
        Me.uiResizeCanvas.Id = 76
        Me.uiResizeCanvas.Name = "uiResizeCanvas"
        '
        'uiPageSetup
        '
        resources.ApplyResources(Me.uiPageSetup, "uiPageSetup")
        Me.uiPageSetup.Id = 76
        Me.uiPageSetup.Name = "uiPageSetup"
        '
        'uiPrintSelected
        '
        resources.ApplyResources(Me.uiPrintSelected, "uiPrintSelected")
        Me.uiPrintSelected.Id = 82
        Me.uiPrintSelected.Name = "uiPrintSelected"
        '
        'uiShowInvisblePorts
        '
        resources.ApplyResources(Me.uiShowInvisblePorts, "uiShowInvisblePorts")
        Me.uiShowInvisblePorts.Id = 80
        Me.uiShowInvisblePorts.Name = "uiShowInvisblePorts"
        '
        'uiHideBlockParms
        '
        resources.ApplyResources(Me.uiHideBlockParms, "uiHideBlockParms")
        Me.uiHideBlockParms.Id = 81
        Me.uiHideBlockParms.Name = "uiHideBlockParms"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 4"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiStatusBlockDescription), New DevExpress.XtraBars.LinkPersistInfo(Me.uiStatusCoordinates)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        '
        'uiStatusBlockDescription
        '
        Me.uiStatusBlockDescription.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        resources.ApplyResources(Me.uiStatusBlockDescription, "uiStatusBlockDescription")
        Me.uiStatusBlockDescription.Id = 30
        Me.uiStatusBlockDescription.Name = "uiStatusBlockDescription"
        Me.uiStatusBlockDescription.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiStatusCoordinates
        '
        resources.ApplyResources(Me.uiStatusCoordinates, "uiStatusCoordinates")
        Me.uiStatusCoordinates.Id = 29
        Me.uiStatusCoordinates.Name = "uiStatusCoordinates"
        Me.uiStatusCoordinates.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.barDockControlTop, CType(resources.GetObject("barDockControlTop.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.barDockControlBottom, CType(resources.GetObject("barDockControlBottom.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.barDockControlLeft, CType(resources.GetObject("barDockControlLeft.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.barDockControlRight, CType(resources.GetObject("barDockControlRight.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "ZoomIn.PNG")
        Me.MenuImageList.Images.SetKeyName(1, "ZoomOut.PNG")
        Me.MenuImageList.Images.SetKeyName(2, "ToggleEdit.bmp")
        Me.MenuImageList.Images.SetKeyName(3, "Pan.bmp")
        Me.MenuImageList.Images.SetKeyName(4, "SelectBox.bmp")
        Me.MenuImageList.Images.SetKeyName(5, "ZoomToFit.bmp")
        Me.MenuImageList.Images.SetKeyName(6, "ZoomToBaseView.bmp")
        Me.MenuImageList.Images.SetKeyName(7, "ZoomToBox.bmp")
        Me.MenuImageList.Images.SetKeyName(8, "DisplayUserDescription.bmp")
        Me.MenuImageList.Images.SetKeyName(9, "BlockList.bmp")
        Me.MenuImageList.Images.SetKeyName(10, "DisplayRamValues.bmp")
        Me.MenuImageList.Images.SetKeyName(11, "ZoomOut_16x16.png")
        Me.MenuImageList.Images.SetKeyName(12, "ZoomIn_16x16.png")
        Me.MenuImageList.Images.SetKeyName(13, "Plus.gif")
        Me.MenuImageList.Images.SetKeyName(14, "Minus.gif")
        Me.MenuImageList.Images.SetKeyName(15, "dsc_show.bmp")
        Me.MenuImageList.Images.SetKeyName(16, "dsc_hide.bmp")
        Me.MenuImageList.Images.SetKeyName(17, "dsc_orig.bmp")
        '
        'uiEditMenu
        '
        resources.ApplyResources(Me.uiEditMenu, "uiEditMenu")
        Me.uiEditMenu.Id = 26
        Me.uiEditMenu.Name = "uiEditMenu"
        '
        'uiConfigurationAddBlock
        '
        resources.ApplyResources(Me.uiConfigurationAddBlock, "uiConfigurationAddBlock")
        Me.uiConfigurationAddBlock.Id = 59
        Me.uiConfigurationAddBlock.Name = "uiConfigurationAddBlock"
        '
        'uiConfigurationRemoveBlock
        '
        resources.ApplyResources(Me.uiConfigurationRemoveBlock, "uiConfigurationRemoveBlock")
        Me.uiConfigurationRemoveBlock.Id = 60
        Me.uiConfigurationRemoveBlock.Name = "uiConfigurationRemoveBlock"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 61
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RepositoryItemImageComboBox2
        '
        resources.ApplyResources(Me.RepositoryItemImageComboBox2, "RepositoryItemImageComboBox2")
        Me.RepositoryItemImageComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox2.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox2.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(resources.GetString("RepositoryItemImageComboBox2.Items"), resources.GetObject("RepositoryItemImageComboBox2.Items1"), CType(resources.GetObject("RepositoryItemImageComboBox2.Items2"), Integer)), New DevExpress.XtraEditors.Controls.ImageComboBoxItem(resources.GetString("RepositoryItemImageComboBox2.Items3"), resources.GetObject("RepositoryItemImageComboBox2.Items4"), CType(resources.GetObject("RepositoryItemImageComboBox2.Items5"), Integer)), New DevExpress.XtraEditors.Controls.ImageComboBoxItem(resources.GetString("RepositoryItemImageComboBox2.Items6"), resources.GetObject("RepositoryItemImageComboBox2.Items7"), CType(resources.GetObject("RepositoryItemImageComboBox2.Items8"), Integer))})
        Me.RepositoryItemImageComboBox2.Name = "RepositoryItemImageComboBox2"
        Me.RepositoryItemImageComboBox2.SmallImages = Me.MenuImageList
        '
        'RepositoryItemImageComboBox1
        '
        resources.ApplyResources(Me.RepositoryItemImageComboBox1, "RepositoryItemImageComboBox1")
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'RepositoryItemImageComboBox3
        '
        resources.ApplyResources(Me.RepositoryItemImageComboBox3, "RepositoryItemImageComboBox3")
        Me.RepositoryItemImageComboBox3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox3.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox3.Name = "RepositoryItemImageComboBox3"
        '
        'RepositoryItemImageComboBox4
        '
        resources.ApplyResources(Me.RepositoryItemImageComboBox4, "RepositoryItemImageComboBox4")
        Me.RepositoryItemImageComboBox4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox4.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox4.Name = "RepositoryItemImageComboBox4"
        '
        'RepositoryItemTextEdit1
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemComboBox1
        '
        resources.ApplyResources(Me.RepositoryItemComboBox1, "RepositoryItemComboBox1")
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'DefaultToolTipController1
        '
        Me.DefaultToolTipController1.DefaultController.Appearance.Options.UseTextOptions = True
        Me.DefaultToolTipController1.DefaultController.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        '
        'DockPanel3_Container
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DockPanel3_Container, CType(resources.GetObject("DockPanel3_Container.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DockPanel3_Container.Controls.Add(Me.XtraScrollableControl1)
        resources.ApplyResources(Me.DockPanel3_Container, "DockPanel3_Container")
        Me.DockPanel3_Container.Name = "DockPanel3_Container"
        '
        'XtraScrollableControl1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.XtraScrollableControl1, CType(resources.GetObject("XtraScrollableControl1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox1)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'GroupBox1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.GroupBox1, CType(resources.GetObject("GroupBox1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.GroupBox1.Controls.Add(Me.uiUserDescriptions)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiUserDescriptions
        '
        resources.ApplyResources(Me.uiUserDescriptions, "uiUserDescriptions")
        Me.uiUserDescriptions.MenuManager = Me.BarManager1
        Me.uiUserDescriptions.Name = "uiUserDescriptions"
        Me.uiUserDescriptions.Properties.Appearance.BackColor = CType(resources.GetObject("uiUserDescriptions.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiUserDescriptions.Properties.Appearance.Options.UseBackColor = True
        Me.uiUserDescriptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiUserDescriptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUserDescriptions.Properties.Items"), resources.GetString("uiUserDescriptions.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUserDescriptions.Properties.Items2"), resources.GetString("uiUserDescriptions.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiUserDescriptions.Properties.Items4"), resources.GetString("uiUserDescriptions.Properties.Items5"))})
        '
        'GroupBox2
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.GroupBox2, CType(resources.GetObject("GroupBox2.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkDisplayRamValues)
        Me.GroupBox2.Controls.Add(Me.chkDynamicEdit)
        Me.GroupBox2.Controls.Add(Me.chkShowEngUnits)
        Me.GroupBox2.Controls.Add(Me.chkShowBlockProperties)
        Me.GroupBox2.Controls.Add(Me.chkViewPageBreaks)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chkDisplayRamValues
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.chkDisplayRamValues, CType(resources.GetObject("chkDisplayRamValues.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.chkDisplayRamValues, "chkDisplayRamValues")
        Me.chkDisplayRamValues.Name = "chkDisplayRamValues"
        Me.chkDisplayRamValues.UseVisualStyleBackColor = True
        '
        'chkDynamicEdit
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.chkDynamicEdit, CType(resources.GetObject("chkDynamicEdit.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.chkDynamicEdit, "chkDynamicEdit")
        Me.chkDynamicEdit.Name = "chkDynamicEdit"
        Me.chkDynamicEdit.UseVisualStyleBackColor = True
        '
        'chkShowEngUnits
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.chkShowEngUnits, CType(resources.GetObject("chkShowEngUnits.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.chkShowEngUnits, "chkShowEngUnits")
        Me.chkShowEngUnits.Name = "chkShowEngUnits"
        Me.chkShowEngUnits.UseVisualStyleBackColor = True
        '
        'chkShowBlockProperties
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.chkShowBlockProperties, CType(resources.GetObject("chkShowBlockProperties.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.chkShowBlockProperties, "chkShowBlockProperties")
        Me.chkShowBlockProperties.Name = "chkShowBlockProperties"
        Me.chkShowBlockProperties.UseVisualStyleBackColor = True
        '
        'chkViewPageBreaks
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.chkViewPageBreaks, CType(resources.GetObject("chkViewPageBreaks.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.chkViewPageBreaks, "chkViewPageBreaks")
        Me.chkViewPageBreaks.Name = "chkViewPageBreaks"
        Me.chkViewPageBreaks.UseVisualStyleBackColor = True
        '
        'InputContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.InputContextMenu, CType(resources.GetObject("InputContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.InputContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsInputHelp, Me.tsInputEngUnits, Me.tsInputProperties, Me.ToolStripMenuItem4, Me.tsInputMenuAssign, Me.ToolStripMenuItem1, Me.tsDisplayInputConnection, Me.tsRedrawInputConnection, Me.tsInputMenuPan, Me.tsInputDisplayProperties, Me.ToolStripMenuItem9, Me.tsInputMenuFind, Me.tsInputMenuFindInWindow, Me.ToolStripMenuItem13, Me.tsInputMenuRedraw, Me.tsInputMenuRefreshRam})
        Me.InputContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.InputContextMenu, "InputContextMenu")
        '
        'tsInputHelp
        '
        Me.tsInputHelp.Name = "tsInputHelp"
        resources.ApplyResources(Me.tsInputHelp, "tsInputHelp")
        '
        'tsInputEngUnits
        '
        Me.tsInputEngUnits.Name = "tsInputEngUnits"
        resources.ApplyResources(Me.tsInputEngUnits, "tsInputEngUnits")
        '
        'tsInputProperties
        '
        Me.tsInputProperties.Name = "tsInputProperties"
        resources.ApplyResources(Me.tsInputProperties, "tsInputProperties")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'tsInputMenuAssign
        '
        Me.tsInputMenuAssign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiAssignTrue, Me.uiAssignFalse, Me.uiAssignZero})
        Me.tsInputMenuAssign.Name = "tsInputMenuAssign"
        resources.ApplyResources(Me.tsInputMenuAssign, "tsInputMenuAssign")
        '
        'uiAssignTrue
        '
        Me.uiAssignTrue.Name = "uiAssignTrue"
        resources.ApplyResources(Me.uiAssignTrue, "uiAssignTrue")
        '
        'uiAssignFalse
        '
        Me.uiAssignFalse.Name = "uiAssignFalse"
        resources.ApplyResources(Me.uiAssignFalse, "uiAssignFalse")
        '
        'uiAssignZero
        '
        Me.uiAssignZero.Name = "uiAssignZero"
        resources.ApplyResources(Me.uiAssignZero, "uiAssignZero")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'tsDisplayInputConnection
        '
        resources.ApplyResources(Me.tsDisplayInputConnection, "tsDisplayInputConnection")
        Me.tsDisplayInputConnection.Name = "tsDisplayInputConnection"
        '
        'tsRedrawInputConnection
        '
        resources.ApplyResources(Me.tsRedrawInputConnection, "tsRedrawInputConnection")
        Me.tsRedrawInputConnection.Name = "tsRedrawInputConnection"
        '
        'tsInputMenuPan
        '
        Me.tsInputMenuPan.Name = "tsInputMenuPan"
        resources.ApplyResources(Me.tsInputMenuPan, "tsInputMenuPan")
        '
        'tsInputDisplayProperties
        '
        Me.tsInputDisplayProperties.Name = "tsInputDisplayProperties"
        resources.ApplyResources(Me.tsInputDisplayProperties, "tsInputDisplayProperties")
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        '
        'tsInputMenuFind
        '
        Me.tsInputMenuFind.Name = "tsInputMenuFind"
        resources.ApplyResources(Me.tsInputMenuFind, "tsInputMenuFind")
        '
        'tsInputMenuFindInWindow
        '
        Me.tsInputMenuFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAppConfig_I, Me.tsDiagramFile_I, Me.tsDiagramRAM_I, Me.tsDiagramFlash_I, Me.tsExecutionFile_I, Me.tsExecutionRAM_I, Me.tsExecutionFlash_I})
        Me.tsInputMenuFindInWindow.Name = "tsInputMenuFindInWindow"
        resources.ApplyResources(Me.tsInputMenuFindInWindow, "tsInputMenuFindInWindow")
        '
        'tsAppConfig_I
        '
        Me.tsAppConfig_I.Name = "tsAppConfig_I"
        resources.ApplyResources(Me.tsAppConfig_I, "tsAppConfig_I")
        Me.tsAppConfig_I.Tag = "AppConfigController"
        '
        'tsDiagramFile_I
        '
        Me.tsDiagramFile_I.Name = "tsDiagramFile_I"
        resources.ApplyResources(Me.tsDiagramFile_I, "tsDiagramFile_I")
        Me.tsDiagramFile_I.Tag = "DiagramViewController;File"
        '
        'tsDiagramRAM_I
        '
        Me.tsDiagramRAM_I.Name = "tsDiagramRAM_I"
        resources.ApplyResources(Me.tsDiagramRAM_I, "tsDiagramRAM_I")
        Me.tsDiagramRAM_I.Tag = "DiagramViewController;RAM"
        '
        'tsDiagramFlash_I
        '
        Me.tsDiagramFlash_I.Name = "tsDiagramFlash_I"
        resources.ApplyResources(Me.tsDiagramFlash_I, "tsDiagramFlash_I")
        Me.tsDiagramFlash_I.Tag = "DiagramViewController;Flsh"
        '
        'tsExecutionFile_I
        '
        Me.tsExecutionFile_I.Name = "tsExecutionFile_I"
        resources.ApplyResources(Me.tsExecutionFile_I, "tsExecutionFile_I")
        Me.tsExecutionFile_I.Tag = "ExecutionController;File"
        '
        'tsExecutionRAM_I
        '
        Me.tsExecutionRAM_I.Name = "tsExecutionRAM_I"
        resources.ApplyResources(Me.tsExecutionRAM_I, "tsExecutionRAM_I")
        Me.tsExecutionRAM_I.Tag = "ExecutionController;RAM"
        '
        'tsExecutionFlash_I
        '
        Me.tsExecutionFlash_I.Name = "tsExecutionFlash_I"
        resources.ApplyResources(Me.tsExecutionFlash_I, "tsExecutionFlash_I")
        Me.tsExecutionFlash_I.Tag = "ExecutionController;Flsh"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        resources.ApplyResources(Me.ToolStripMenuItem13, "ToolStripMenuItem13")
        '
        'tsInputMenuRedraw
        '
        Me.tsInputMenuRedraw.Name = "tsInputMenuRedraw"
        resources.ApplyResources(Me.tsInputMenuRedraw, "tsInputMenuRedraw")
        '
        'tsInputMenuRefreshRam
        '
        Me.tsInputMenuRefreshRam.Name = "tsInputMenuRefreshRam"
        resources.ApplyResources(Me.tsInputMenuRefreshRam, "tsInputMenuRefreshRam")
        '
        'OutputContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.OutputContextMenu, CType(resources.GetObject("OutputContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.OutputContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsOutputHelp, Me.tsOutputEngUnits, Me.tsOutputProperties, Me.ToolStripSeparator2, Me.tsDisplayOutputConnection, Me.tsOutputMenuPan, Me.tsOutputDisplayProperties, Me.ToolStripSeparator3, Me.tsOutputMenuFind, Me.tsOutputMenuFindInWindow, Me.ToolStripSeparator4, Me.tsOutputMenuRedraw, Me.tsOutputMenuRefreshRam})
        Me.OutputContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.OutputContextMenu, "OutputContextMenu")
        '
        'tsOutputHelp
        '
        Me.tsOutputHelp.Name = "tsOutputHelp"
        resources.ApplyResources(Me.tsOutputHelp, "tsOutputHelp")
        '
        'tsOutputEngUnits
        '
        Me.tsOutputEngUnits.Name = "tsOutputEngUnits"
        resources.ApplyResources(Me.tsOutputEngUnits, "tsOutputEngUnits")
        '
        'tsOutputProperties
        '
        Me.tsOutputProperties.Name = "tsOutputProperties"
        resources.ApplyResources(Me.tsOutputProperties, "tsOutputProperties")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsDisplayOutputConnection
        '
        resources.ApplyResources(Me.tsDisplayOutputConnection, "tsDisplayOutputConnection")
        Me.tsDisplayOutputConnection.Name = "tsDisplayOutputConnection"
        '
        'tsOutputMenuPan
        '
        Me.tsOutputMenuPan.Name = "tsOutputMenuPan"
        resources.ApplyResources(Me.tsOutputMenuPan, "tsOutputMenuPan")
        '
        'tsOutputDisplayProperties
        '
        Me.tsOutputDisplayProperties.Name = "tsOutputDisplayProperties"
        resources.ApplyResources(Me.tsOutputDisplayProperties, "tsOutputDisplayProperties")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsOutputMenuFind
        '
        Me.tsOutputMenuFind.Name = "tsOutputMenuFind"
        resources.ApplyResources(Me.tsOutputMenuFind, "tsOutputMenuFind")
        '
        'tsOutputMenuFindInWindow
        '
        Me.tsOutputMenuFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAppConfig_O, Me.tsDiagramFile_O, Me.tsDiagramRam_O, Me.tsDiagramFlash_O, Me.tsExecutionFile_O, Me.tsExecutionRAM_O, Me.tsExecutionFlash_O})
        Me.tsOutputMenuFindInWindow.Name = "tsOutputMenuFindInWindow"
        resources.ApplyResources(Me.tsOutputMenuFindInWindow, "tsOutputMenuFindInWindow")
        '
        'tsAppConfig_O
        '
        Me.tsAppConfig_O.Name = "tsAppConfig_O"
        resources.ApplyResources(Me.tsAppConfig_O, "tsAppConfig_O")
        Me.tsAppConfig_O.Tag = "AppConfigController"
        '
        'tsDiagramFile_O
        '
        Me.tsDiagramFile_O.Name = "tsDiagramFile_O"
        resources.ApplyResources(Me.tsDiagramFile_O, "tsDiagramFile_O")
        Me.tsDiagramFile_O.Tag = "DiagramViewController;File"
        '
        'tsDiagramRam_O
        '
        Me.tsDiagramRam_O.Name = "tsDiagramRam_O"
        resources.ApplyResources(Me.tsDiagramRam_O, "tsDiagramRam_O")
        Me.tsDiagramRam_O.Tag = "DiagramViewController;RAM"
        '
        'tsDiagramFlash_O
        '
        Me.tsDiagramFlash_O.Name = "tsDiagramFlash_O"
        resources.ApplyResources(Me.tsDiagramFlash_O, "tsDiagramFlash_O")
        Me.tsDiagramFlash_O.Tag = "DiagramViewController;Flsh"
        '
        'tsExecutionFile_O
        '
        Me.tsExecutionFile_O.Name = "tsExecutionFile_O"
        resources.ApplyResources(Me.tsExecutionFile_O, "tsExecutionFile_O")
        Me.tsExecutionFile_O.Tag = "ExecutionController;File"
        '
        'tsExecutionRAM_O
        '
        Me.tsExecutionRAM_O.Name = "tsExecutionRAM_O"
        resources.ApplyResources(Me.tsExecutionRAM_O, "tsExecutionRAM_O")
        Me.tsExecutionRAM_O.Tag = "ExecutionController;RAM"
        '
        'tsExecutionFlash_O
        '
        Me.tsExecutionFlash_O.Name = "tsExecutionFlash_O"
        resources.ApplyResources(Me.tsExecutionFlash_O, "tsExecutionFlash_O")
        Me.tsExecutionFlash_O.Tag = "ExecutionController;Flsh"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsOutputMenuRedraw
        '
        Me.tsOutputMenuRedraw.Name = "tsOutputMenuRedraw"
        resources.ApplyResources(Me.tsOutputMenuRedraw, "tsOutputMenuRedraw")
        '
        'tsOutputMenuRefreshRam
        '
        Me.tsOutputMenuRefreshRam.Name = "tsOutputMenuRefreshRam"
        resources.ApplyResources(Me.tsOutputMenuRefreshRam, "tsOutputMenuRefreshRam")
        '
        'BlockContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.BlockContextMenu, CType(resources.GetObject("BlockContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.BlockContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBlockHelp, Me.tsBlockProperties, Me.tsConfigureBlock, Me.uiBlockRedrawAllConnections, Me.ToolStripSeparator1, Me.tsHideBlock, Me.tsBlockDisplayProperties, Me.ToolStripSeparator6, Me.tsBlockMenuFind, Me.tsBlockMenuFindInWindow, Me.ToolStripSeparator7, Me.tsBlockMenuRedraw, Me.tsBlockMenuRefreshRam})
        Me.BlockContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.BlockContextMenu, "BlockContextMenu")
        '
        'tsBlockHelp
        '
        Me.tsBlockHelp.Name = "tsBlockHelp"
        resources.ApplyResources(Me.tsBlockHelp, "tsBlockHelp")
        '
        'tsBlockProperties
        '
        Me.tsBlockProperties.Name = "tsBlockProperties"
        resources.ApplyResources(Me.tsBlockProperties, "tsBlockProperties")
        '
        'tsConfigureBlock
        '
        Me.tsConfigureBlock.Name = "tsConfigureBlock"
        resources.ApplyResources(Me.tsConfigureBlock, "tsConfigureBlock")
        '
        'uiBlockRedrawAllConnections
        '
        Me.uiBlockRedrawAllConnections.Name = "uiBlockRedrawAllConnections"
        resources.ApplyResources(Me.uiBlockRedrawAllConnections, "uiBlockRedrawAllConnections")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsHideBlock
        '
        Me.tsHideBlock.Name = "tsHideBlock"
        resources.ApplyResources(Me.tsHideBlock, "tsHideBlock")
        '
        'tsBlockDisplayProperties
        '
        Me.tsBlockDisplayProperties.Name = "tsBlockDisplayProperties"
        resources.ApplyResources(Me.tsBlockDisplayProperties, "tsBlockDisplayProperties")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tsBlockMenuFind
        '
        Me.tsBlockMenuFind.Name = "tsBlockMenuFind"
        resources.ApplyResources(Me.tsBlockMenuFind, "tsBlockMenuFind")
        '
        'tsBlockMenuFindInWindow
        '
        Me.tsBlockMenuFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAppConfig_B, Me.tsDiagramFile_B, Me.tsDiagramRAM_B, Me.tsDiagramFlash_B, Me.tsExecutionFile_B, Me.tsExecutionRAM_B, Me.tsExecutionFlash_B})
        Me.tsBlockMenuFindInWindow.Name = "tsBlockMenuFindInWindow"
        resources.ApplyResources(Me.tsBlockMenuFindInWindow, "tsBlockMenuFindInWindow")
        '
        'tsAppConfig_B
        '
        Me.tsAppConfig_B.Name = "tsAppConfig_B"
        resources.ApplyResources(Me.tsAppConfig_B, "tsAppConfig_B")
        Me.tsAppConfig_B.Tag = "AppConfigController"
        '
        'tsDiagramFile_B
        '
        Me.tsDiagramFile_B.Name = "tsDiagramFile_B"
        resources.ApplyResources(Me.tsDiagramFile_B, "tsDiagramFile_B")
        Me.tsDiagramFile_B.Tag = "DiagramViewController;File"
        '
        'tsDiagramRAM_B
        '
        Me.tsDiagramRAM_B.Name = "tsDiagramRAM_B"
        resources.ApplyResources(Me.tsDiagramRAM_B, "tsDiagramRAM_B")
        Me.tsDiagramRAM_B.Tag = "DiagramViewController;RAM"
        '
        'tsDiagramFlash_B
        '
        Me.tsDiagramFlash_B.Name = "tsDiagramFlash_B"
        resources.ApplyResources(Me.tsDiagramFlash_B, "tsDiagramFlash_B")
        Me.tsDiagramFlash_B.Tag = "DiagramViewController;Flsh"
        '
        'tsExecutionFile_B
        '
        Me.tsExecutionFile_B.Name = "tsExecutionFile_B"
        resources.ApplyResources(Me.tsExecutionFile_B, "tsExecutionFile_B")
        Me.tsExecutionFile_B.Tag = "ExecutionController;File"
        '
        'tsExecutionRAM_B
        '
        Me.tsExecutionRAM_B.Name = "tsExecutionRAM_B"
        resources.ApplyResources(Me.tsExecutionRAM_B, "tsExecutionRAM_B")
        Me.tsExecutionRAM_B.Tag = "ExecutionController;RAM"
        '
        'tsExecutionFlash_B
        '
        Me.tsExecutionFlash_B.Name = "tsExecutionFlash_B"
        resources.ApplyResources(Me.tsExecutionFlash_B, "tsExecutionFlash_B")
        Me.tsExecutionFlash_B.Tag = "ExecutionController;Flsh"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'tsBlockMenuRedraw
        '
        Me.tsBlockMenuRedraw.Name = "tsBlockMenuRedraw"
        resources.ApplyResources(Me.tsBlockMenuRedraw, "tsBlockMenuRedraw")
        '
        'tsBlockMenuRefreshRam
        '
        Me.tsBlockMenuRefreshRam.Name = "tsBlockMenuRefreshRam"
        resources.ApplyResources(Me.tsBlockMenuRefreshRam, "tsBlockMenuRefreshRam")
        '
        'FormContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.FormContextMenu, CType(resources.GetObject("FormContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.FormContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAddBlock, Me.tsRemoveBlock, Me.tsConfigureBlocks, Me.ToolStripSeparator10, Me.uiPrintSelectedToolstripMenuItem, Me.ToolStripSeparator8, Me.uiAddComment, Me.uiEditComment, Me.uiRemoveComment, Me.ToolStripSeparator5, Me.tsFormMenuFind, Me.ToolStripSeparator9, Me.tsFormMenuRedraw, Me.tsFormMenuRefreshRam})
        Me.FormContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.FormContextMenu, "FormContextMenu")
        '
        'tsAddBlock
        '
        resources.ApplyResources(Me.tsAddBlock, "tsAddBlock")
        Me.tsAddBlock.Name = "tsAddBlock"
        '
        'tsRemoveBlock
        '
        resources.ApplyResources(Me.tsRemoveBlock, "tsRemoveBlock")
        Me.tsRemoveBlock.Name = "tsRemoveBlock"
        '
        'tsConfigureBlocks
        '
        resources.ApplyResources(Me.tsConfigureBlocks, "tsConfigureBlocks")
        Me.tsConfigureBlocks.Name = "tsConfigureBlocks"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'uiPrintSelectedToolstripMenuItem
        '
        Me.uiPrintSelectedToolstripMenuItem.Name = "uiPrintSelectedToolstripMenuItem"
        resources.ApplyResources(Me.uiPrintSelectedToolstripMenuItem, "uiPrintSelectedToolstripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'uiAddComment
        '
        resources.ApplyResources(Me.uiAddComment, "uiAddComment")
        Me.uiAddComment.Name = "uiAddComment"
        '
        'uiEditComment
        '
        resources.ApplyResources(Me.uiEditComment, "uiEditComment")
        Me.uiEditComment.Name = "uiEditComment"
        '
        'uiRemoveComment
        '
        resources.ApplyResources(Me.uiRemoveComment, "uiRemoveComment")
        Me.uiRemoveComment.Name = "uiRemoveComment"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsFormMenuFind
        '
        Me.tsFormMenuFind.Name = "tsFormMenuFind"
        resources.ApplyResources(Me.tsFormMenuFind, "tsFormMenuFind")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'tsFormMenuRedraw
        '
        Me.tsFormMenuRedraw.Name = "tsFormMenuRedraw"
        resources.ApplyResources(Me.tsFormMenuRedraw, "tsFormMenuRedraw")
        '
        'tsFormMenuRefreshRam
        '
        Me.tsFormMenuRefreshRam.Name = "tsFormMenuRefreshRam"
        resources.ApplyResources(Me.tsFormMenuRefreshRam, "tsFormMenuRefreshRam")
        '
        'LineContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.LineContextMenu, CType(resources.GetObject("LineContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.LineContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAddPoint, Me.tsRemovePoint, Me.tsRemoveAllPoints})
        Me.LineContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.LineContextMenu, "LineContextMenu")
        '
        'tsAddPoint
        '
        Me.tsAddPoint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPoint1, Me.tsPoint2, Me.tsPoint3, Me.tsPoint4, Me.tsPoint5})
        Me.tsAddPoint.Name = "tsAddPoint"
        resources.ApplyResources(Me.tsAddPoint, "tsAddPoint")
        '
        'tsPoint1
        '
        resources.ApplyResources(Me.tsPoint1, "tsPoint1")
        Me.tsPoint1.Name = "tsPoint1"
        '
        'tsPoint2
        '
        resources.ApplyResources(Me.tsPoint2, "tsPoint2")
        Me.tsPoint2.Name = "tsPoint2"
        '
        'tsPoint3
        '
        resources.ApplyResources(Me.tsPoint3, "tsPoint3")
        Me.tsPoint3.Name = "tsPoint3"
        '
        'tsPoint4
        '
        resources.ApplyResources(Me.tsPoint4, "tsPoint4")
        Me.tsPoint4.Name = "tsPoint4"
        '
        'tsPoint5
        '
        resources.ApplyResources(Me.tsPoint5, "tsPoint5")
        Me.tsPoint5.Name = "tsPoint5"
        '
        'tsRemovePoint
        '
        Me.tsRemovePoint.Name = "tsRemovePoint"
        resources.ApplyResources(Me.tsRemovePoint, "tsRemovePoint")
        '
        'tsRemoveAllPoints
        '
        Me.tsRemoveAllPoints.Name = "tsRemoveAllPoints"
        resources.ApplyResources(Me.tsRemoveAllPoints, "tsRemoveAllPoints")
        '
        'BlockListContextMenu
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.BlockListContextMenu, CType(resources.GetObject("BlockListContextMenu.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.BlockListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsHideBlockList, Me.tsPanToBlock})
        Me.BlockListContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.BlockListContextMenu, "BlockListContextMenu")
        '
        'tsHideBlockList
        '
        Me.tsHideBlockList.Name = "tsHideBlockList"
        resources.ApplyResources(Me.tsHideBlockList, "tsHideBlockList")
        '
        'tsPanToBlock
        '
        Me.tsPanToBlock.Name = "tsPanToBlock"
        resources.ApplyResources(Me.tsPanToBlock, "tsPanToBlock")
        '
        'ToolboxDock
        '
        Me.ToolboxDock.Appearance.BackColor = CType(resources.GetObject("ToolboxDock.Appearance.BackColor"), System.Drawing.Color)
        Me.ToolboxDock.Appearance.Options.UseBackColor = True
        Me.ToolboxDock.Controls.Add(Me.DockPanel3_Container)
        Me.ToolboxDock.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.ToolboxDock.ID = New System.Guid("563863cc-9635-4e78-aa30-73ee774d0d27")
        resources.ApplyResources(Me.ToolboxDock, "ToolboxDock")
        Me.ToolboxDock.Name = "ToolboxDock"
        Me.ToolboxDock.Options.AllowDockBottom = False
        Me.ToolboxDock.Options.AllowDockFill = False
        Me.ToolboxDock.Options.AllowDockRight = False
        Me.ToolboxDock.Options.AllowDockTop = False
        Me.ToolboxDock.Options.AllowFloating = False
        Me.ToolboxDock.Options.FloatOnDblClick = False
        Me.ToolboxDock.Options.ShowCloseButton = False
        Me.ToolboxDock.Options.ShowMaximizeButton = False
        Me.ToolboxDock.OriginalSize = New System.Drawing.Size(221, 200)
        '
        'DiagramView
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.ToolboxDock)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.DoubleBuffered = True
        Me.Name = "DiagramView"
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.BlockPropertiesDock.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.uiBlockList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel3_Container.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uiUserDescriptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.InputContextMenu.ResumeLayout(False)
        Me.OutputContextMenu.ResumeLayout(False)
        Me.BlockContextMenu.ResumeLayout(False)
        Me.FormContextMenu.ResumeLayout(False)
        Me.LineContextMenu.ResumeLayout(False)
        Me.BlockListContextMenu.ResumeLayout(False)
        Me.ToolboxDock.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
