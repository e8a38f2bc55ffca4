<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainlineExecutionView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainlineExecutionView))
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.uiEdit = New DevExpress.XtraBars.BarSubItem()
        Me.uiEditFind = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiView = New DevExpress.XtraBars.BarSubItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem2 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem3 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiOptionsPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.uiReferenceGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkViewFile = New System.Windows.Forms.CheckBox()
        Me.chkViewFlash = New System.Windows.Forms.CheckBox()
        Me.chkViewRam = New System.Windows.Forms.CheckBox()
        Me.uiDataGrid = New DevExpress.XtraGrid.GridControl()
        Me.cmMainlineContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHelpOnBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBlockProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindInWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDiagramFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDiagramRAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDiagramFlash = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiOptionsPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.uiReferenceGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmMainlineContextMenu.SuspendLayout()
        CType(Me.uiGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.uiOptionsPanel})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.Rib" & _
        "bonControl"})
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiView, Me.BarCheckItem1, Me.BarCheckItem2, Me.BarCheckItem3, Me.BarButtonItem1, Me.uiEdit, Me.BarSubItem1, Me.uiEditFind})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 9
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEdit)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.RotateWhenVertical = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'uiEdit
        '
        resources.ApplyResources(Me.uiEdit, "uiEdit")
        Me.uiEdit.Id = 6
        Me.uiEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiEditFind)})
        Me.uiEdit.Name = "uiEdit"
        '
        'uiEditFind
        '
        resources.ApplyResources(Me.uiEditFind, "uiEditFind")
        Me.uiEditFind.Id = 8
        Me.uiEditFind.Name = "uiEditFind"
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
        'uiView
        '
        resources.ApplyResources(Me.uiView, "uiView")
        Me.uiView.Id = 0
        Me.uiView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1)})
        Me.uiView.Name = "uiView"
        '
        'BarCheckItem1
        '
        resources.ApplyResources(Me.BarCheckItem1, "BarCheckItem1")
        Me.BarCheckItem1.Id = 1
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarCheckItem2
        '
        resources.ApplyResources(Me.BarCheckItem2, "BarCheckItem2")
        Me.BarCheckItem2.Id = 2
        Me.BarCheckItem2.Name = "BarCheckItem2"
        '
        'BarCheckItem3
        '
        resources.ApplyResources(Me.BarCheckItem3, "BarCheckItem3")
        Me.BarCheckItem3.Id = 3
        Me.BarCheckItem3.Name = "BarCheckItem3"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 4
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 7
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'uiOptionsPanel
        '
        Me.uiOptionsPanel.Controls.Add(Me.DockPanel1_Container)
        Me.uiOptionsPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiOptionsPanel.ID = New System.Guid("2606ace1-3417-4cf3-81d0-c56c71fc21cc")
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
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl1)
        Me.XtraScrollableControl1.Controls.Add(Me.uiReferenceGroup)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = CType(resources.GetObject("LabelControl1.Appearance.ForeColor"), System.Drawing.Color)
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'uiReferenceGroup
        '
        resources.ApplyResources(Me.uiReferenceGroup, "uiReferenceGroup")
        Me.uiReferenceGroup.MenuManager = Me.BarManager1
        Me.uiReferenceGroup.Name = "uiReferenceGroup"
        Me.uiReferenceGroup.Properties.Appearance.BackColor = CType(resources.GetObject("uiReferenceGroup.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiReferenceGroup.Properties.Appearance.Options.UseBackColor = True
        Me.uiReferenceGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiReferenceGroup.Properties.Items"), Object), resources.GetString("uiReferenceGroup.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiReferenceGroup.Properties.Items2"), Object), resources.GetString("uiReferenceGroup.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiReferenceGroup.Properties.Items4"), Object), resources.GetString("uiReferenceGroup.Properties.Items5"))})
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkViewFile)
        Me.GroupBox1.Controls.Add(Me.chkViewFlash)
        Me.GroupBox1.Controls.Add(Me.chkViewRam)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkViewFile
        '
        resources.ApplyResources(Me.chkViewFile, "chkViewFile")
        Me.chkViewFile.Checked = True
        Me.chkViewFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViewFile.Name = "chkViewFile"
        Me.chkViewFile.UseVisualStyleBackColor = True
        '
        'chkViewFlash
        '
        resources.ApplyResources(Me.chkViewFlash, "chkViewFlash")
        Me.chkViewFlash.Checked = True
        Me.chkViewFlash.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViewFlash.Name = "chkViewFlash"
        Me.chkViewFlash.UseVisualStyleBackColor = True
        '
        'chkViewRam
        '
        resources.ApplyResources(Me.chkViewRam, "chkViewRam")
        Me.chkViewRam.Checked = True
        Me.chkViewRam.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViewRam.Name = "chkViewRam"
        Me.chkViewRam.UseVisualStyleBackColor = True
        '
        'uiDataGrid
        '
        Me.uiDataGrid.ContextMenuStrip = Me.cmMainlineContextMenu
        resources.ApplyResources(Me.uiDataGrid, "uiDataGrid")
        Me.uiDataGrid.MainView = Me.uiGridView
        Me.uiDataGrid.Name = "uiDataGrid"
        Me.uiDataGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGridView, Me.GridView2})
        '
        'cmMainlineContextMenu
        '
        Me.cmMainlineContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpOnBlock, Me.mnuBlockProperties, Me.mnuFindInWindow})
        Me.cmMainlineContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.cmMainlineContextMenu, "cmMainlineContextMenu")
        '
        'mnuHelpOnBlock
        '
        Me.mnuHelpOnBlock.Name = "mnuHelpOnBlock"
        resources.ApplyResources(Me.mnuHelpOnBlock, "mnuHelpOnBlock")
        '
        'mnuBlockProperties
        '
        Me.mnuBlockProperties.Name = "mnuBlockProperties"
        resources.ApplyResources(Me.mnuBlockProperties, "mnuBlockProperties")
        '
        'mnuFindInWindow
        '
        Me.mnuFindInWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAppConfiguration, Me.mnuDiagramFile, Me.mnuDiagramRAM, Me.mnuDiagramFlash})
        Me.mnuFindInWindow.Name = "mnuFindInWindow"
        resources.ApplyResources(Me.mnuFindInWindow, "mnuFindInWindow")
        '
        'mnuAppConfiguration
        '
        Me.mnuAppConfiguration.Name = "mnuAppConfiguration"
        resources.ApplyResources(Me.mnuAppConfiguration, "mnuAppConfiguration")
        Me.mnuAppConfiguration.Tag = "AppConfigController"
        '
        'mnuDiagramFile
        '
        Me.mnuDiagramFile.Name = "mnuDiagramFile"
        resources.ApplyResources(Me.mnuDiagramFile, "mnuDiagramFile")
        Me.mnuDiagramFile.Tag = "DiagramViewController;File"
        '
        'mnuDiagramRAM
        '
        Me.mnuDiagramRAM.Name = "mnuDiagramRAM"
        resources.ApplyResources(Me.mnuDiagramRAM, "mnuDiagramRAM")
        Me.mnuDiagramRAM.Tag = "DiagramViewController;RAM"
        '
        'mnuDiagramFlash
        '
        Me.mnuDiagramFlash.Name = "mnuDiagramFlash"
        resources.ApplyResources(Me.mnuDiagramFlash, "mnuDiagramFlash")
        Me.mnuDiagramFlash.Tag = "DiagramViewController;Flsh"
        '
        'uiGridView
        '
        Me.uiGridView.GridControl = Me.uiDataGrid
        Me.uiGridView.Name = "uiGridView"
        Me.uiGridView.OptionsBehavior.Editable = False
        Me.uiGridView.OptionsCustomization.AllowColumnMoving = False
        Me.uiGridView.OptionsCustomization.AllowFilter = False
        Me.uiGridView.OptionsCustomization.AllowGroup = False
        Me.uiGridView.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiGridView.OptionsCustomization.AllowSort = False
        Me.uiGridView.OptionsMenu.EnableColumnMenu = False
        Me.uiGridView.OptionsMenu.EnableFooterMenu = False
        Me.uiGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiGridView.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiGridView.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiGridView.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiGridView.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiGridView.OptionsView.ColumnAutoWidth = False
        Me.uiGridView.OptionsView.ShowGroupPanel = False
        Me.uiGridView.OptionsView.ShowIndicator = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.uiDataGrid
        Me.GridView2.Name = "GridView2"
        '
        'MainlineExecutionView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiDataGrid)
        Me.Controls.Add(Me.uiOptionsPanel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "MainlineExecutionView"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiOptionsPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        CType(Me.uiReferenceGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmMainlineContextMenu.ResumeLayout(False)
        CType(Me.uiGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents uiOptionsPanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents uiDataGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents uiGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkViewFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewFlash As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewRam As System.Windows.Forms.CheckBox
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents uiView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem3 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents uiEdit As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiEditFind As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents uiReferenceGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmMainlineContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHelpOnBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBlockProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiagramFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiagramRAM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiagramFlash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppConfiguration As System.Windows.Forms.ToolStripMenuItem

End Class
