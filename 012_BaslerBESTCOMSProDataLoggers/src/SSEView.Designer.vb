<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSEView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSEView))
        Me.uiSSEControl = New Basler.BESTCOMSPro.DataLoggers.SSEControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiFileMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSave = New DevExpress.XtraBars.BarButtonItem()
        Me.uiFileSaveAs = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewChannelProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRefreshData = New DevExpress.XtraBars.BarButtonItem()
        Me.uiOptionsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiCursorsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiSnapToPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.uiDataLinesMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiDisplayPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.uiShowPointValues = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeNone = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeInterpolated = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeStep = New DevExpress.XtraBars.BarCheckItem()
        Me.uiLineTypeSmooth = New DevExpress.XtraBars.BarCheckItem()
        Me.uiGridMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiHideGridLines = New DevExpress.XtraBars.BarCheckItem()
        Me.uiSetBackgroundColor = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetFreqScale = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetGainScale = New DevExpress.XtraBars.BarButtonItem()
        Me.uiSetPhaseScale = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.uiPhaseCompensationPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.uiPhaseCompensationControl = New Basler.BESTCOMSPro.DataLoggers.PhaseCompensationControl()
        Me.hideContainerLeft = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.uiWhiteNoisePanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.uiWhiteNoiseOptions = New Basler.BESTCOMSPro.DataLoggers.WhiteNoiseAnalysisOptionControl()
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiHideZeroLines = New DevExpress.XtraBars.BarCheckItem()
        Me.uiNormalizePhaseAngles = New DevExpress.XtraBars.BarCheckItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.uiPhaseCompensationPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.hideContainerLeft.SuspendLayout()
        Me.uiWhiteNoisePanel.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSSEControl
        '
        resources.ApplyResources(Me.uiSSEControl, "uiSSEControl")
        Me.uiSSEControl.Name = "uiSSEControl"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainMenu})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.MenuImageList
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiFileMenu, Me.uiViewMenu, Me.uiOptionsMenu, Me.uiFileClose, Me.uiFileSave, Me.uiFileSaveAs, Me.uiViewChannelProperties, Me.uiRefreshData, Me.uiCursorsMenu, Me.uiDataLinesMenu, Me.uiGridMenu, Me.uiSnapToPoints, Me.uiDisplayPoints, Me.uiShowPointValues, Me.uiLineTypeNone, Me.uiLineTypeStep, Me.uiLineTypeInterpolated, Me.uiLineTypeSmooth, Me.uiSetBackgroundColor, Me.uiHideGridLines, Me.uiHideZeroLines, Me.uiSetFreqScale, Me.uiSetGainScale, Me.uiSetPhaseScale, Me.uiNormalizePhaseAngles})
        Me.BarManager1.MainMenu = Me.uiMainMenu
        Me.BarManager1.MaxItemId = 27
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
        Me.uiFileMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileSaveAs)})
        Me.uiFileMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiFileMenu.Name = "uiFileMenu"
        '
        'uiFileClose
        '
        resources.ApplyResources(Me.uiFileClose, "uiFileClose")
        Me.uiFileClose.Id = 3
        Me.uiFileClose.ImageIndex = 1
        Me.uiFileClose.MergeOrder = 5
        Me.uiFileClose.Name = "uiFileClose"
        '
        'uiFileSave
        '
        resources.ApplyResources(Me.uiFileSave, "uiFileSave")
        Me.uiFileSave.Id = 4
        Me.uiFileSave.ImageIndex = 0
        Me.uiFileSave.MergeOrder = 6
        Me.uiFileSave.Name = "uiFileSave"
        '
        'uiFileSaveAs
        '
        resources.ApplyResources(Me.uiFileSaveAs, "uiFileSaveAs")
        Me.uiFileSaveAs.Id = 5
        Me.uiFileSaveAs.ImageIndex = 2
        Me.uiFileSaveAs.MergeOrder = 7
        Me.uiFileSaveAs.Name = "uiFileSaveAs"
        '
        'uiViewMenu
        '
        resources.ApplyResources(Me.uiViewMenu, "uiViewMenu")
        Me.uiViewMenu.Id = 1
        Me.uiViewMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewChannelProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRefreshData), New DevExpress.XtraBars.LinkPersistInfo(Me.uiOptionsMenu, True)})
        Me.uiViewMenu.MergeOrder = 10
        Me.uiViewMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiViewMenu.Name = "uiViewMenu"
        '
        'uiViewChannelProperties
        '
        resources.ApplyResources(Me.uiViewChannelProperties, "uiViewChannelProperties")
        Me.uiViewChannelProperties.Id = 6
        Me.uiViewChannelProperties.Name = "uiViewChannelProperties"
        '
        'uiRefreshData
        '
        resources.ApplyResources(Me.uiRefreshData, "uiRefreshData")
        Me.uiRefreshData.Id = 7
        Me.uiRefreshData.Name = "uiRefreshData"
        '
        'uiOptionsMenu
        '
        resources.ApplyResources(Me.uiOptionsMenu, "uiOptionsMenu")
        Me.uiOptionsMenu.Id = 2
        Me.uiOptionsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiCursorsMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDataLinesMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiGridMenu, True)})
        Me.uiOptionsMenu.MergeOrder = 15
        Me.uiOptionsMenu.MergeType = DevExpress.XtraBars.BarMenuMerge.MergeItems
        Me.uiOptionsMenu.Name = "uiOptionsMenu"
        '
        'uiCursorsMenu
        '
        resources.ApplyResources(Me.uiCursorsMenu, "uiCursorsMenu")
        Me.uiCursorsMenu.Id = 8
        Me.uiCursorsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiSnapToPoints)})
        Me.uiCursorsMenu.Name = "uiCursorsMenu"
        '
        'uiSnapToPoints
        '
        resources.ApplyResources(Me.uiSnapToPoints, "uiSnapToPoints")
        Me.uiSnapToPoints.Id = 12
        Me.uiSnapToPoints.Name = "uiSnapToPoints"
        '
        'uiDataLinesMenu
        '
        resources.ApplyResources(Me.uiDataLinesMenu, "uiDataLinesMenu")
        Me.uiDataLinesMenu.Id = 9
        Me.uiDataLinesMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiDisplayPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowPointValues), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeNone, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeInterpolated), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeStep), New DevExpress.XtraBars.LinkPersistInfo(Me.uiLineTypeSmooth)})
        Me.uiDataLinesMenu.Name = "uiDataLinesMenu"
        '
        'uiDisplayPoints
        '
        resources.ApplyResources(Me.uiDisplayPoints, "uiDisplayPoints")
        Me.uiDisplayPoints.Id = 13
        Me.uiDisplayPoints.Name = "uiDisplayPoints"
        '
        'uiShowPointValues
        '
        resources.ApplyResources(Me.uiShowPointValues, "uiShowPointValues")
        Me.uiShowPointValues.Id = 14
        Me.uiShowPointValues.Name = "uiShowPointValues"
        '
        'uiLineTypeNone
        '
        resources.ApplyResources(Me.uiLineTypeNone, "uiLineTypeNone")
        Me.uiLineTypeNone.GroupIndex = 1
        Me.uiLineTypeNone.Id = 16
        Me.uiLineTypeNone.Name = "uiLineTypeNone"
        '
        'uiLineTypeInterpolated
        '
        resources.ApplyResources(Me.uiLineTypeInterpolated, "uiLineTypeInterpolated")
        Me.uiLineTypeInterpolated.GroupIndex = 1
        Me.uiLineTypeInterpolated.Id = 18
        Me.uiLineTypeInterpolated.Name = "uiLineTypeInterpolated"
        '
        'uiLineTypeStep
        '
        resources.ApplyResources(Me.uiLineTypeStep, "uiLineTypeStep")
        Me.uiLineTypeStep.GroupIndex = 1
        Me.uiLineTypeStep.Id = 17
        Me.uiLineTypeStep.Name = "uiLineTypeStep"
        '
        'uiLineTypeSmooth
        '
        resources.ApplyResources(Me.uiLineTypeSmooth, "uiLineTypeSmooth")
        Me.uiLineTypeSmooth.GroupIndex = 1
        Me.uiLineTypeSmooth.Id = 19
        Me.uiLineTypeSmooth.Name = "uiLineTypeSmooth"
        '
        'uiGridMenu
        '
        resources.ApplyResources(Me.uiGridMenu, "uiGridMenu")
        Me.uiGridMenu.Id = 10
        Me.uiGridMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiHideGridLines), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetBackgroundColor), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetFreqScale, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetGainScale), New DevExpress.XtraBars.LinkPersistInfo(Me.uiSetPhaseScale), New DevExpress.XtraBars.LinkPersistInfo(Me.uiNormalizePhaseAngles)})
        Me.uiGridMenu.Name = "uiGridMenu"
        '
        'uiHideGridLines
        '
        resources.ApplyResources(Me.uiHideGridLines, "uiHideGridLines")
        Me.uiHideGridLines.Id = 21
        Me.uiHideGridLines.Name = "uiHideGridLines"
        '
        'uiSetBackgroundColor
        '
        resources.ApplyResources(Me.uiSetBackgroundColor, "uiSetBackgroundColor")
        Me.uiSetBackgroundColor.Id = 20
        Me.uiSetBackgroundColor.Name = "uiSetBackgroundColor"
        '
        'uiSetFreqScale
        '
        resources.ApplyResources(Me.uiSetFreqScale, "uiSetFreqScale")
        Me.uiSetFreqScale.Id = 23
        Me.uiSetFreqScale.Name = "uiSetFreqScale"
        '
        'uiSetGainScale
        '
        resources.ApplyResources(Me.uiSetGainScale, "uiSetGainScale")
        Me.uiSetGainScale.Id = 24
        Me.uiSetGainScale.Name = "uiSetGainScale"
        '
        'uiSetPhaseScale
        '
        resources.ApplyResources(Me.uiSetPhaseScale, "uiSetPhaseScale")
        Me.uiSetPhaseScale.Id = 25
        Me.uiSetPhaseScale.Name = "uiSetPhaseScale"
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
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerRight, Me.hideContainerLeft})
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane"})
        '
        'hideContainerRight
        '
        Me.hideContainerRight.BackColor = System.Drawing.SystemColors.Control
        Me.hideContainerRight.Controls.Add(Me.uiPhaseCompensationPanel)
        resources.ApplyResources(Me.hideContainerRight, "hideContainerRight")
        Me.hideContainerRight.Name = "hideContainerRight"
        '
        'uiPhaseCompensationPanel
        '
        Me.uiPhaseCompensationPanel.Controls.Add(Me.DockPanel1_Container)
        Me.uiPhaseCompensationPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.uiPhaseCompensationPanel.ID = New System.Guid("3a8b07d2-c1d7-4bbe-8576-4836be253e83")
        resources.ApplyResources(Me.uiPhaseCompensationPanel, "uiPhaseCompensationPanel")
        Me.uiPhaseCompensationPanel.Name = "uiPhaseCompensationPanel"
        Me.uiPhaseCompensationPanel.Options.AllowDockAsTabbedDocument = False
        Me.uiPhaseCompensationPanel.Options.AllowDockBottom = False
        Me.uiPhaseCompensationPanel.Options.AllowDockFill = False
        Me.uiPhaseCompensationPanel.Options.AllowDockLeft = False
        Me.uiPhaseCompensationPanel.Options.AllowDockTop = False
        Me.uiPhaseCompensationPanel.Options.AllowFloating = False
        Me.uiPhaseCompensationPanel.Options.FloatOnDblClick = False
        Me.uiPhaseCompensationPanel.Options.ShowCloseButton = False
        Me.uiPhaseCompensationPanel.Options.ShowMaximizeButton = False
        Me.uiPhaseCompensationPanel.OriginalSize = New System.Drawing.Size(271, 200)
        Me.uiPhaseCompensationPanel.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.uiPhaseCompensationPanel.SavedIndex = 0
        Me.uiPhaseCompensationPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.XtraScrollableControl1)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.uiPhaseCompensationControl)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.TabStop = False
        '
        'uiPhaseCompensationControl
        '
        resources.ApplyResources(Me.uiPhaseCompensationControl, "uiPhaseCompensationControl")
        Me.uiPhaseCompensationControl.Name = "uiPhaseCompensationControl"
        '
        'hideContainerLeft
        '
        Me.hideContainerLeft.BackColor = System.Drawing.SystemColors.Control
        Me.hideContainerLeft.Controls.Add(Me.uiWhiteNoisePanel)
        resources.ApplyResources(Me.hideContainerLeft, "hideContainerLeft")
        Me.hideContainerLeft.Name = "hideContainerLeft"
        '
        'uiWhiteNoisePanel
        '
        resources.ApplyResources(Me.uiWhiteNoisePanel, "uiWhiteNoisePanel")
        Me.uiWhiteNoisePanel.Controls.Add(Me.ControlContainer1)
        Me.uiWhiteNoisePanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiWhiteNoisePanel.FloatSize = New System.Drawing.Size(210, 625)
        Me.uiWhiteNoisePanel.ID = New System.Guid("4674021f-c755-41ca-b82b-ee3ae34b95e7")
        Me.uiWhiteNoisePanel.Name = "uiWhiteNoisePanel"
        Me.uiWhiteNoisePanel.Options.AllowDockBottom = False
        Me.uiWhiteNoisePanel.Options.AllowDockFill = False
        Me.uiWhiteNoisePanel.Options.AllowDockTop = False
        Me.uiWhiteNoisePanel.Options.ShowCloseButton = False
        Me.uiWhiteNoisePanel.Options.ShowMaximizeButton = False
        Me.uiWhiteNoisePanel.OriginalSize = New System.Drawing.Size(235, 200)
        Me.uiWhiteNoisePanel.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiWhiteNoisePanel.SavedIndex = 0
        Me.uiWhiteNoisePanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.XtraScrollableControl2)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.uiWhiteNoiseOptions)
        resources.ApplyResources(Me.XtraScrollableControl2, "XtraScrollableControl2")
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        Me.XtraScrollableControl2.TabStop = False
        '
        'uiWhiteNoiseOptions
        '
        resources.ApplyResources(Me.uiWhiteNoiseOptions, "uiWhiteNoiseOptions")
        Me.uiWhiteNoiseOptions.Name = "uiWhiteNoiseOptions"
        '
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "SaveFile.png")
        Me.MenuImageList.Images.SetKeyName(1, "folder-close.png")
        Me.MenuImageList.Images.SetKeyName(2, "save-as-icon.png")
        '
        'uiHideZeroLines
        '
        resources.ApplyResources(Me.uiHideZeroLines, "uiHideZeroLines")
        Me.uiHideZeroLines.Id = 22
        Me.uiHideZeroLines.Name = "uiHideZeroLines"
        '
        'uiNormalizePhaseAngles
        '
        resources.ApplyResources(Me.uiNormalizePhaseAngles, "uiNormalizePhaseAngles")
        Me.uiNormalizePhaseAngles.Id = 26
        Me.uiNormalizePhaseAngles.Name = "uiNormalizePhaseAngles"
        '
        'SSEView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiSSEControl)
        Me.Controls.Add(Me.hideContainerLeft)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "SSEView"
        Me.ShowIcon = False
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.uiPhaseCompensationPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.hideContainerLeft.ResumeLayout(False)
        Me.uiWhiteNoisePanel.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        Me.XtraScrollableControl2.ResumeLayout(False)
        Me.XtraScrollableControl2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents uiFileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiViewMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiOptionsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiFileSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewChannelProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRefreshData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiCursorsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiDataLinesMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiGridMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiSnapToPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiDisplayPoints As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiShowPointValues As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeNone As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeStep As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeInterpolated As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiLineTypeSmooth As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSetBackgroundColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiHideGridLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiHideZeroLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiSetFreqScale As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetGainScale As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiSetPhaseScale As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MenuImageList As ImageList
    Private WithEvents uiSSEControl As SSEControl
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents uiPhaseCompensationPanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents uiPhaseCompensationControl As PhaseCompensationControl
    Friend WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents uiWhiteNoisePanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents uiWhiteNoiseOptions As WhiteNoiseAnalysisOptionControl
    Friend WithEvents hideContainerLeft As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents uiNormalizePhaseAngles As DevExpress.XtraBars.BarCheckItem
End Class
