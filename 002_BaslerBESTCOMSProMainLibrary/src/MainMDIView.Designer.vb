Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Class MainMDIView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMDIView))
        Dim DockPanelSkin1 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Dim AutoHideStripSkin1 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient1 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient1 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient2 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient2 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient3 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient4 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient5 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient3 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient6 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient7 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelSkin2 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Dim AutoHideStripSkin2 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient4 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient8 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin2 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient2 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient9 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient5 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient10 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient2 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient11 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient12 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient6 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient13 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient14 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMainToolbar = New DevExpress.XtraBars.Bar()
        Me.uiMenuView = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewShowMeteringPanel = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewShowSettingsPanel = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewOpenWorkspace = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewSaveWorkspace = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewSaveWorkspaceAs = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSaveDefaultWkspc = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSave = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.uiAddBlock = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRemoveBlock = New DevExpress.XtraBars.BarButtonItem()
        Me.uiControllerSetState = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsReload = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewAlarms = New DevExpress.XtraBars.BarButtonItem()
        Me.uiTBCompare = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewAttentions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiAlarmStatus = New DevExpress.XtraBars.BarButtonItem()
        Me.uiStatusBar = New DevExpress.XtraBars.Bar()
        Me.uiStatusMessage = New DevExpress.XtraBars.BarStaticItem()
        Me.uiControllerType = New DevExpress.XtraBars.BarStaticItem()
        Me.uiConnectionStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiFileMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiBridgeConnect = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSaveAs = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFilePrintPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFilePrint = New DevExpress.XtraBars.BarButtonItem()
        Me.uiEdit = New DevExpress.XtraBars.BarSubItem()
        Me.uiEditExportConfigDifferences = New DevExpress.XtraBars.BarButtonItem()
        Me.uiView = New DevExpress.XtraBars.BarSubItem()
        Me.uiController = New DevExpress.XtraBars.BarSubItem()
        Me.uiControllerExportMemory = New DevExpress.XtraBars.BarButtonItem()
        Me.uiControllerMemoryIO = New DevExpress.XtraBars.BarSubItem()
        Me.uiCopyToFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiInsertFromFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPrintController = New DevExpress.XtraBars.BarButtonItem()
        Me.uiControllerPurchaseBlocks = New DevExpress.XtraBars.BarButtonItem()
        Me.uiControllerSaveCurrentState = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurations = New DevExpress.XtraBars.BarSubItem()
        Me.uiConfigureBlocks = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsDownloadFileToRAM = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsUploadRAMToFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsSaveRAMToFlash = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsRecallFlashToRAM = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsUploadFlashToFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetRamName = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsInputAssignments = New DevExpress.XtraBars.BarSubItem()
        Me.uiSaveAssignmentsToFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportIntoExistingConfig = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportIntoNewConfig = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsSetInitials = New DevExpress.XtraBars.BarButtonItem()
        Me.uiUserDescriptions = New DevExpress.XtraBars.BarSubItem()
        Me.uiExportUserDescriptions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportUserdescriptions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiUserDefinitions = New DevExpress.XtraBars.BarSubItem()
        Me.uiEditUserDefinitions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiExportUserDefinitions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportUserDefinitions = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConfigurationsAssociateFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiFirmwareUpload = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetSecurityLevel = New DevExpress.XtraBars.BarButtonItem()
        Me.uiCompactRam = New DevExpress.XtraBars.BarButtonItem()
        Me.uiLoadFileToRam = New DevExpress.XtraBars.BarButtonItem()
        Me.uiDebugMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiDebugCorruptedDiagram = New DevExpress.XtraBars.BarButtonItem()
        Me.uiHelpMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiBlockHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiEditFind = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.uiMeteringPanel = New System.Windows.Forms.Panel()
        Me.uiMeteringDockPanel = New ValidatingDockPanel()
        Me.uiSplitter = New System.Windows.Forms.Splitter()
        Me.uiSettingsPanel = New System.Windows.Forms.Panel()
        Me.uiSettingsDockPanel = New ValidatingDockPanel()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiMeteringPanel.SuspendLayout()
        Me.uiSettingsPanel.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager
        '
        Me.BarManager.AllowCustomization = False
        Me.BarManager.AllowQuickCustomization = False
        Me.BarManager.AllowShowToolbarsPopup = False
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainToolbar, Me.uiStatusBar, Me.uiMainMenu})
        Me.BarManager.DockControls.Add(Me.barDockControlTop)
        Me.BarManager.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager.DockControls.Add(Me.barDockControlRight)
        Me.BarManager.Form = Me
        Me.BarManager.Images = Me.MenuImageList
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiMenuView, Me.uiViewShowMeteringPanel, Me.uiViewShowSettingsPanel, Me.uiStatusMessage, Me.uiAddBlock, Me.uiRemoveBlock, Me.uiTBCompare, Me.uiConnectionStatus, Me.uiFileMenu, Me.uiBridgeConnect, Me.uiFileClose, Me.uiFileSave, Me.uiFileSaveAs, Me.uiFilePrintPreview, Me.uiFilePrint, Me.uiEdit, Me.uiEditFind, Me.uiEditExportConfigDifferences, Me.uiView, Me.uiViewAlarms, Me.uiController, Me.uiControllerMemoryIO, Me.uiCopyToFile, Me.uiInsertFromFile, Me.uiPrintController, Me.uiControllerPurchaseBlocks, Me.uiControllerSetState, Me.uiControllerSaveCurrentState, Me.uiConfigurations, Me.uiConfigurationsDownloadFileToRAM, Me.uiConfigurationsUploadRAMToFile, Me.uiConfigurationsSaveRAMToFlash, Me.uiConfigurationsRecallFlashToRAM, Me.uiConfigurationsUploadFlashToFile, Me.uiConfigurationsInputAssignments, Me.uiSaveAssignmentsToFile, Me.uiImportIntoExistingConfig, Me.uiImportIntoNewConfig, Me.uiConfigurationsSetInitials, Me.uiConfigurationsAssociateFile, Me.uiConfigurationsReload, Me.uiHelpMenu, Me.uiUserDescriptions, Me.uiImportUserdescriptions, Me.uiExportUserDescriptions, Me.uiUserDefinitions, Me.uiEditUserDefinitions, Me.uiImportUserDefinitions, Me.uiExportUserDefinitions, Me.uiControllerType, Me.uiControllerExportMemory, Me.uiConfigureBlocks, Me.uiToolsMenu, Me.uiFirmwareUpload, Me.uiSetSecurityLevel, Me.uiCompactRam, Me.uiBlockHelp, Me.uiLoadFileToRam, Me.uiViewAttentions, Me.uiAlarmStatus, Me.uiViewSaveWorkspace, Me.uiViewOpenWorkspace, Me.uiViewSaveWorkspaceAs, Me.uiSaveDefaultWkspc, Me.uiDebugMenu, Me.uiDebugCorruptedDiagram, Me.BarButtonItem1, Me.BarSubItem1, Me.uiSetRamName})
        Me.BarManager.MainMenu = Me.uiMainMenu
        Me.BarManager.MaxItemId = 161
        Me.BarManager.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1})
        Me.BarManager.ShowFullMenus = True
        Me.BarManager.StatusBar = Me.uiStatusBar
        '
        'uiMainToolbar
        '
        Me.uiMainToolbar.BarName = "Tools"
        Me.uiMainToolbar.DockCol = 0
        Me.uiMainToolbar.DockRow = 1
        Me.uiMainToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainToolbar.HideWhenMerging = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiMainToolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiMenuView), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileClose), New DevExpress.XtraBars.LinkPersistInfo(Me.uiAddBlock, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRemoveBlock), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerSetState), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsReload, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewAlarms), New DevExpress.XtraBars.LinkPersistInfo(Me.uiTBCompare), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewAttentions), New DevExpress.XtraBars.LinkPersistInfo(Me.uiAlarmStatus, True)})
        Me.uiMainToolbar.OptionsBar.AllowQuickCustomization = False
        Me.uiMainToolbar.OptionsBar.DrawDragBorder = False
        Me.uiMainToolbar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainToolbar, "uiMainToolbar")
        '
        'uiMenuView
        '
        resources.ApplyResources(Me.uiMenuView, "uiMenuView")
        Me.uiMenuView.Id = 0
        Me.uiMenuView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewShowMeteringPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewShowSettingsPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True)})
        Me.uiMenuView.Name = "uiMenuView"
        '
        'uiViewShowMeteringPanel
        '
        resources.ApplyResources(Me.uiViewShowMeteringPanel, "uiViewShowMeteringPanel")
        Me.uiViewShowMeteringPanel.Checked = True
        Me.uiViewShowMeteringPanel.Id = 1
        Me.uiViewShowMeteringPanel.Name = "uiViewShowMeteringPanel"
        '
        'uiViewShowSettingsPanel
        '
        resources.ApplyResources(Me.uiViewShowSettingsPanel, "uiViewShowSettingsPanel")
        Me.uiViewShowSettingsPanel.Checked = True
        Me.uiViewShowSettingsPanel.Id = 2
        Me.uiViewShowSettingsPanel.Name = "uiViewShowSettingsPanel"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 159
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewOpenWorkspace), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewSaveWorkspace), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewSaveWorkspaceAs), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSaveDefaultWkspc)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'uiViewOpenWorkspace
        '
        resources.ApplyResources(Me.uiViewOpenWorkspace, "uiViewOpenWorkspace")
        Me.uiViewOpenWorkspace.Id = 146
        Me.uiViewOpenWorkspace.Name = "uiViewOpenWorkspace"
        '
        'uiViewSaveWorkspace
        '
        resources.ApplyResources(Me.uiViewSaveWorkspace, "uiViewSaveWorkspace")
        Me.uiViewSaveWorkspace.Id = 145
        Me.uiViewSaveWorkspace.Name = "uiViewSaveWorkspace"
        '
        'uiViewSaveWorkspaceAs
        '
        resources.ApplyResources(Me.uiViewSaveWorkspaceAs, "uiViewSaveWorkspaceAs")
        Me.uiViewSaveWorkspaceAs.Id = 147
        Me.uiViewSaveWorkspaceAs.Name = "uiViewSaveWorkspaceAs"
        '
        'uiSaveDefaultWkspc
        '
        resources.ApplyResources(Me.uiSaveDefaultWkspc, "uiSaveDefaultWkspc")
        Me.uiSaveDefaultWkspc.Id = 148
        Me.uiSaveDefaultWkspc.Name = "uiSaveDefaultWkspc"
        '
        'uiFileSave
        '
        resources.ApplyResources(Me.uiFileSave, "uiFileSave")
        Me.uiFileSave.Id = 29
        Me.uiFileSave.ImageIndex = 0
        Me.uiFileSave.MergeOrder = 6
        Me.uiFileSave.Name = "uiFileSave"
        '
        'uiFileClose
        '
        resources.ApplyResources(Me.uiFileClose, "uiFileClose")
        Me.uiFileClose.Id = 28
        Me.uiFileClose.ImageIndex = 28
        Me.uiFileClose.ItemClickFireMode = DevExpress.XtraBars.BarItemEventFireMode.Immediate
        Me.uiFileClose.MergeOrder = 5
        Me.uiFileClose.Name = "uiFileClose"
        '
        'uiAddBlock
        '
        resources.ApplyResources(Me.uiAddBlock, "uiAddBlock")
        Me.uiAddBlock.Id = 8
        Me.uiAddBlock.ImageIndex = 19
        Me.uiAddBlock.MergeOrder = 103
        Me.uiAddBlock.Name = "uiAddBlock"
        Me.uiAddBlock.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'uiRemoveBlock
        '
        resources.ApplyResources(Me.uiRemoveBlock, "uiRemoveBlock")
        Me.uiRemoveBlock.Id = 9
        Me.uiRemoveBlock.ImageIndex = 20
        Me.uiRemoveBlock.MergeOrder = 104
        Me.uiRemoveBlock.Name = "uiRemoveBlock"
        Me.uiRemoveBlock.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'uiControllerSetState
        '
        resources.ApplyResources(Me.uiControllerSetState, "uiControllerSetState")
        Me.uiControllerSetState.Id = 81
        Me.uiControllerSetState.ImageIndex = 29
        Me.uiControllerSetState.MergeOrder = 105
        Me.uiControllerSetState.Name = "uiControllerSetState"
        Me.uiControllerSetState.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'uiConfigurationsReload
        '
        resources.ApplyResources(Me.uiConfigurationsReload, "uiConfigurationsReload")
        Me.uiConfigurationsReload.Id = 101
        Me.uiConfigurationsReload.ImageIndex = 16
        Me.uiConfigurationsReload.MergeOrder = 106
        Me.uiConfigurationsReload.Name = "uiConfigurationsReload"
        '
        'uiViewAlarms
        '
        resources.ApplyResources(Me.uiViewAlarms, "uiViewAlarms")
        Me.uiViewAlarms.Id = 49
        Me.uiViewAlarms.ImageIndex = 27
        Me.uiViewAlarms.MergeOrder = 107
        Me.uiViewAlarms.MergeType = DevExpress.XtraBars.BarMenuMerge.Remove
        Me.uiViewAlarms.Name = "uiViewAlarms"
        '
        'uiTBCompare
        '
        resources.ApplyResources(Me.uiTBCompare, "uiTBCompare")
        Me.uiTBCompare.Id = 14
        Me.uiTBCompare.ImageIndex = 21
        Me.uiTBCompare.MergeOrder = 108
        Me.uiTBCompare.Name = "uiTBCompare"
        '
        'uiViewAttentions
        '
        Me.uiViewAttentions.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.uiViewAttentions.Border = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        resources.ApplyResources(Me.uiViewAttentions, "uiViewAttentions")
        Me.uiViewAttentions.Id = 141
        Me.uiViewAttentions.ItemAppearance.Normal.Font = CType(resources.GetObject("uiViewAttentions.ItemAppearance.Normal.Font"), System.Drawing.Font)
        Me.uiViewAttentions.ItemAppearance.Normal.ForeColor = CType(resources.GetObject("uiViewAttentions.ItemAppearance.Normal.ForeColor"), System.Drawing.Color)
        Me.uiViewAttentions.ItemAppearance.Normal.Options.UseFont = True
        Me.uiViewAttentions.ItemAppearance.Normal.Options.UseForeColor = True
        Me.uiViewAttentions.MergeOrder = 190
        Me.uiViewAttentions.Name = "uiViewAttentions"
        Me.uiViewAttentions.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiAlarmStatus
        '
        Me.uiAlarmStatus.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.uiAlarmStatus.Border = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        resources.ApplyResources(Me.uiAlarmStatus, "uiAlarmStatus")
        Me.uiAlarmStatus.Id = 144
        Me.uiAlarmStatus.ItemAppearance.Normal.Font = CType(resources.GetObject("uiAlarmStatus.ItemAppearance.Normal.Font"), System.Drawing.Font)
        Me.uiAlarmStatus.ItemAppearance.Normal.ForeColor = CType(resources.GetObject("uiAlarmStatus.ItemAppearance.Normal.ForeColor"), System.Drawing.Color)
        Me.uiAlarmStatus.ItemAppearance.Normal.Options.UseFont = True
        Me.uiAlarmStatus.ItemAppearance.Normal.Options.UseForeColor = True
        Me.uiAlarmStatus.MergeOrder = 200
        Me.uiAlarmStatus.Name = "uiAlarmStatus"
        Me.uiAlarmStatus.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiStatusBar
        '
        Me.uiStatusBar.BarName = "Status Bar"
        Me.uiStatusBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.uiStatusBar.DockCol = 0
        Me.uiStatusBar.DockRow = 0
        Me.uiStatusBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.uiStatusBar.HideWhenMerging = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiStatusBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiStatusMessage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerType), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConnectionStatus)})
        Me.uiStatusBar.OptionsBar.AllowQuickCustomization = False
        Me.uiStatusBar.OptionsBar.DrawDragBorder = False
        Me.uiStatusBar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiStatusBar, "uiStatusBar")
        '
        'uiStatusMessage
        '
        Me.uiStatusMessage.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        resources.ApplyResources(Me.uiStatusMessage, "uiStatusMessage")
        Me.uiStatusMessage.Id = 4
        Me.uiStatusMessage.Name = "uiStatusMessage"
        Me.uiStatusMessage.Tag = ""
        Me.uiStatusMessage.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiControllerType
        '
        Me.uiControllerType.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.uiControllerType, "uiControllerType")
        Me.uiControllerType.Id = 127
        Me.uiControllerType.Name = "uiControllerType"
        Me.uiControllerType.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiConnectionStatus
        '
        Me.uiConnectionStatus.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.uiConnectionStatus, "uiConnectionStatus")
        Me.uiConnectionStatus.Id = 17
        Me.uiConnectionStatus.ImageIndex = 14
        Me.uiConnectionStatus.Name = "uiConnectionStatus"
        Me.uiConnectionStatus.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.uiConnectionStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiMainMenu
        '
        Me.uiMainMenu.BarName = "Main Menu"
        Me.uiMainMenu.DockCol = 0
        Me.uiMainMenu.DockRow = 0
        Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainMenu.HideWhenMerging = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.uiView), New DevExpress.XtraBars.LinkPersistInfo(Me.uiController), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurations), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDebugMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpMenu)})
        Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
        Me.uiMainMenu.OptionsBar.DrawDragBorder = False
        Me.uiMainMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
        '
        'uiFileMenu
        '
        resources.ApplyResources(Me.uiFileMenu, "uiFileMenu")
        Me.uiFileMenu.Id = 23
        Me.uiFileMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiBridgeConnect), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFilePrintPreview), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFilePrint)})
        Me.uiFileMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiFileMenu.Name = "uiFileMenu"
        '
        'uiBridgeConnect
        '
        resources.ApplyResources(Me.uiBridgeConnect, "uiBridgeConnect")
        Me.uiBridgeConnect.Id = 27
        Me.uiBridgeConnect.MergeOrder = 2
        Me.uiBridgeConnect.Name = "uiBridgeConnect"
        '
        'uiFileSaveAs
        '
        resources.ApplyResources(Me.uiFileSaveAs, "uiFileSaveAs")
        Me.uiFileSaveAs.Id = 30
        Me.uiFileSaveAs.ImageIndex = 24
        Me.uiFileSaveAs.MergeOrder = 7
        Me.uiFileSaveAs.Name = "uiFileSaveAs"
        '
        'uiFilePrintPreview
        '
        resources.ApplyResources(Me.uiFilePrintPreview, "uiFilePrintPreview")
        Me.uiFilePrintPreview.Id = 33
        Me.uiFilePrintPreview.ImageIndex = 25
        Me.uiFilePrintPreview.MergeOrder = 111
        Me.uiFilePrintPreview.Name = "uiFilePrintPreview"
        '
        'uiFilePrint
        '
        resources.ApplyResources(Me.uiFilePrint, "uiFilePrint")
        Me.uiFilePrint.Id = 34
        Me.uiFilePrint.ImageIndex = 26
        Me.uiFilePrint.MergeOrder = 112
        Me.uiFilePrint.Name = "uiFilePrint"
        '
        'uiEdit
        '
        resources.ApplyResources(Me.uiEdit, "uiEdit")
        Me.uiEdit.Id = 37
        Me.uiEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditExportConfigDifferences)})
        Me.uiEdit.MergeOrder = 5
        Me.uiEdit.Name = "uiEdit"
        '
        'uiEditExportConfigDifferences
        '
        resources.ApplyResources(Me.uiEditExportConfigDifferences, "uiEditExportConfigDifferences")
        Me.uiEditExportConfigDifferences.Id = 41
        Me.uiEditExportConfigDifferences.Name = "uiEditExportConfigDifferences"
        '
        'uiView
        '
        resources.ApplyResources(Me.uiView, "uiView")
        Me.uiView.Id = 42
        Me.uiView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewAlarms, True)})
        Me.uiView.MergeOrder = 10
        Me.uiView.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiView.Name = "uiView"
        '
        'uiController
        '
        resources.ApplyResources(Me.uiController, "uiController")
        Me.uiController.Id = 59
        Me.uiController.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerExportMemory), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerMemoryIO), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPrintController, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerPurchaseBlocks), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerSetState, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiControllerSaveCurrentState)})
        Me.uiController.MergeOrder = 15
        Me.uiController.Name = "uiController"
        Me.uiController.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'uiControllerExportMemory
        '
        resources.ApplyResources(Me.uiControllerExportMemory, "uiControllerExportMemory")
        Me.uiControllerExportMemory.Id = 129
        Me.uiControllerExportMemory.Name = "uiControllerExportMemory"
        Me.uiControllerExportMemory.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiControllerMemoryIO
        '
        resources.ApplyResources(Me.uiControllerMemoryIO, "uiControllerMemoryIO")
        Me.uiControllerMemoryIO.Id = 61
        Me.uiControllerMemoryIO.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiCopyToFile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiInsertFromFile)})
        Me.uiControllerMemoryIO.Name = "uiControllerMemoryIO"
        '
        'uiCopyToFile
        '
        resources.ApplyResources(Me.uiCopyToFile, "uiCopyToFile")
        Me.uiCopyToFile.Id = 62
        Me.uiCopyToFile.Name = "uiCopyToFile"
        '
        'uiInsertFromFile
        '
        resources.ApplyResources(Me.uiInsertFromFile, "uiInsertFromFile")
        Me.uiInsertFromFile.Id = 64
        Me.uiInsertFromFile.Name = "uiInsertFromFile"
        '
        'uiPrintController
        '
        resources.ApplyResources(Me.uiPrintController, "uiPrintController")
        Me.uiPrintController.Id = 65
        Me.uiPrintController.Name = "uiPrintController"
        '
        'uiControllerPurchaseBlocks
        '
        resources.ApplyResources(Me.uiControllerPurchaseBlocks, "uiControllerPurchaseBlocks")
        Me.uiControllerPurchaseBlocks.Id = 73
        Me.uiControllerPurchaseBlocks.Name = "uiControllerPurchaseBlocks"
        '
        'uiControllerSaveCurrentState
        '
        resources.ApplyResources(Me.uiControllerSaveCurrentState, "uiControllerSaveCurrentState")
        Me.uiControllerSaveCurrentState.Id = 82
        Me.uiControllerSaveCurrentState.Name = "uiControllerSaveCurrentState"
        '
        'uiConfigurations
        '
        resources.ApplyResources(Me.uiConfigurations, "uiConfigurations")
        Me.uiConfigurations.Id = 83
        Me.uiConfigurations.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiAddBlock, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRemoveBlock), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigureBlocks), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsDownloadFileToRAM, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsUploadRAMToFile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsSaveRAMToFlash), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsRecallFlashToRAM), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsUploadFlashToFile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetRamName, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsInputAssignments), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsSetInitials), New DevExpress.XtraBars.LinkPersistInfo(Me.uiUserDescriptions), New DevExpress.XtraBars.LinkPersistInfo(Me.uiUserDefinitions), New DevExpress.XtraBars.LinkPersistInfo(Me.uiConfigurationsAssociateFile, True)})
        Me.uiConfigurations.MergeOrder = 15
        Me.uiConfigurations.Name = "uiConfigurations"
        '
        'uiConfigureBlocks
        '
        resources.ApplyResources(Me.uiConfigureBlocks, "uiConfigureBlocks")
        Me.uiConfigureBlocks.Id = 130
        Me.uiConfigureBlocks.Name = "uiConfigureBlocks"
        '
        'uiConfigurationsDownloadFileToRAM
        '
        resources.ApplyResources(Me.uiConfigurationsDownloadFileToRAM, "uiConfigurationsDownloadFileToRAM")
        Me.uiConfigurationsDownloadFileToRAM.Id = 88
        Me.uiConfigurationsDownloadFileToRAM.Name = "uiConfigurationsDownloadFileToRAM"
        '
        'uiConfigurationsUploadRAMToFile
        '
        resources.ApplyResources(Me.uiConfigurationsUploadRAMToFile, "uiConfigurationsUploadRAMToFile")
        Me.uiConfigurationsUploadRAMToFile.Id = 89
        Me.uiConfigurationsUploadRAMToFile.Name = "uiConfigurationsUploadRAMToFile"
        '
        'uiConfigurationsSaveRAMToFlash
        '
        resources.ApplyResources(Me.uiConfigurationsSaveRAMToFlash, "uiConfigurationsSaveRAMToFlash")
        Me.uiConfigurationsSaveRAMToFlash.Id = 90
        Me.uiConfigurationsSaveRAMToFlash.Name = "uiConfigurationsSaveRAMToFlash"
        '
        'uiConfigurationsRecallFlashToRAM
        '
        resources.ApplyResources(Me.uiConfigurationsRecallFlashToRAM, "uiConfigurationsRecallFlashToRAM")
        Me.uiConfigurationsRecallFlashToRAM.Id = 91
        Me.uiConfigurationsRecallFlashToRAM.Name = "uiConfigurationsRecallFlashToRAM"
        '
        'uiConfigurationsUploadFlashToFile
        '
        resources.ApplyResources(Me.uiConfigurationsUploadFlashToFile, "uiConfigurationsUploadFlashToFile")
        Me.uiConfigurationsUploadFlashToFile.Id = 92
        Me.uiConfigurationsUploadFlashToFile.Name = "uiConfigurationsUploadFlashToFile"
        '
        'uiSetRamName
        '
        resources.ApplyResources(Me.uiSetRamName, "uiSetRamName")
        Me.uiSetRamName.Id = 160
        Me.uiSetRamName.Name = "uiSetRamName"
        '
        'uiConfigurationsInputAssignments
        '
        resources.ApplyResources(Me.uiConfigurationsInputAssignments, "uiConfigurationsInputAssignments")
        Me.uiConfigurationsInputAssignments.Id = 94
        Me.uiConfigurationsInputAssignments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiSaveAssignmentsToFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportIntoExistingConfig), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportIntoNewConfig)})
        Me.uiConfigurationsInputAssignments.Name = "uiConfigurationsInputAssignments"
        '
        'uiSaveAssignmentsToFile
        '
        resources.ApplyResources(Me.uiSaveAssignmentsToFile, "uiSaveAssignmentsToFile")
        Me.uiSaveAssignmentsToFile.Id = 95
        Me.uiSaveAssignmentsToFile.Name = "uiSaveAssignmentsToFile"
        '
        'uiImportIntoExistingConfig
        '
        resources.ApplyResources(Me.uiImportIntoExistingConfig, "uiImportIntoExistingConfig")
        Me.uiImportIntoExistingConfig.Id = 96
        Me.uiImportIntoExistingConfig.Name = "uiImportIntoExistingConfig"
        '
        'uiImportIntoNewConfig
        '
        resources.ApplyResources(Me.uiImportIntoNewConfig, "uiImportIntoNewConfig")
        Me.uiImportIntoNewConfig.Id = 97
        Me.uiImportIntoNewConfig.Name = "uiImportIntoNewConfig"
        '
        'uiConfigurationsSetInitials
        '
        resources.ApplyResources(Me.uiConfigurationsSetInitials, "uiConfigurationsSetInitials")
        Me.uiConfigurationsSetInitials.Id = 99
        Me.uiConfigurationsSetInitials.Name = "uiConfigurationsSetInitials"
        '
        'uiUserDescriptions
        '
        resources.ApplyResources(Me.uiUserDescriptions, "uiUserDescriptions")
        Me.uiUserDescriptions.Id = 120
        Me.uiUserDescriptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiExportUserDescriptions), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportUserdescriptions)})
        Me.uiUserDescriptions.Name = "uiUserDescriptions"
        '
        'uiExportUserDescriptions
        '
        resources.ApplyResources(Me.uiExportUserDescriptions, "uiExportUserDescriptions")
        Me.uiExportUserDescriptions.Id = 122
        Me.uiExportUserDescriptions.Name = "uiExportUserDescriptions"
        '
        'uiImportUserdescriptions
        '
        resources.ApplyResources(Me.uiImportUserdescriptions, "uiImportUserdescriptions")
        Me.uiImportUserdescriptions.Id = 121
        Me.uiImportUserdescriptions.Name = "uiImportUserdescriptions"
        '
        'uiUserDefinitions
        '
        resources.ApplyResources(Me.uiUserDefinitions, "uiUserDefinitions")
        Me.uiUserDefinitions.Id = 123
        Me.uiUserDefinitions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditUserDefinitions), New DevExpress.XtraBars.LinkPersistInfo(Me.uiExportUserDefinitions, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportUserDefinitions)})
        Me.uiUserDefinitions.Name = "uiUserDefinitions"
        '
        'uiEditUserDefinitions
        '
        resources.ApplyResources(Me.uiEditUserDefinitions, "uiEditUserDefinitions")
        Me.uiEditUserDefinitions.Id = 124
        Me.uiEditUserDefinitions.Name = "uiEditUserDefinitions"
        '
        'uiExportUserDefinitions
        '
        resources.ApplyResources(Me.uiExportUserDefinitions, "uiExportUserDefinitions")
        Me.uiExportUserDefinitions.Id = 126
        Me.uiExportUserDefinitions.Name = "uiExportUserDefinitions"
        '
        'uiImportUserDefinitions
        '
        resources.ApplyResources(Me.uiImportUserDefinitions, "uiImportUserDefinitions")
        Me.uiImportUserDefinitions.Id = 125
        Me.uiImportUserDefinitions.Name = "uiImportUserDefinitions"
        '
        'uiConfigurationsAssociateFile
        '
        resources.ApplyResources(Me.uiConfigurationsAssociateFile, "uiConfigurationsAssociateFile")
        Me.uiConfigurationsAssociateFile.Id = 100
        Me.uiConfigurationsAssociateFile.Name = "uiConfigurationsAssociateFile"
        '
        'uiToolsMenu
        '
        resources.ApplyResources(Me.uiToolsMenu, "uiToolsMenu")
        Me.uiToolsMenu.Id = 131
        Me.uiToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFirmwareUpload, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetSecurityLevel), New DevExpress.XtraBars.LinkPersistInfo(Me.uiCompactRam), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLoadFileToRam)})
        Me.uiToolsMenu.MergeOrder = 25
        Me.uiToolsMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiToolsMenu.Name = "uiToolsMenu"
        '
        'uiFirmwareUpload
        '
        resources.ApplyResources(Me.uiFirmwareUpload, "uiFirmwareUpload")
        Me.uiFirmwareUpload.Id = 133
        Me.uiFirmwareUpload.Name = "uiFirmwareUpload"
        '
        'uiSetSecurityLevel
        '
        resources.ApplyResources(Me.uiSetSecurityLevel, "uiSetSecurityLevel")
        Me.uiSetSecurityLevel.Id = 134
        Me.uiSetSecurityLevel.MergeType = DevExpress.XtraBars.BarMenuMerge.Replace
        Me.uiSetSecurityLevel.Name = "uiSetSecurityLevel"
        '
        'uiCompactRam
        '
        resources.ApplyResources(Me.uiCompactRam, "uiCompactRam")
        Me.uiCompactRam.Id = 136
        Me.uiCompactRam.MergeOrder = 20
        Me.uiCompactRam.Name = "uiCompactRam"
        '
        'uiLoadFileToRam
        '
        resources.ApplyResources(Me.uiLoadFileToRam, "uiLoadFileToRam")
        Me.uiLoadFileToRam.Id = 137
        Me.uiLoadFileToRam.MergeOrder = 21
        Me.uiLoadFileToRam.Name = "uiLoadFileToRam"
        '
        'uiDebugMenu
        '
        resources.ApplyResources(Me.uiDebugMenu, "uiDebugMenu")
        Me.uiDebugMenu.Id = 156
        Me.uiDebugMenu.MergeOrder = 29
        Me.uiDebugMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiDebugMenu.Name = "uiDebugMenu"
        '
        'uiDebugCorruptedDiagram
        '
        resources.ApplyResources(Me.uiDebugCorruptedDiagram, "uiDebugCorruptedDiagram")
        Me.uiDebugCorruptedDiagram.Id = 157
        Me.uiDebugCorruptedDiagram.MergeOrder = 30
        Me.uiDebugCorruptedDiagram.Name = "uiDebugCorruptedDiagram"
        '
        'uiHelpMenu
        '
        resources.ApplyResources(Me.uiHelpMenu, "uiHelpMenu")
        Me.uiHelpMenu.Id = 118
        Me.uiHelpMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiBlockHelp)})
        Me.uiHelpMenu.MergeOrder = 40
        Me.uiHelpMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiHelpMenu.Name = "uiHelpMenu"
        '
        'uiBlockHelp
        '
        resources.ApplyResources(Me.uiBlockHelp, "uiBlockHelp")
        Me.uiBlockHelp.Id = 117
        Me.uiBlockHelp.MergeOrder = 15
        Me.uiBlockHelp.Name = "uiBlockHelp"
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
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "SaveFile.png")
        Me.MenuImageList.Images.SetKeyName(1, "Close.bmp")
        Me.MenuImageList.Images.SetKeyName(2, "PropertiesHS.png")
        Me.MenuImageList.Images.SetKeyName(3, "AddBlock.bmp")
        Me.MenuImageList.Images.SetKeyName(4, "RemoveBlock.bmp")
        Me.MenuImageList.Images.SetKeyName(5, "state_re.bmp")
        Me.MenuImageList.Images.SetKeyName(6, "Reload.bmp")
        Me.MenuImageList.Images.SetKeyName(7, "ToggleConnections.bmp")
        Me.MenuImageList.Images.SetKeyName(8, "Alarms.bmp")
        Me.MenuImageList.Images.SetKeyName(9, "CompareConfigs.bmp")
        Me.MenuImageList.Images.SetKeyName(10, "Events.png")
        Me.MenuImageList.Images.SetKeyName(11, "Metrics.png")
        Me.MenuImageList.Images.SetKeyName(12, "Connect2.ico")
        Me.MenuImageList.Images.SetKeyName(13, "Connect.ico")
        Me.MenuImageList.Images.SetKeyName(14, "Disconnect2.ico")
        Me.MenuImageList.Images.SetKeyName(15, "Disconnect.ico")
        Me.MenuImageList.Images.SetKeyName(16, "reload2.png")
        Me.MenuImageList.Images.SetKeyName(17, "alarm.png")
        Me.MenuImageList.Images.SetKeyName(18, "stoplight.png")
        Me.MenuImageList.Images.SetKeyName(19, "new block4.png")
        Me.MenuImageList.Images.SetKeyName(20, "deletedblock7.ico")
        Me.MenuImageList.Images.SetKeyName(21, "compare5.png")
        Me.MenuImageList.Images.SetKeyName(22, "folder-close.png")
        Me.MenuImageList.Images.SetKeyName(23, "connect2.png")
        Me.MenuImageList.Images.SetKeyName(24, "save-as-icon.png")
        Me.MenuImageList.Images.SetKeyName(25, "PrintPreviewHS.png")
        Me.MenuImageList.Images.SetKeyName(26, "printer.ico")
        Me.MenuImageList.Images.SetKeyName(27, "bell.ico")
        Me.MenuImageList.Images.SetKeyName(28, "close-16x16.png")
        Me.MenuImageList.Images.SetKeyName(29, "TrafficAllOff.bmp")
        Me.MenuImageList.Images.SetKeyName(30, "TrafficAllOn.bmp")
        Me.MenuImageList.Images.SetKeyName(31, "TrafficGreen.bmp")
        Me.MenuImageList.Images.SetKeyName(32, "TrafficRed.bmp")
        Me.MenuImageList.Images.SetKeyName(33, "TrafficRedYellow.bmp")
        '
        'uiEditFind
        '
        resources.ApplyResources(Me.uiEditFind, "uiEditFind")
        Me.uiEditFind.Id = 40
        Me.uiEditFind.Name = "uiEditFind"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 158
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RepositoryItemButtonEdit1
        '
        resources.ApplyResources(Me.RepositoryItemButtonEdit1, "RepositoryItemButtonEdit1")
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'uiMeteringPanel
        '
        resources.ApplyResources(Me.uiMeteringPanel, "uiMeteringPanel")
        Me.uiMeteringPanel.Controls.Add(Me.uiMeteringDockPanel)
        Me.uiMeteringPanel.Name = "uiMeteringPanel"
        '
        'uiMeteringDockPanel
        '
        Me.uiMeteringDockPanel.ActiveAutoHideContent = Nothing
        Me.uiMeteringDockPanel.DefaultFloatWindowSize = New System.Drawing.Size(800, 600)
        resources.ApplyResources(Me.uiMeteringDockPanel, "uiMeteringDockPanel")
        Me.uiMeteringDockPanel.DockBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.uiMeteringDockPanel.Name = "uiMeteringDockPanel"
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient1
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        AutoHideStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient2
        TabGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient3
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        DockPaneStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        TabGradient4.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient4.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient4.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient4
        TabGradient5.EndColor = System.Drawing.SystemColors.Control
        TabGradient5.StartColor = System.Drawing.SystemColors.Control
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient5
        DockPanelGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient3
        TabGradient6.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient6
        TabGradient7.EndColor = System.Drawing.Color.Transparent
        TabGradient7.StartColor = System.Drawing.Color.Transparent
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient7
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.uiMeteringDockPanel.Theme = New PlainDockTheme(DockPanelSkin1)
        '
        'uiSplitter
        '
        resources.ApplyResources(Me.uiSplitter, "uiSplitter")
        Me.uiSplitter.Name = "uiSplitter"
        Me.uiSplitter.TabStop = False
        '
        'uiSettingsPanel
        '
        Me.uiSettingsPanel.Controls.Add(Me.uiSettingsDockPanel)
        resources.ApplyResources(Me.uiSettingsPanel, "uiSettingsPanel")
        Me.uiSettingsPanel.Name = "uiSettingsPanel"
        '
        'uiSettingsDockPanel
        '
        Me.uiSettingsDockPanel.ActiveAutoHideContent = Nothing
        Me.uiSettingsDockPanel.DefaultFloatWindowSize = New System.Drawing.Size(800, 600)
        resources.ApplyResources(Me.uiSettingsDockPanel, "uiSettingsDockPanel")
        Me.uiSettingsDockPanel.DockBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.uiSettingsDockPanel.Name = "uiSettingsDockPanel"
        DockPanelGradient4.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient4.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin2.DockStripGradient = DockPanelGradient4
        TabGradient8.EndColor = System.Drawing.SystemColors.Control
        TabGradient8.StartColor = System.Drawing.SystemColors.Control
        TabGradient8.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin2.TabGradient = TabGradient8
        AutoHideStripSkin2.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        DockPanelSkin2.AutoHideStripSkin = AutoHideStripSkin2
        TabGradient9.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient9.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient9.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient2.ActiveTabGradient = TabGradient9
        DockPanelGradient5.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient5.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient2.DockStripGradient = DockPanelGradient5
        TabGradient10.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient10.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient10.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient2.InactiveTabGradient = TabGradient10
        DockPaneStripSkin2.DocumentGradient = DockPaneStripGradient2
        DockPaneStripSkin2.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        TabGradient11.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient11.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient11.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient11.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient2.ActiveCaptionGradient = TabGradient11
        TabGradient12.EndColor = System.Drawing.SystemColors.Control
        TabGradient12.StartColor = System.Drawing.SystemColors.Control
        TabGradient12.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient2.ActiveTabGradient = TabGradient12
        DockPanelGradient6.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient6.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient2.DockStripGradient = DockPanelGradient6
        TabGradient13.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient13.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient13.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient13.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient2.InactiveCaptionGradient = TabGradient13
        TabGradient14.EndColor = System.Drawing.Color.Transparent
        TabGradient14.StartColor = System.Drawing.Color.Transparent
        TabGradient14.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient2.InactiveTabGradient = TabGradient14
        DockPaneStripSkin2.ToolWindowGradient = DockPaneStripToolWindowGradient2
        DockPanelSkin2.DockPaneStripSkin = DockPaneStripSkin2
        Me.uiSettingsDockPanel.Theme = New PlainDockTheme(DockPanelSkin2)
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 5"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 2
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        '
        'MainMDIView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiSettingsPanel)
        Me.Controls.Add(Me.uiSplitter)
        Me.Controls.Add(Me.uiMeteringPanel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "MainMDIView"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiMeteringPanel.ResumeLayout(False)
        Me.uiSettingsPanel.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents uiMainToolbar As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents uiMenuView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiViewShowSettingsPanel As DevExpress.XtraBars.BarCheckItem
    Public WithEvents uiViewShowMeteringPanel As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSplitter As System.Windows.Forms.Splitter
    Public WithEvents uiSettingsDockPanel As ValidatingDockPanel
    Public WithEvents uiMeteringDockPanel As ValidatingDockPanel
    Public WithEvents uiMeteringPanel As System.Windows.Forms.Panel
    Public WithEvents uiSettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents uiStatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents uiAddBlock As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRemoveBlock As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiTBCompare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MenuImageList As System.Windows.Forms.ImageList
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents uiFileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiBridgeConnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents uiFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFilePrintPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFilePrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiEdit As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiEditFind As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiEditExportConfigDifferences As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiViewAlarms As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiController As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiControllerMemoryIO As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiCopyToFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiInsertFromFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiPrintController As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiControllerPurchaseBlocks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiControllerSetState As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiControllerSaveCurrentState As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurations As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiConfigurationsDownloadFileToRAM As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsUploadRAMToFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsSaveRAMToFlash As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsRecallFlashToRAM As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsUploadFlashToFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsInputAssignments As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiSaveAssignmentsToFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportIntoExistingConfig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportIntoNewConfig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsSetInitials As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsAssociateFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigurationsReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHelpMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiUserDescriptions As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiExportUserDescriptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportUserdescriptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiUserDefinitions As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiEditUserDefinitions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiExportUserDefinitions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportUserDefinitions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiControllerExportMemory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConfigureBlocks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiToolsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiFirmwareUpload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetSecurityLevel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiCompactRam As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiLoadFileToRam As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiBlockHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewAttentions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents uiAlarmStatus As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewSaveWorkspace As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewOpenWorkspace As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewSaveWorkspaceAs As DevExpress.XtraBars.BarButtonItem
    Private WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents uiSaveDefaultWkspc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConnectionStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiControllerType As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiStatusMessage As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiDebugMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiDebugCorruptedDiagram As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetRamName As DevExpress.XtraBars.BarButtonItem
End Class
