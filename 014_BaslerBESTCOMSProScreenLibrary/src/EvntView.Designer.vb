<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EvntView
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EvntView))
        Me.uiRefreshGraph = New System.Windows.Forms.Timer(Me.components)
        Me.uiGphPanel = New System.Windows.Forms.Panel()
        Me.uiGphChannelUC = New Basler.BESTCOMSPro.ScreenLibrary.GphChannelUC()
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiHeaderUC = New Basler.BESTCOMSPro.DataLoggers.GphChannelHeaderUC()
        Me.uiGphHeaderPanel = New System.Windows.Forms.Panel()
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiFileMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSave = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSaveAs = New DevExpress.XtraBars.BarButtonItem()
        Me.uiStartMonitoring = New DevExpress.XtraBars.BarButtonItem()
        Me.uiStopMonitoring = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewTimeInfo = New DevExpress.XtraBars.BarCheckItem()
        Me.uiViewChannelProps = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewCursor1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiMoveCursor1 = New DevExpress.XtraBars.BarButtonItem()
        Me.uiGotoCursor1 = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewCursor2 = New DevExpress.XtraBars.BarSubItem()
        Me.uiGotoCursor2 = New DevExpress.XtraBars.BarButtonItem()
        Me.uiMoveCursor2 = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewSelectedItem = New DevExpress.XtraBars.BarSubItem()
        Me.uiGotoSelection = New DevExpress.XtraBars.BarButtonItem()
        Me.uiMoveSelection = New DevExpress.XtraBars.BarButtonItem()
        Me.uiOptionsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiOptionCursors = New DevExpress.XtraBars.BarSubItem()
        Me.uiSnapToPoint = New DevExpress.XtraBars.BarCheckItem()
        Me.uiSetSliderColor = New DevExpress.XtraBars.BarCheckItem()
        Me.uiOptionChannels = New DevExpress.XtraBars.BarSubItem()
        Me.uiDisplayChannelNames = New DevExpress.XtraBars.BarCheckItem()
        Me.uiSetChannelSliderColor = New DevExpress.XtraBars.BarCheckItem()
        Me.uiHighlightSelected = New DevExpress.XtraBars.BarCheckItem()
        Me.uiSetDefaultScale = New DevExpress.XtraBars.BarButtonItem()
        Me.uiZoomChannels = New DevExpress.XtraBars.BarCheckItem()
        Me.uiScaleChannelsIndependently = New DevExpress.XtraBars.BarCheckItem()
        Me.uiOptionDataLines = New DevExpress.XtraBars.BarSubItem()
        Me.uiDisplayDataPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.uiShowPointValues = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeNone = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeStep = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeInterpolated = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeSmooth = New DevExpress.XtraBars.BarCheckItem()
        Me.uiOptionsXaxis = New DevExpress.XtraBars.BarSubItem()
        Me.uiAutoFitxAxis = New DevExpress.XtraBars.BarButtonItem()
        Me.uiShowDates = New DevExpress.XtraBars.BarCheckItem()
        Me.uiXaxisFormatMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiXaxisFormatNone = New DevExpress.XtraBars.BarCheckItem()
        Me.uiXaxisFormatDuration = New DevExpress.XtraBars.BarCheckItem()
        Me.uiXaxisFormatTime = New DevExpress.XtraBars.BarCheckItem()
        Me.uiWindowSizeLabel = New DevExpress.XtraBars.BarStaticItem()
        Me.uiWindowSize = New DevExpress.XtraBars.BarEditItem()
        Me.uiWindowSizeRepository = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.uiSetXWindowSizePopup = New DevExpress.XtraBars.BarButtonItem()
        Me.uiOptionsGrid = New DevExpress.XtraBars.BarSubItem()
        Me.uiSetBackColor = New DevExpress.XtraBars.BarButtonItem()
        Me.uiHideGridLines = New DevExpress.XtraBars.BarCheckItem()
        Me.uiGridHeightLabel = New DevExpress.XtraBars.BarStaticItem()
        Me.uiGridHeight = New DevExpress.XtraBars.BarEditItem()
        Me.uiGridHeightRepository = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.uiXAxisSetWindowSize = New DevExpress.XtraBars.BarButtonItem()
        Me.uiGphPanel.SuspendLayout()
        Me.uiGphHeaderPanel.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiWindowSizeRepository, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGridHeightRepository, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiRefreshGraph
        '
        Me.uiRefreshGraph.Interval = 500
        '
        'uiGphPanel
        '
        Me.uiGphPanel.Controls.Add(Me.uiGphChannelUC)
        resources.ApplyResources(Me.uiGphPanel, "uiGphPanel")
        Me.uiGphPanel.Name = "uiGphPanel"
        '
        'uiGphChannelUC
        '
        resources.ApplyResources(Me.uiGphChannelUC, "uiGphChannelUC")
        Me.uiGphChannelUC.IgnoreResize = False
        Me.uiGphChannelUC.Name = "uiGphChannelUC"
        Me.uiGphChannelUC.RealTimeMode = False
        Me.uiGphChannelUC.RealTimeSampleSize = 1
        Me.uiGphChannelUC.SuspendEventProcessing = False
        '
        'uiHeaderUC
        '
        resources.ApplyResources(Me.uiHeaderUC, "uiHeaderUC")
        Me.uiHeaderUC.Name = "uiHeaderUC"
        '
        'uiGphHeaderPanel
        '
        Me.uiGphHeaderPanel.Controls.Add(Me.uiHeaderUC)
        resources.ApplyResources(Me.uiGphHeaderPanel, "uiGphHeaderPanel")
        Me.uiGphHeaderPanel.Name = "uiGphHeaderPanel"
        '
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "SaveFile.png")
        Me.MenuImageList.Images.SetKeyName(1, "save-as-icon.png")
        Me.MenuImageList.Images.SetKeyName(2, "folder-close.png")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainMenu})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.MenuImageList
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiFileMenu, Me.uiViewMenu, Me.uiOptionsMenu, Me.uiFileSave, Me.uiFileSaveAs, Me.uiFileClose, Me.uiViewChannelProps, Me.uiViewTimeInfo, Me.uiViewCursor1, Me.uiViewCursor2, Me.uiViewSelectedItem, Me.uiGotoCursor1, Me.uiMoveCursor1, Me.uiGotoCursor2, Me.uiMoveCursor2, Me.uiGotoSelection, Me.uiMoveSelection, Me.uiOptionCursors, Me.uiOptionChannels, Me.uiOptionDataLines, Me.uiOptionsXaxis, Me.uiOptionsGrid, Me.uiSetBackColor, Me.uiAutoFitxAxis, Me.uiShowDates, Me.uiXaxisFormatMenu, Me.uiXaxisFormatNone, Me.uiXaxisFormatDuration, Me.uiXaxisFormatTime, Me.uiSnapToPoint, Me.uiDisplayChannelNames, Me.uiSetChannelSliderColor, Me.uiHighlightSelected, Me.uiSetDefaultScale, Me.uiDisplayDataPoints, Me.uiShowPointValues, Me.uiLineTypeNone, Me.uiLineTypeStep, Me.uiLineTypeInterpolated, Me.uiLineTypeSmooth, Me.uiWindowSize, Me.uiWindowSizeLabel, Me.uiGridHeightLabel, Me.uiGridHeight, Me.uiStopMonitoring, Me.uiStartMonitoring, Me.uiSetSliderColor, Me.uiZoomChannels, Me.uiHideGridLines, Me.BarButtonItem1, Me.uiXAxisSetWindowSize, Me.uiSetXWindowSizePopup, Me.uiScaleChannelsIndependently})
        Me.BarManager1.MainMenu = Me.uiMainMenu
        Me.BarManager1.MaxItemId = 62
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiWindowSizeRepository, Me.uiGridHeightRepository})
        '
        'uiMainMenu
        '
        Me.uiMainMenu.BarName = "Main menu"
        Me.uiMainMenu.DockCol = 0
        Me.uiMainMenu.DockRow = 0
        Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewMenu)})
        Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
        Me.uiMainMenu.OptionsBar.DrawDragBorder = False
        Me.uiMainMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
        '
        'uiFileMenu
        '
        resources.ApplyResources(Me.uiFileMenu, "uiFileMenu")
        Me.uiFileMenu.Id = 0
        Me.uiFileMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.uiStartMonitoring, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiStopMonitoring)})
        Me.uiFileMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiFileMenu.Name = "uiFileMenu"
        '
        'uiFileClose
        '
        resources.ApplyResources(Me.uiFileClose, "uiFileClose")
        Me.uiFileClose.Id = 5
        Me.uiFileClose.ImageIndex = 2
        Me.uiFileClose.MergeOrder = 5
        Me.uiFileClose.Name = "uiFileClose"
        '
        'uiFileSave
        '
        resources.ApplyResources(Me.uiFileSave, "uiFileSave")
        Me.uiFileSave.Id = 3
        Me.uiFileSave.ImageIndex = 0
        Me.uiFileSave.MergeOrder = 6
        Me.uiFileSave.Name = "uiFileSave"
        '
        'uiFileSaveAs
        '
        resources.ApplyResources(Me.uiFileSaveAs, "uiFileSaveAs")
        Me.uiFileSaveAs.Id = 4
        Me.uiFileSaveAs.ImageIndex = 1
        Me.uiFileSaveAs.MergeOrder = 7
        Me.uiFileSaveAs.Name = "uiFileSaveAs"
        '
        'uiStartMonitoring
        '
        resources.ApplyResources(Me.uiStartMonitoring, "uiStartMonitoring")
        Me.uiStartMonitoring.Id = 53
        Me.uiStartMonitoring.MergeOrder = 10
        Me.uiStartMonitoring.Name = "uiStartMonitoring"
        Me.uiStartMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiStopMonitoring
        '
        resources.ApplyResources(Me.uiStopMonitoring, "uiStopMonitoring")
        Me.uiStopMonitoring.Id = 52
        Me.uiStopMonitoring.MergeOrder = 11
        Me.uiStopMonitoring.Name = "uiStopMonitoring"
        Me.uiStopMonitoring.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'uiViewMenu
        '
        resources.ApplyResources(Me.uiViewMenu, "uiViewMenu")
        Me.uiViewMenu.Id = 1
        Me.uiViewMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewTimeInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewChannelProps), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewCursor1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewCursor2), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewSelectedItem), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionsMenu, True)})
        Me.uiViewMenu.MergeOrder = 10
        Me.uiViewMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiViewMenu.Name = "uiViewMenu"
        '
        'uiViewTimeInfo
        '
        resources.ApplyResources(Me.uiViewTimeInfo, "uiViewTimeInfo")
        Me.uiViewTimeInfo.Id = 7
        Me.uiViewTimeInfo.Name = "uiViewTimeInfo"
        '
        'uiViewChannelProps
        '
        resources.ApplyResources(Me.uiViewChannelProps, "uiViewChannelProps")
        Me.uiViewChannelProps.Id = 6
        Me.uiViewChannelProps.Name = "uiViewChannelProps"
        '
        'uiViewCursor1
        '
        resources.ApplyResources(Me.uiViewCursor1, "uiViewCursor1")
        Me.uiViewCursor1.Id = 8
        Me.uiViewCursor1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiMoveCursor1), New DevExpress.XtraBars.LinkPersistInfo(Me.uiGotoCursor1)})
        Me.uiViewCursor1.Name = "uiViewCursor1"
        '
        'uiMoveCursor1
        '
        resources.ApplyResources(Me.uiMoveCursor1, "uiMoveCursor1")
        Me.uiMoveCursor1.Id = 12
        Me.uiMoveCursor1.Name = "uiMoveCursor1"
        '
        'uiGotoCursor1
        '
        resources.ApplyResources(Me.uiGotoCursor1, "uiGotoCursor1")
        Me.uiGotoCursor1.Id = 11
        Me.uiGotoCursor1.Name = "uiGotoCursor1"
        '
        'uiViewCursor2
        '
        resources.ApplyResources(Me.uiViewCursor2, "uiViewCursor2")
        Me.uiViewCursor2.Id = 9
        Me.uiViewCursor2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiGotoCursor2), New DevExpress.XtraBars.LinkPersistInfo(Me.uiMoveCursor2)})
        Me.uiViewCursor2.Name = "uiViewCursor2"
        '
        'uiGotoCursor2
        '
        resources.ApplyResources(Me.uiGotoCursor2, "uiGotoCursor2")
        Me.uiGotoCursor2.Id = 13
        Me.uiGotoCursor2.Name = "uiGotoCursor2"
        '
        'uiMoveCursor2
        '
        resources.ApplyResources(Me.uiMoveCursor2, "uiMoveCursor2")
        Me.uiMoveCursor2.Id = 14
        Me.uiMoveCursor2.Name = "uiMoveCursor2"
        '
        'uiViewSelectedItem
        '
        resources.ApplyResources(Me.uiViewSelectedItem, "uiViewSelectedItem")
        Me.uiViewSelectedItem.Id = 10
        Me.uiViewSelectedItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiGotoSelection), New DevExpress.XtraBars.LinkPersistInfo(Me.uiMoveSelection)})
        Me.uiViewSelectedItem.Name = "uiViewSelectedItem"
        '
        'uiGotoSelection
        '
        resources.ApplyResources(Me.uiGotoSelection, "uiGotoSelection")
        Me.uiGotoSelection.Id = 16
        Me.uiGotoSelection.Name = "uiGotoSelection"
        '
        'uiMoveSelection
        '
        resources.ApplyResources(Me.uiMoveSelection, "uiMoveSelection")
        Me.uiMoveSelection.Id = 17
        Me.uiMoveSelection.Name = "uiMoveSelection"
        '
        'uiOptionsMenu
        '
        resources.ApplyResources(Me.uiOptionsMenu, "uiOptionsMenu")
        Me.uiOptionsMenu.Id = 2
        Me.uiOptionsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionCursors), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionChannels), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionDataLines), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionsXaxis), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionsGrid, True)})
        Me.uiOptionsMenu.MergeOrder = 15
        Me.uiOptionsMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiOptionsMenu.Name = "uiOptionsMenu"
        '
        'uiOptionCursors
        '
        resources.ApplyResources(Me.uiOptionCursors, "uiOptionCursors")
        Me.uiOptionCursors.Id = 18
        Me.uiOptionCursors.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiSnapToPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetSliderColor)})
        Me.uiOptionCursors.Name = "uiOptionCursors"
        '
        'uiSnapToPoint
        '
        resources.ApplyResources(Me.uiSnapToPoint, "uiSnapToPoint")
        Me.uiSnapToPoint.Id = 33
        Me.uiSnapToPoint.Name = "uiSnapToPoint"
        '
        'uiSetSliderColor
        '
        resources.ApplyResources(Me.uiSetSliderColor, "uiSetSliderColor")
        Me.uiSetSliderColor.Id = 55
        Me.uiSetSliderColor.Name = "uiSetSliderColor"
        '
        'uiOptionChannels
        '
        resources.ApplyResources(Me.uiOptionChannels, "uiOptionChannels")
        Me.uiOptionChannels.Id = 19
        Me.uiOptionChannels.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiDisplayChannelNames), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetChannelSliderColor), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHighlightSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetDefaultScale, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiZoomChannels), New DevExpress.XtraBars.LinkPersistInfo(Me.uiScaleChannelsIndependently)})
        Me.uiOptionChannels.Name = "uiOptionChannels"
        '
        'uiDisplayChannelNames
        '
        resources.ApplyResources(Me.uiDisplayChannelNames, "uiDisplayChannelNames")
        Me.uiDisplayChannelNames.Id = 34
        Me.uiDisplayChannelNames.Name = "uiDisplayChannelNames"
        '
        'uiSetChannelSliderColor
        '
        resources.ApplyResources(Me.uiSetChannelSliderColor, "uiSetChannelSliderColor")
        Me.uiSetChannelSliderColor.Id = 35
        Me.uiSetChannelSliderColor.Name = "uiSetChannelSliderColor"
        '
        'uiHighlightSelected
        '
        resources.ApplyResources(Me.uiHighlightSelected, "uiHighlightSelected")
        Me.uiHighlightSelected.Id = 36
        Me.uiHighlightSelected.Name = "uiHighlightSelected"
        '
        'uiSetDefaultScale
        '
        resources.ApplyResources(Me.uiSetDefaultScale, "uiSetDefaultScale")
        Me.uiSetDefaultScale.Id = 37
        Me.uiSetDefaultScale.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.uiSetDefaultScale.Name = "uiSetDefaultScale"
        '
        'uiZoomChannels
        '
        resources.ApplyResources(Me.uiZoomChannels, "uiZoomChannels")
        Me.uiZoomChannels.Checked = True
        Me.uiZoomChannels.Id = 56
        Me.uiZoomChannels.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.uiZoomChannels.Name = "uiZoomChannels"
        '
        'uiScaleChannelsIndependently
        '
        resources.ApplyResources(Me.uiScaleChannelsIndependently, "uiScaleChannelsIndependently")
        Me.uiScaleChannelsIndependently.Id = 61
        Me.uiScaleChannelsIndependently.Name = "uiScaleChannelsIndependently"
        '
        'uiOptionDataLines
        '
        resources.ApplyResources(Me.uiOptionDataLines, "uiOptionDataLines")
        Me.uiOptionDataLines.Id = 20
        Me.uiOptionDataLines.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiDisplayDataPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowPointValues), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeNone, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeStep), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeInterpolated), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeSmooth)})
        Me.uiOptionDataLines.Name = "uiOptionDataLines"
        '
        'uiDisplayDataPoints
        '
        resources.ApplyResources(Me.uiDisplayDataPoints, "uiDisplayDataPoints")
        Me.uiDisplayDataPoints.Id = 39
        Me.uiDisplayDataPoints.Name = "uiDisplayDataPoints"
        '
        'uiShowPointValues
        '
        resources.ApplyResources(Me.uiShowPointValues, "uiShowPointValues")
        Me.uiShowPointValues.Id = 40
        Me.uiShowPointValues.Name = "uiShowPointValues"
        '
        'uiLineTypeNone
        '
        resources.ApplyResources(Me.uiLineTypeNone, "uiLineTypeNone")
        Me.uiLineTypeNone.GroupIndex = 1
        Me.uiLineTypeNone.Id = 41
        Me.uiLineTypeNone.Name = "uiLineTypeNone"
        '
        'uiLineTypeStep
        '
        resources.ApplyResources(Me.uiLineTypeStep, "uiLineTypeStep")
        Me.uiLineTypeStep.GroupIndex = 1
        Me.uiLineTypeStep.Id = 42
        Me.uiLineTypeStep.Name = "uiLineTypeStep"
        '
        'uiLineTypeInterpolated
        '
        resources.ApplyResources(Me.uiLineTypeInterpolated, "uiLineTypeInterpolated")
        Me.uiLineTypeInterpolated.GroupIndex = 1
        Me.uiLineTypeInterpolated.Id = 43
        Me.uiLineTypeInterpolated.Name = "uiLineTypeInterpolated"
        '
        'uiLineTypeSmooth
        '
        resources.ApplyResources(Me.uiLineTypeSmooth, "uiLineTypeSmooth")
        Me.uiLineTypeSmooth.GroupIndex = 1
        Me.uiLineTypeSmooth.Id = 44
        Me.uiLineTypeSmooth.Name = "uiLineTypeSmooth"
        '
        'uiOptionsXaxis
        '
        resources.ApplyResources(Me.uiOptionsXaxis, "uiOptionsXaxis")
        Me.uiOptionsXaxis.Id = 21
        Me.uiOptionsXaxis.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiAutoFitxAxis), New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowDates), New DevExpress.XtraBars.LinkPersistInfo(Me.uiXaxisFormatMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowSizeLabel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiWindowSize), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetXWindowSizePopup)})
        Me.uiOptionsXaxis.Name = "uiOptionsXaxis"
        '
        'uiAutoFitxAxis
        '
        resources.ApplyResources(Me.uiAutoFitxAxis, "uiAutoFitxAxis")
        Me.uiAutoFitxAxis.Id = 25
        Me.uiAutoFitxAxis.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.uiAutoFitxAxis.Name = "uiAutoFitxAxis"
        '
        'uiShowDates
        '
        resources.ApplyResources(Me.uiShowDates, "uiShowDates")
        Me.uiShowDates.Id = 26
        Me.uiShowDates.Name = "uiShowDates"
        '
        'uiXaxisFormatMenu
        '
        resources.ApplyResources(Me.uiXaxisFormatMenu, "uiXaxisFormatMenu")
        Me.uiXaxisFormatMenu.Id = 27
        Me.uiXaxisFormatMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiXaxisFormatNone), New DevExpress.XtraBars.LinkPersistInfo(Me.uiXaxisFormatDuration), New DevExpress.XtraBars.LinkPersistInfo(Me.uiXaxisFormatTime)})
        Me.uiXaxisFormatMenu.Name = "uiXaxisFormatMenu"
        '
        'uiXaxisFormatNone
        '
        resources.ApplyResources(Me.uiXaxisFormatNone, "uiXaxisFormatNone")
        Me.uiXaxisFormatNone.GroupIndex = 2
        Me.uiXaxisFormatNone.Id = 28
        Me.uiXaxisFormatNone.Name = "uiXaxisFormatNone"
        '
        'uiXaxisFormatDuration
        '
        resources.ApplyResources(Me.uiXaxisFormatDuration, "uiXaxisFormatDuration")
        Me.uiXaxisFormatDuration.GroupIndex = 2
        Me.uiXaxisFormatDuration.Id = 30
        Me.uiXaxisFormatDuration.Name = "uiXaxisFormatDuration"
        '
        'uiXaxisFormatTime
        '
        resources.ApplyResources(Me.uiXaxisFormatTime, "uiXaxisFormatTime")
        Me.uiXaxisFormatTime.GroupIndex = 2
        Me.uiXaxisFormatTime.Id = 31
        Me.uiXaxisFormatTime.Name = "uiXaxisFormatTime"
        '
        'uiWindowSizeLabel
        '
        resources.ApplyResources(Me.uiWindowSizeLabel, "uiWindowSizeLabel")
        Me.uiWindowSizeLabel.Id = 49
        Me.uiWindowSizeLabel.Name = "uiWindowSizeLabel"
        Me.uiWindowSizeLabel.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiWindowSize
        '
        Me.uiWindowSize.Edit = Me.uiWindowSizeRepository
        Me.uiWindowSize.Id = 46
        Me.uiWindowSize.Name = "uiWindowSize"
        '
        'uiWindowSizeRepository
        '
        resources.ApplyResources(Me.uiWindowSizeRepository, "uiWindowSizeRepository")
        Me.uiWindowSizeRepository.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiWindowSizeRepository.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.uiWindowSizeRepository.Name = "uiWindowSizeRepository"
        '
        'uiSetXWindowSizePopup
        '
        resources.ApplyResources(Me.uiSetXWindowSizePopup, "uiSetXWindowSizePopup")
        Me.uiSetXWindowSizePopup.Id = 60
        Me.uiSetXWindowSizePopup.Name = "uiSetXWindowSizePopup"
        '
        'uiOptionsGrid
        '
        resources.ApplyResources(Me.uiOptionsGrid, "uiOptionsGrid")
        Me.uiOptionsGrid.Id = 22
        Me.uiOptionsGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetBackColor), New DevExpress.XtraBars.LinkPersistInfo(Me.uiHideGridLines), New DevExpress.XtraBars.LinkPersistInfo(Me.uiGridHeightLabel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiGridHeight)})
        Me.uiOptionsGrid.Name = "uiOptionsGrid"
        '
        'uiSetBackColor
        '
        resources.ApplyResources(Me.uiSetBackColor, "uiSetBackColor")
        Me.uiSetBackColor.Id = 23
        Me.uiSetBackColor.Name = "uiSetBackColor"
        '
        'uiHideGridLines
        '
        resources.ApplyResources(Me.uiHideGridLines, "uiHideGridLines")
        Me.uiHideGridLines.Id = 57
        Me.uiHideGridLines.Name = "uiHideGridLines"
        '
        'uiGridHeightLabel
        '
        resources.ApplyResources(Me.uiGridHeightLabel, "uiGridHeightLabel")
        Me.uiGridHeightLabel.Id = 50
        Me.uiGridHeightLabel.Name = "uiGridHeightLabel"
        Me.uiGridHeightLabel.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'uiGridHeight
        '
        Me.uiGridHeight.Edit = Me.uiGridHeightRepository
        Me.uiGridHeight.Id = 51
        Me.uiGridHeight.Name = "uiGridHeight"
        '
        'uiGridHeightRepository
        '
        resources.ApplyResources(Me.uiGridHeightRepository, "uiGridHeightRepository")
        Me.uiGridHeightRepository.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiGridHeightRepository.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.uiGridHeightRepository.Name = "uiGridHeightRepository"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl1, "BarDockControl1")
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl2, "BarDockControl2")
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl3, "BarDockControl3")
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl4, "BarDockControl4")
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 58
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'uiXAxisSetWindowSize
        '
        resources.ApplyResources(Me.uiXAxisSetWindowSize, "uiXAxisSetWindowSize")
        Me.uiXAxisSetWindowSize.Id = 59
        Me.uiXAxisSetWindowSize.Name = "uiXAxisSetWindowSize"
        '
        'EvntView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGphPanel)
        Me.Controls.Add(Me.uiGphHeaderPanel)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "EvntView"
        Me.ShowIcon = False
        Me.uiGphPanel.ResumeLayout(False)
        Me.uiGphHeaderPanel.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiWindowSizeRepository, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGridHeightRepository, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiRefreshGraph As System.Windows.Forms.Timer
    Friend WithEvents uiGphPanel As System.Windows.Forms.Panel
    Friend WithEvents uiGphChannelUC As GphChannelUC
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiHeaderUC As GphChannelHeaderUC
    Friend WithEvents uiGphHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuImageList As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents uiFileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiStartMonitoring As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiStopMonitoring As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiViewTimeInfo As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiViewChannelProps As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewCursor1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiMoveCursor1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiGotoCursor1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewCursor2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiGotoCursor2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiMoveCursor2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewSelectedItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiGotoSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiMoveSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiOptionsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiOptionCursors As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiSnapToPoint As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSetSliderColor As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiOptionChannels As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiDisplayChannelNames As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSetChannelSliderColor As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiHighlightSelected As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSetDefaultScale As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiZoomChannels As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiOptionDataLines As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiDisplayDataPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiShowPointValues As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeNone As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeStep As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeInterpolated As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeSmooth As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiOptionsXaxis As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiAutoFitxAxis As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiShowDates As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiXaxisFormatMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiXaxisFormatNone As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiXaxisFormatDuration As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiXaxisFormatTime As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiWindowSizeLabel As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiWindowSize As DevExpress.XtraBars.BarEditItem
    Friend WithEvents uiWindowSizeRepository As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents uiOptionsGrid As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiSetBackColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHideGridLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiGridHeightLabel As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents uiGridHeight As DevExpress.XtraBars.BarEditItem
    Friend WithEvents uiGridHeightRepository As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents uiXAxisSetWindowSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetXWindowSizePopup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiScaleChannelsIndependently As DevExpress.XtraBars.BarCheckItem

End Class
