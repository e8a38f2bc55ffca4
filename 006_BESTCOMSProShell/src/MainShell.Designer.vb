<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainShell
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If

                If _mruMenu IsNot Nothing Then
                    _mruMenu.Dispose()
                End If

                If _availablePlugins IsNot Nothing Then
                    _availablePlugins.Dispose()
                    _availablePlugins = Nothing
                End If

                If _eventViewer IsNot Nothing Then
                    _eventViewer.Dispose()
                    _eventViewer = Nothing
                End If

                If _processTimer IsNot Nothing Then
                    _processTimer.Dispose()
                    _processTimer = Nothing
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainShell))
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiFileMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiTBConnect = New DevExpress.XtraBars.BarButtonItem()
        Me.uiTBOpenConfiguration = New DevExpress.XtraBars.BarButtonItem()
        Me.uiDataLoggerMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiOpenDataLogFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportDataLog = New DevExpress.XtraBars.BarButtonItem()
        Me.uiEventRecorderMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiOpenEventRecorderFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportEventFile = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSSEPlotMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiOpenSSEPlot = New DevExpress.XtraBars.BarButtonItem()
        Me.uiImportSSEPlot = New DevExpress.XtraBars.BarButtonItem()
        Me.uiStayInBootCommand = New DevExpress.XtraBars.BarButtonItem()
        Me.uiCreateSRecord = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPageSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPreferences = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRecentFilesMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiMRUFileList = New DevExpress.XtraBars.BarListItem()
        Me.uiExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewAlarms = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsSelectLang = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetSecurityLevel = New DevExpress.XtraBars.BarButtonItem()
        Me.uiCompareConfigFiles = New DevExpress.XtraBars.BarButtonItem()
        Me.uiEventLogMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiToolsViewEventLog = New DevExpress.XtraBars.BarCheckItem()
        Me.uiEnableVerboseLogging = New DevExpress.XtraBars.BarCheckItem()
        Me.uiDebugMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiEventLogDebugMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiDebugCommunications = New DevExpress.XtraBars.BarCheckItem()
        Me.uiDebugBridgeCommunications = New DevExpress.XtraBars.BarCheckItem()
        Me.uiAlarmsDatabaseViewer = New DevExpress.XtraBars.BarButtonItem()
        Me.uiDeviceLibrary = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiWindowCascade = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowTile = New DevExpress.XtraBars.BarSubItem()
        Me.uiWindowTileHorizontal = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowTileVertical = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowMaximize = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowCloseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.uiWindowWindowList = New DevExpress.XtraBars.BarMdiChildrenListItem()
        Me.uiHelpMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiHelpTool = New DevExpress.XtraBars.BarButtonItem()
        Me.uiHelpAbout = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRequestActivation = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRemoveActivation = New DevExpress.XtraBars.BarButtonItem()
        Me.uiHelpCheckUpdates = New DevExpress.XtraBars.BarButtonItem()
        Me.uiHelpCheckUpdateSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.uiInternalUpdateAvailable = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.uiMainToolbar = New DevExpress.XtraBars.Bar()
        Me.uiTBPreferences = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiToolbarConnect = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolbarOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.uiConnectionStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.uiControllerType = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "NewReport.png")
        Me.MenuImageList.Images.SetKeyName(1, "OpenFile.png")
        Me.MenuImageList.Images.SetKeyName(2, "SaveFile.png")
        Me.MenuImageList.Images.SetKeyName(3, "PrintPreview.png")
        Me.MenuImageList.Images.SetKeyName(4, "Print.png")
        Me.MenuImageList.Images.SetKeyName(5, "MRUDelete.png")
        Me.MenuImageList.Images.SetKeyName(6, "Connect.bmp")
        Me.MenuImageList.Images.SetKeyName(7, "Close.bmp")
        Me.MenuImageList.Images.SetKeyName(8, "PropertiesHS.png")
        Me.MenuImageList.Images.SetKeyName(9, "AddBlock.bmp")
        Me.MenuImageList.Images.SetKeyName(10, "RemoveBlock.bmp")
        Me.MenuImageList.Images.SetKeyName(11, "state_re.bmp")
        Me.MenuImageList.Images.SetKeyName(12, "Reload.bmp")
        Me.MenuImageList.Images.SetKeyName(13, "ToggleConnections.bmp")
        Me.MenuImageList.Images.SetKeyName(14, "Alarms.bmp")
        Me.MenuImageList.Images.SetKeyName(15, "CompareConfigs.bmp")
        Me.MenuImageList.Images.SetKeyName(16, "Tools_Wrench.png")
        Me.MenuImageList.Images.SetKeyName(17, "connect.jpg")
        Me.MenuImageList.Images.SetKeyName(18, "connect2.png")
        Me.MenuImageList.Images.SetKeyName(19, "PageSetup_16x16.png")
        Me.MenuImageList.Images.SetKeyName(20, "close-16x16.png")
        Me.MenuImageList.Images.SetKeyName(21, "help.png")
        Me.MenuImageList.Images.SetKeyName(22, "bell.ico")
        '
        'BarManager
        '
        Me.BarManager.AllowCustomization = False
        Me.BarManager.AllowItemAnimatedHighlighting = False
        Me.BarManager.AllowMoveBarOnToolbar = False
        Me.BarManager.AllowQuickCustomization = False
        Me.BarManager.AllowShowToolbarsPopup = False
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainMenu, Me.uiMainToolbar})
        Me.BarManager.DockControls.Add(Me.barDockControlTop)
        Me.BarManager.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager.DockControls.Add(Me.barDockControlRight)
        Me.BarManager.Form = Me
        Me.BarManager.Images = Me.MenuImageList
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiFileMenu, Me.uiTBConnect, Me.uiTBOpenConfiguration, Me.uiDataLoggerMenu, Me.uiOpenDataLogFile, Me.uiImportDataLog, Me.uiEventRecorderMenu, Me.uiOpenEventRecorderFile, Me.uiImportEventFile, Me.uiSSEPlotMenu, Me.uiOpenSSEPlot, Me.uiImportSSEPlot, Me.uiStayInBootCommand, Me.uiCreateSRecord, Me.uiSetSecurityLevel, Me.uiPageSetup, Me.uiTBPreferences, Me.uiMRUFileList, Me.uiExit, Me.uiHelpTool, Me.uiHelpAbout, Me.uiRecentFilesMenu, Me.uiWindowMenu, Me.uiWindowCascade, Me.uiWindowMaximize, Me.uiWindowTile, Me.uiWindowTileHorizontal, Me.uiWindowTileVertical, Me.uiWindowWindowList, Me.uiToolbarConnect, Me.uiToolbarOpen, Me.uiConnectionStatus, Me.uiControllerType, Me.uiHelpMenu, Me.uiWindowCloseAll, Me.BarButtonItem1, Me.uiPreferences, Me.uiToolsMenu, Me.uiToolsSelectLang, Me.uiRequestActivation, Me.uiRemoveActivation, Me.uiViewAlarms, Me.BarSubItem1, Me.uiDebugMenu, Me.uiDebugCommunications, Me.uiDebugBridgeCommunications, Me.uiInternalUpdateAvailable, Me.uiHelpCheckUpdates, Me.uiHelpCheckUpdateSettings, Me.uiEventLogMenu, Me.uiEnableVerboseLogging, Me.uiAlarmsDatabaseViewer, Me.uiCompareConfigFiles, Me.uiEventLogDebugMenu, Me.uiToolsViewEventLog, Me.uiDeviceLibrary})
        Me.BarManager.MainMenu = Me.uiMainMenu
        Me.BarManager.MaxItemId = 89
        Me.BarManager.MdiMenuMergeStyle = DevExpress.XtraBars.BarMdiMenuMergeStyle.OnlyWhenChildMaximized
        Me.BarManager.ShowFullMenus = True
        '
        'uiMainMenu
        '
        Me.uiMainMenu.BarName = "Main menu"
        Me.uiMainMenu.DockCol = 0
        Me.uiMainMenu.DockRow = 0
        Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainMenu.HideWhenMerging = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDebugMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiInternalUpdateAvailable)})
        Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
        Me.uiMainMenu.OptionsBar.DrawDragBorder = False
        Me.uiMainMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
        '
        'uiFileMenu
        '
        resources.ApplyResources(Me.uiFileMenu, "uiFileMenu")
        Me.uiFileMenu.Id = 0
        Me.uiFileMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.uiTBConnect, DevExpress.XtraBars.BarItemPaintStyle.Caption), New DevExpress.XtraBars.LinkPersistInfo(Me.uiTBOpenConfiguration), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDataLoggerMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEventRecorderMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSSEPlotMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiStayInBootCommand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiCreateSRecord), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPageSetup, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPreferences, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRecentFilesMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiExit, True)})
        Me.uiFileMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiFileMenu.Name = "uiFileMenu"
        '
        'uiTBConnect
        '
        resources.ApplyResources(Me.uiTBConnect, "uiTBConnect")
        Me.uiTBConnect.Id = 3
        Me.uiTBConnect.ImageIndex = 18
        Me.uiTBConnect.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.uiTBConnect.MergeOrder = 1
        Me.uiTBConnect.Name = "uiTBConnect"
        '
        'uiTBOpenConfiguration
        '
        resources.ApplyResources(Me.uiTBOpenConfiguration, "uiTBOpenConfiguration")
        Me.uiTBOpenConfiguration.Id = 5
        Me.uiTBOpenConfiguration.ImageIndex = 1
        Me.uiTBOpenConfiguration.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.uiTBOpenConfiguration.MergeOrder = 3
        Me.uiTBOpenConfiguration.Name = "uiTBOpenConfiguration"
        '
        'uiDataLoggerMenu
        '
        resources.ApplyResources(Me.uiDataLoggerMenu, "uiDataLoggerMenu")
        Me.uiDataLoggerMenu.Id = 6
        Me.uiDataLoggerMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiOpenDataLogFile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportDataLog)})
        Me.uiDataLoggerMenu.MergeOrder = 30
        Me.uiDataLoggerMenu.Name = "uiDataLoggerMenu"
        '
        'uiOpenDataLogFile
        '
        resources.ApplyResources(Me.uiOpenDataLogFile, "uiOpenDataLogFile")
        Me.uiOpenDataLogFile.Id = 7
        Me.uiOpenDataLogFile.Name = "uiOpenDataLogFile"
        '
        'uiImportDataLog
        '
        resources.ApplyResources(Me.uiImportDataLog, "uiImportDataLog")
        Me.uiImportDataLog.Id = 8
        Me.uiImportDataLog.Name = "uiImportDataLog"
        '
        'uiEventRecorderMenu
        '
        resources.ApplyResources(Me.uiEventRecorderMenu, "uiEventRecorderMenu")
        Me.uiEventRecorderMenu.Id = 9
        Me.uiEventRecorderMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiOpenEventRecorderFile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportEventFile)})
        Me.uiEventRecorderMenu.MergeOrder = 40
        Me.uiEventRecorderMenu.Name = "uiEventRecorderMenu"
        '
        'uiOpenEventRecorderFile
        '
        resources.ApplyResources(Me.uiOpenEventRecorderFile, "uiOpenEventRecorderFile")
        Me.uiOpenEventRecorderFile.Id = 10
        Me.uiOpenEventRecorderFile.Name = "uiOpenEventRecorderFile"
        '
        'uiImportEventFile
        '
        resources.ApplyResources(Me.uiImportEventFile, "uiImportEventFile")
        Me.uiImportEventFile.Id = 11
        Me.uiImportEventFile.Name = "uiImportEventFile"
        '
        'uiSSEPlotMenu
        '
        resources.ApplyResources(Me.uiSSEPlotMenu, "uiSSEPlotMenu")
        Me.uiSSEPlotMenu.Id = 12
        Me.uiSSEPlotMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiOpenSSEPlot), New DevExpress.XtraBars.LinkPersistInfo(Me.uiImportSSEPlot)})
        Me.uiSSEPlotMenu.MergeOrder = 50
        Me.uiSSEPlotMenu.Name = "uiSSEPlotMenu"
        '
        'uiOpenSSEPlot
        '
        resources.ApplyResources(Me.uiOpenSSEPlot, "uiOpenSSEPlot")
        Me.uiOpenSSEPlot.Id = 13
        Me.uiOpenSSEPlot.Name = "uiOpenSSEPlot"
        '
        'uiImportSSEPlot
        '
        resources.ApplyResources(Me.uiImportSSEPlot, "uiImportSSEPlot")
        Me.uiImportSSEPlot.Id = 14
        Me.uiImportSSEPlot.Name = "uiImportSSEPlot"
        '
        'uiStayInBootCommand
        '
        resources.ApplyResources(Me.uiStayInBootCommand, "uiStayInBootCommand")
        Me.uiStayInBootCommand.Id = 15
        Me.uiStayInBootCommand.MergeOrder = 60
        Me.uiStayInBootCommand.MergeType = DevExpress.XtraBars.BarMenuMerge.Remove
        Me.uiStayInBootCommand.Name = "uiStayInBootCommand"
        '
        'uiCreateSRecord
        '
        resources.ApplyResources(Me.uiCreateSRecord, "uiCreateSRecord")
        Me.uiCreateSRecord.Id = 16
        Me.uiCreateSRecord.MergeOrder = 70
        Me.uiCreateSRecord.Name = "uiCreateSRecord"
        Me.uiCreateSRecord.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiPageSetup
        '
        resources.ApplyResources(Me.uiPageSetup, "uiPageSetup")
        Me.uiPageSetup.Id = 20
        Me.uiPageSetup.ImageIndex = 19
        Me.uiPageSetup.MergeOrder = 110
        Me.uiPageSetup.Name = "uiPageSetup"
        '
        'uiPreferences
        '
        resources.ApplyResources(Me.uiPreferences, "uiPreferences")
        Me.uiPreferences.Id = 57
        Me.uiPreferences.ImageIndex = 8
        Me.uiPreferences.MergeOrder = 120
        Me.uiPreferences.Name = "uiPreferences"
        '
        'uiRecentFilesMenu
        '
        resources.ApplyResources(Me.uiRecentFilesMenu, "uiRecentFilesMenu")
        Me.uiRecentFilesMenu.Id = 29
        Me.uiRecentFilesMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiMRUFileList)})
        Me.uiRecentFilesMenu.MergeOrder = 130
        Me.uiRecentFilesMenu.Name = "uiRecentFilesMenu"
        '
        'uiMRUFileList
        '
        resources.ApplyResources(Me.uiMRUFileList, "uiMRUFileList")
        Me.uiMRUFileList.Id = 22
        Me.uiMRUFileList.Name = "uiMRUFileList"
        '
        'uiExit
        '
        resources.ApplyResources(Me.uiExit, "uiExit")
        Me.uiExit.Id = 23
        Me.uiExit.ImageIndex = 20
        Me.uiExit.MergeOrder = 140
        Me.uiExit.Name = "uiExit"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 67
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewAlarms, True)})
        Me.BarSubItem1.MergeOrder = 10
        Me.BarSubItem1.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'uiViewAlarms
        '
        resources.ApplyResources(Me.uiViewAlarms, "uiViewAlarms")
        Me.uiViewAlarms.Id = 66
        Me.uiViewAlarms.ImageIndex = 22
        Me.uiViewAlarms.MergeOrder = 107
        Me.uiViewAlarms.Name = "uiViewAlarms"
        '
        'uiToolsMenu
        '
        resources.ApplyResources(Me.uiToolsMenu, "uiToolsMenu")
        Me.uiToolsMenu.Id = 58
        Me.uiToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsSelectLang), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetSecurityLevel), New DevExpress.XtraBars.LinkPersistInfo(Me.uiCompareConfigFiles), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEventLogMenu)})
        Me.uiToolsMenu.MergeOrder = 25
        Me.uiToolsMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiToolsMenu.Name = "uiToolsMenu"
        '
        'uiToolsSelectLang
        '
        resources.ApplyResources(Me.uiToolsSelectLang, "uiToolsSelectLang")
        Me.uiToolsSelectLang.Id = 60
        Me.uiToolsSelectLang.MergeOrder = 5
        Me.uiToolsSelectLang.Name = "uiToolsSelectLang"
        '
        'uiSetSecurityLevel
        '
        resources.ApplyResources(Me.uiSetSecurityLevel, "uiSetSecurityLevel")
        Me.uiSetSecurityLevel.Id = 17
        Me.uiSetSecurityLevel.MergeOrder = 80
        Me.uiSetSecurityLevel.MergeType = DevExpress.XtraBars.BarMenuMerge.Remove
        Me.uiSetSecurityLevel.Name = "uiSetSecurityLevel"
        '
        'uiCompareConfigFiles
        '
        resources.ApplyResources(Me.uiCompareConfigFiles, "uiCompareConfigFiles")
        Me.uiCompareConfigFiles.Id = 82
        Me.uiCompareConfigFiles.MergeOrder = 90
        Me.uiCompareConfigFiles.Name = "uiCompareConfigFiles"
        '
        'uiEventLogMenu
        '
        resources.ApplyResources(Me.uiEventLogMenu, "uiEventLogMenu")
        Me.uiEventLogMenu.Id = 78
        Me.uiEventLogMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsViewEventLog), New DevExpress.XtraBars.LinkPersistInfo(Me.uiEnableVerboseLogging)})
        Me.uiEventLogMenu.MergeOrder = 100
        Me.uiEventLogMenu.Name = "uiEventLogMenu"
        '
        'uiToolsViewEventLog
        '
        resources.ApplyResources(Me.uiToolsViewEventLog, "uiToolsViewEventLog")
        Me.uiToolsViewEventLog.Id = 85
        Me.uiToolsViewEventLog.Name = "uiToolsViewEventLog"
        '
        'uiEnableVerboseLogging
        '
        resources.ApplyResources(Me.uiEnableVerboseLogging, "uiEnableVerboseLogging")
        Me.uiEnableVerboseLogging.Id = 80
        Me.uiEnableVerboseLogging.Name = "uiEnableVerboseLogging"
        '
        'uiDebugMenu
        '
        resources.ApplyResources(Me.uiDebugMenu, "uiDebugMenu")
        Me.uiDebugMenu.Id = 69
        Me.uiDebugMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEventLogDebugMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiAlarmsDatabaseViewer), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDeviceLibrary)})
        Me.uiDebugMenu.MergeOrder = 29
        Me.uiDebugMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiDebugMenu.Name = "uiDebugMenu"
        Me.uiDebugMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiEventLogDebugMenu
        '
        resources.ApplyResources(Me.uiEventLogDebugMenu, "uiEventLogDebugMenu")
        Me.uiEventLogDebugMenu.Id = 84
        Me.uiEventLogDebugMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiDebugCommunications), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDebugBridgeCommunications)})
        Me.uiEventLogDebugMenu.Name = "uiEventLogDebugMenu"
        '
        'uiDebugCommunications
        '
        resources.ApplyResources(Me.uiDebugCommunications, "uiDebugCommunications")
        Me.uiDebugCommunications.Id = 71
        Me.uiDebugCommunications.MergeOrder = 5
        Me.uiDebugCommunications.Name = "uiDebugCommunications"
        '
        'uiDebugBridgeCommunications
        '
        resources.ApplyResources(Me.uiDebugBridgeCommunications, "uiDebugBridgeCommunications")
        Me.uiDebugBridgeCommunications.Id = 72
        Me.uiDebugBridgeCommunications.MergeOrder = 10
        Me.uiDebugBridgeCommunications.Name = "uiDebugBridgeCommunications"
        '
        'uiAlarmsDatabaseViewer
        '
        resources.ApplyResources(Me.uiAlarmsDatabaseViewer, "uiAlarmsDatabaseViewer")
        Me.uiAlarmsDatabaseViewer.Id = 81
        Me.uiAlarmsDatabaseViewer.Name = "uiAlarmsDatabaseViewer"
        '
        'uiDeviceLibrary
        '
        resources.ApplyResources(Me.uiDeviceLibrary, "uiDeviceLibrary")
        Me.uiDeviceLibrary.Id = 88
        Me.uiDeviceLibrary.Name = "uiDeviceLibrary"
        '
        'uiWindowMenu
        '
        resources.ApplyResources(Me.uiWindowMenu, "uiWindowMenu")
        Me.uiWindowMenu.Id = 30
        Me.uiWindowMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowCascade), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowTile), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowMaximize), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowCloseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowWindowList, True)})
        Me.uiWindowMenu.MergeOrder = 30
        Me.uiWindowMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiWindowMenu.Name = "uiWindowMenu"
        '
        'uiWindowCascade
        '
        resources.ApplyResources(Me.uiWindowCascade, "uiWindowCascade")
        Me.uiWindowCascade.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowCascade.Id = 36
        Me.uiWindowCascade.MergeOrder = 10
        Me.uiWindowCascade.Name = "uiWindowCascade"
        '
        'uiWindowTile
        '
        resources.ApplyResources(Me.uiWindowTile, "uiWindowTile")
        Me.uiWindowTile.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowTile.Id = 38
        Me.uiWindowTile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowTileHorizontal), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowTileVertical)})
        Me.uiWindowTile.MergeOrder = 20
        Me.uiWindowTile.Name = "uiWindowTile"
        '
        'uiWindowTileHorizontal
        '
        resources.ApplyResources(Me.uiWindowTileHorizontal, "uiWindowTileHorizontal")
        Me.uiWindowTileHorizontal.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowTileHorizontal.Id = 44
        Me.uiWindowTileHorizontal.Name = "uiWindowTileHorizontal"
        '
        'uiWindowTileVertical
        '
        resources.ApplyResources(Me.uiWindowTileVertical, "uiWindowTileVertical")
        Me.uiWindowTileVertical.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowTileVertical.Id = 45
        Me.uiWindowTileVertical.Name = "uiWindowTileVertical"
        '
        'uiWindowMaximize
        '
        resources.ApplyResources(Me.uiWindowMaximize, "uiWindowMaximize")
        Me.uiWindowMaximize.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowMaximize.Id = 37
        Me.uiWindowMaximize.MergeOrder = 30
        Me.uiWindowMaximize.Name = "uiWindowMaximize"
        '
        'uiWindowCloseAll
        '
        resources.ApplyResources(Me.uiWindowCloseAll, "uiWindowCloseAll")
        Me.uiWindowCloseAll.Id = 55
        Me.uiWindowCloseAll.Name = "uiWindowCloseAll"
        '
        'uiWindowWindowList
        '
        resources.ApplyResources(Me.uiWindowWindowList, "uiWindowWindowList")
        Me.uiWindowWindowList.CategoryGuid = New System.Guid("ce788ad1-a7f2-4d09-b5cc-d181aa816bb7")
        Me.uiWindowWindowList.Id = 47
        Me.uiWindowWindowList.MergeOrder = 40
        Me.uiWindowWindowList.Name = "uiWindowWindowList"
        '
        'uiHelpMenu
        '
        resources.ApplyResources(Me.uiHelpMenu, "uiHelpMenu")
        Me.uiHelpMenu.Id = 52
        Me.uiHelpMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpTool), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpAbout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRequestActivation, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRemoveActivation), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpCheckUpdates), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelpCheckUpdateSettings)})
        Me.uiHelpMenu.MergeOrder = 40
        Me.uiHelpMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiHelpMenu.Name = "uiHelpMenu"
        '
        'uiHelpTool
        '
        resources.ApplyResources(Me.uiHelpTool, "uiHelpTool")
        Me.uiHelpTool.Id = 27
        Me.uiHelpTool.ImageIndex = 21
        Me.uiHelpTool.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1)
        Me.uiHelpTool.MergeOrder = 10
        Me.uiHelpTool.Name = "uiHelpTool"
        '
        'uiHelpAbout
        '
        resources.ApplyResources(Me.uiHelpAbout, "uiHelpAbout")
        Me.uiHelpAbout.Id = 28
        Me.uiHelpAbout.MergeOrder = 20
        Me.uiHelpAbout.Name = "uiHelpAbout"
        '
        'uiRequestActivation
        '
        resources.ApplyResources(Me.uiRequestActivation, "uiRequestActivation")
        Me.uiRequestActivation.Id = 63
        Me.uiRequestActivation.MergeOrder = 30
        Me.uiRequestActivation.MergeType = DevExpress.XtraBars.BarMenuMerge.Remove
        Me.uiRequestActivation.Name = "uiRequestActivation"
        '
        'uiRemoveActivation
        '
        resources.ApplyResources(Me.uiRemoveActivation, "uiRemoveActivation")
        Me.uiRemoveActivation.Id = 65
        Me.uiRemoveActivation.MergeOrder = 40
        Me.uiRemoveActivation.MergeType = DevExpress.XtraBars.BarMenuMerge.Remove
        Me.uiRemoveActivation.Name = "uiRemoveActivation"
        '
        'uiHelpCheckUpdates
        '
        resources.ApplyResources(Me.uiHelpCheckUpdates, "uiHelpCheckUpdates")
        Me.uiHelpCheckUpdates.Id = 76
        Me.uiHelpCheckUpdates.MergeOrder = 50
        Me.uiHelpCheckUpdates.Name = "uiHelpCheckUpdates"
        '
        'uiHelpCheckUpdateSettings
        '
        resources.ApplyResources(Me.uiHelpCheckUpdateSettings, "uiHelpCheckUpdateSettings")
        Me.uiHelpCheckUpdateSettings.Id = 77
        Me.uiHelpCheckUpdateSettings.MergeOrder = 60
        Me.uiHelpCheckUpdateSettings.Name = "uiHelpCheckUpdateSettings"
        '
        'uiInternalUpdateAvailable
        '
        Me.uiInternalUpdateAvailable.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        resources.ApplyResources(Me.uiInternalUpdateAvailable, "uiInternalUpdateAvailable")
        Me.uiInternalUpdateAvailable.Id = 75
        Me.uiInternalUpdateAvailable.ItemAppearance.Hovered.Font = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Hovered.Font"), System.Drawing.Font)
        Me.uiInternalUpdateAvailable.ItemAppearance.Hovered.ForeColor = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Hovered.ForeColor"), System.Drawing.Color)
        Me.uiInternalUpdateAvailable.ItemAppearance.Hovered.Options.UseFont = True
        Me.uiInternalUpdateAvailable.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.uiInternalUpdateAvailable.ItemAppearance.Normal.Font = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Normal.Font"), System.Drawing.Font)
        Me.uiInternalUpdateAvailable.ItemAppearance.Normal.ForeColor = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Normal.ForeColor"), System.Drawing.Color)
        Me.uiInternalUpdateAvailable.ItemAppearance.Normal.Options.UseFont = True
        Me.uiInternalUpdateAvailable.ItemAppearance.Normal.Options.UseForeColor = True
        Me.uiInternalUpdateAvailable.ItemAppearance.Pressed.Font = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Pressed.Font"), System.Drawing.Font)
        Me.uiInternalUpdateAvailable.ItemAppearance.Pressed.ForeColor = CType(resources.GetObject("uiInternalUpdateAvailable.ItemAppearance.Pressed.ForeColor"), System.Drawing.Color)
        Me.uiInternalUpdateAvailable.ItemAppearance.Pressed.Options.UseFont = True
        Me.uiInternalUpdateAvailable.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.uiInternalUpdateAvailable.MergeOrder = 50
        Me.uiInternalUpdateAvailable.Name = "uiInternalUpdateAvailable"
        Me.uiInternalUpdateAvailable.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiMainToolbar
        '
        Me.uiMainToolbar.BarName = "Custom 4"
        Me.uiMainToolbar.DockCol = 0
        Me.uiMainToolbar.DockRow = 1
        Me.uiMainToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainToolbar.HideWhenMerging = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiMainToolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiTBConnect, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiTBOpenConfiguration), New DevExpress.XtraBars.LinkPersistInfo(Me.uiTBPreferences), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewAlarms)})
        Me.uiMainToolbar.OptionsBar.AllowQuickCustomization = False
        Me.uiMainToolbar.OptionsBar.DrawDragBorder = False
        Me.uiMainToolbar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainToolbar, "uiMainToolbar")
        '
        'uiTBPreferences
        '
        resources.ApplyResources(Me.uiTBPreferences, "uiTBPreferences")
        Me.uiTBPreferences.Id = 21
        Me.uiTBPreferences.ImageIndex = 8
        Me.uiTBPreferences.MergeOrder = 7
        Me.uiTBPreferences.Name = "uiTBPreferences"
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
        'uiToolbarConnect
        '
        resources.ApplyResources(Me.uiToolbarConnect, "uiToolbarConnect")
        Me.uiToolbarConnect.Id = 33
        Me.uiToolbarConnect.ImageIndex = 6
        Me.uiToolbarConnect.Name = "uiToolbarConnect"
        '
        'uiToolbarOpen
        '
        resources.ApplyResources(Me.uiToolbarOpen, "uiToolbarOpen")
        Me.uiToolbarOpen.Id = 34
        Me.uiToolbarOpen.ImageIndex = 1
        Me.uiToolbarOpen.Name = "uiToolbarOpen"
        '
        'uiConnectionStatus
        '
        resources.ApplyResources(Me.uiConnectionStatus, "uiConnectionStatus")
        Me.uiConnectionStatus.Id = 47
        Me.uiConnectionStatus.Name = "uiConnectionStatus"
        Me.uiConnectionStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiControllerType
        '
        resources.ApplyResources(Me.uiControllerType, "uiControllerType")
        Me.uiControllerType.Id = 48
        Me.uiControllerType.Name = "uiControllerType"
        Me.uiControllerType.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 56
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'MainShell
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IsMdiContainer = True
        Me.Name = "MainShell"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuImageList As System.Windows.Forms.ImageList
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents uiFileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents uiTBConnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiTBOpenConfiguration As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiDataLoggerMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiOpenDataLogFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportDataLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiEventRecorderMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiOpenEventRecorderFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportEventFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSSEPlotMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiOpenSSEPlot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiImportSSEPlot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiStayInBootCommand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiCreateSRecord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetSecurityLevel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiPageSetup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiTBPreferences As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiMRUFileList As DevExpress.XtraBars.BarListItem
    Friend WithEvents uiExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHelpTool As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHelpAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRecentFilesMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiWindowMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiWindowCascade As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiWindowTile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiWindowTileHorizontal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiWindowTileVertical As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiWindowMaximize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiWindowWindowList As DevExpress.XtraBars.BarMdiChildrenListItem
    Friend WithEvents uiToolbarConnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiToolbarOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiConnectionStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiControllerType As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiHelpMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiWindowCloseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiMainToolbar As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiPreferences As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolsMenu As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiToolsSelectLang As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRequestActivation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRemoveActivation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewAlarms As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiHelpCheckUpdates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHelpCheckUpdateSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiInternalUpdateAvailable As DevExpress.XtraBars.BarLargeButtonItem
    Private WithEvents uiEventLogMenu As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiEnableVerboseLogging As DevExpress.XtraBars.BarCheckItem
    Private WithEvents uiDebugCommunications As DevExpress.XtraBars.BarCheckItem
    Private WithEvents uiDebugBridgeCommunications As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiAlarmsDatabaseViewer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiCompareConfigFiles As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiEventLogDebugMenu As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiDebugMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiToolsViewEventLog As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiDeviceLibrary As DevExpress.XtraBars.BarButtonItem
End Class
