<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonitorView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonitorView))
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerLeft = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.uiOptionsPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiToolbox = New DevExpress.XtraTab.XtraTabControl()
        Me.uiOptionsTab = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiEnableRefresh = New System.Windows.Forms.CheckBox()
        Me.uiRefreshInterval = New DevExpress.XtraEditors.TextEdit()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAddressColumn = New System.Windows.Forms.CheckBox()
        Me.uiExportTab = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl4 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.uiViewData = New System.Windows.Forms.Button()
        Me.uiEnableExport = New System.Windows.Forms.CheckBox()
        Me.uiFileNameGroup = New System.Windows.Forms.GroupBox()
        Me.uiFileName = New DevExpress.XtraEditors.ButtonEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiMaxFileSize = New DevExpress.XtraEditors.TextEdit()
        Me.uiExportState = New System.Windows.Forms.Label()
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.uiSettingsDock = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.uiMonitorControl = New Basler.BESTCOMSPro.ScreenLibrary.MonitorControl()
        Me.uiDataGrid = New System.Windows.Forms.DataGridView()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerLeft.SuspendLayout()
        Me.uiOptionsPanel.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.uiToolbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiToolbox.SuspendLayout()
        Me.uiOptionsTab.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uiRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.uiExportTab.SuspendLayout()
        Me.XtraScrollableControl4.SuspendLayout()
        Me.uiFileNameGroup.SuspendLayout()
        CType(Me.uiFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiMaxFileSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.uiSettingsDock.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerLeft, Me.hideContainerRight})
        Me.DockManager1.AutoHideSpeed = 5
        Me.DockManager1.DockModeVS2005FadeSpeed = 1500
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerLeft
        '
        Me.hideContainerLeft.BackColor = System.Drawing.SystemColors.Control
        Me.hideContainerLeft.Controls.Add(Me.uiOptionsPanel)
        resources.ApplyResources(Me.hideContainerLeft, "hideContainerLeft")
        Me.hideContainerLeft.Name = "hideContainerLeft"
        '
        'uiOptionsPanel
        '
        Me.uiOptionsPanel.Appearance.BackColor = CType(resources.GetObject("uiOptionsPanel.Appearance.BackColor"), System.Drawing.Color)
        Me.uiOptionsPanel.Appearance.Options.UseBackColor = True
        Me.uiOptionsPanel.Controls.Add(Me.ControlContainer1)
        Me.uiOptionsPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiOptionsPanel.ID = New System.Guid("038b984b-3d9d-4fed-92ef-8fae1f7afa30")
        resources.ApplyResources(Me.uiOptionsPanel, "uiOptionsPanel")
        Me.uiOptionsPanel.Name = "uiOptionsPanel"
        Me.uiOptionsPanel.Options.AllowDockBottom = False
        Me.uiOptionsPanel.Options.AllowDockFill = False
        Me.uiOptionsPanel.Options.AllowDockRight = False
        Me.uiOptionsPanel.Options.AllowDockTop = False
        Me.uiOptionsPanel.Options.AllowFloating = False
        Me.uiOptionsPanel.Options.FloatOnDblClick = False
        Me.uiOptionsPanel.Options.ShowCloseButton = False
        Me.uiOptionsPanel.Options.ShowMaximizeButton = False
        Me.uiOptionsPanel.OriginalSize = New System.Drawing.Size(223, 200)
        Me.uiOptionsPanel.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiOptionsPanel.SavedIndex = 0
        Me.uiOptionsPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.uiToolbox)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'uiToolbox
        '
        Me.uiToolbox.Appearance.BackColor = CType(resources.GetObject("uiToolbox.Appearance.BackColor"), System.Drawing.Color)
        Me.uiToolbox.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.uiToolbox, "uiToolbox")
        Me.uiToolbox.Name = "uiToolbox"
        Me.uiToolbox.SelectedTabPage = Me.uiOptionsTab
        Me.uiToolbox.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.uiOptionsTab, Me.uiExportTab})
        '
        'uiOptionsTab
        '
        Me.uiOptionsTab.Controls.Add(Me.XtraScrollableControl1)
        Me.uiOptionsTab.Name = "uiOptionsTab"
        resources.ApplyResources(Me.uiOptionsTab, "uiOptionsTab")
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox2)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.uiEnableRefresh)
        Me.GroupBox2.Controls.Add(Me.uiRefreshInterval)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiEnableRefresh
        '
        resources.ApplyResources(Me.uiEnableRefresh, "uiEnableRefresh")
        Me.uiEnableRefresh.Name = "uiEnableRefresh"
        Me.uiEnableRefresh.UseVisualStyleBackColor = True
        '
        'uiRefreshInterval
        '
        resources.ApplyResources(Me.uiRefreshInterval, "uiRefreshInterval")
        Me.uiRefreshInterval.Name = "uiRefreshInterval"
        Me.uiRefreshInterval.Properties.Mask.EditMask = resources.GetString("uiRefreshInterval.Properties.Mask.EditMask")
        Me.uiRefreshInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiRefreshInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRefreshInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRefreshInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkAddressColumn)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkAddressColumn
        '
        resources.ApplyResources(Me.chkAddressColumn, "chkAddressColumn")
        Me.chkAddressColumn.Name = "chkAddressColumn"
        Me.chkAddressColumn.UseVisualStyleBackColor = True
        '
        'uiExportTab
        '
        Me.uiExportTab.Controls.Add(Me.XtraScrollableControl4)
        Me.uiExportTab.Name = "uiExportTab"
        resources.ApplyResources(Me.uiExportTab, "uiExportTab")
        '
        'XtraScrollableControl4
        '
        Me.XtraScrollableControl4.Controls.Add(Me.uiViewData)
        Me.XtraScrollableControl4.Controls.Add(Me.uiEnableExport)
        Me.XtraScrollableControl4.Controls.Add(Me.uiFileNameGroup)
        Me.XtraScrollableControl4.Controls.Add(Me.uiExportState)
        resources.ApplyResources(Me.XtraScrollableControl4, "XtraScrollableControl4")
        Me.XtraScrollableControl4.Name = "XtraScrollableControl4"
        '
        'uiViewData
        '
        resources.ApplyResources(Me.uiViewData, "uiViewData")
        Me.uiViewData.Name = "uiViewData"
        Me.uiViewData.UseVisualStyleBackColor = True
        '
        'uiEnableExport
        '
        resources.ApplyResources(Me.uiEnableExport, "uiEnableExport")
        Me.uiEnableExport.Name = "uiEnableExport"
        Me.uiEnableExport.UseVisualStyleBackColor = True
        '
        'uiFileNameGroup
        '
        Me.uiFileNameGroup.Controls.Add(Me.uiFileName)
        Me.uiFileNameGroup.Controls.Add(Me.Label1)
        Me.uiFileNameGroup.Controls.Add(Me.Label2)
        Me.uiFileNameGroup.Controls.Add(Me.uiMaxFileSize)
        resources.ApplyResources(Me.uiFileNameGroup, "uiFileNameGroup")
        Me.uiFileNameGroup.Name = "uiFileNameGroup"
        Me.uiFileNameGroup.TabStop = False
        '
        'uiFileName
        '
        resources.ApplyResources(Me.uiFileName, "uiFileName")
        Me.uiFileName.MenuManager = Me.BarManager1
        Me.uiFileName.Name = "uiFileName"
        Me.uiFileName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiFileName.Properties.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowItemAnimatedHighlighting = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1})
        Me.BarManager1.MaxItemId = 2
        Me.BarManager1.StatusBar = Me.Bar3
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
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 1
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiMaxFileSize
        '
        resources.ApplyResources(Me.uiMaxFileSize, "uiMaxFileSize")
        Me.uiMaxFileSize.MenuManager = Me.BarManager1
        Me.uiMaxFileSize.Name = "uiMaxFileSize"
        Me.uiMaxFileSize.Properties.Mask.EditMask = resources.GetString("uiMaxFileSize.Properties.Mask.EditMask")
        Me.uiMaxFileSize.Properties.Mask.MaskType = CType(resources.GetObject("uiMaxFileSize.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiMaxFileSize.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiMaxFileSize.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiExportState
        '
        resources.ApplyResources(Me.uiExportState, "uiExportState")
        Me.uiExportState.Name = "uiExportState"
        '
        'hideContainerRight
        '
        Me.hideContainerRight.BackColor = System.Drawing.SystemColors.Control
        Me.hideContainerRight.Controls.Add(Me.uiSettingsDock)
        resources.ApplyResources(Me.hideContainerRight, "hideContainerRight")
        Me.hideContainerRight.Name = "hideContainerRight"
        '
        'uiSettingsDock
        '
        Me.uiSettingsDock.Appearance.BackColor = CType(resources.GetObject("uiSettingsDock.Appearance.BackColor"), System.Drawing.Color)
        Me.uiSettingsDock.Appearance.Options.UseBackColor = True
        Me.uiSettingsDock.Controls.Add(Me.DockPanel1_Container)
        Me.uiSettingsDock.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.uiSettingsDock.ID = New System.Guid("ce9df395-6c18-4723-8844-ef06155fec70")
        resources.ApplyResources(Me.uiSettingsDock, "uiSettingsDock")
        Me.uiSettingsDock.Name = "uiSettingsDock"
        Me.uiSettingsDock.Options.AllowDockBottom = False
        Me.uiSettingsDock.Options.AllowDockFill = False
        Me.uiSettingsDock.Options.AllowDockLeft = False
        Me.uiSettingsDock.Options.AllowDockTop = False
        Me.uiSettingsDock.Options.AllowFloating = False
        Me.uiSettingsDock.Options.FloatOnDblClick = False
        Me.uiSettingsDock.Options.ShowCloseButton = False
        Me.uiSettingsDock.Options.ShowMaximizeButton = False
        Me.uiSettingsDock.OriginalSize = New System.Drawing.Size(735, 200)
        Me.uiSettingsDock.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.uiSettingsDock.SavedIndex = 0
        Me.uiSettingsDock.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.XtraScrollableControl2)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Appearance.BackColor = CType(resources.GetObject("XtraScrollableControl2.Appearance.BackColor"), System.Drawing.Color)
        Me.XtraScrollableControl2.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl2.Controls.Add(Me.uiMonitorControl)
        resources.ApplyResources(Me.XtraScrollableControl2, "XtraScrollableControl2")
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        '
        'uiMonitorControl
        '
        resources.ApplyResources(Me.uiMonitorControl, "uiMonitorControl")
        Me.uiMonitorControl.Name = "uiMonitorControl"
        '
        'uiDataGrid
        '
        Me.uiDataGrid.AllowUserToAddRows = False
        Me.uiDataGrid.AllowUserToDeleteRows = False
        Me.uiDataGrid.AllowUserToResizeRows = False
        Me.uiDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.uiDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.uiDataGrid, "uiDataGrid")
        Me.uiDataGrid.MultiSelect = False
        Me.uiDataGrid.Name = "uiDataGrid"
        Me.uiDataGrid.ReadOnly = True
        Me.uiDataGrid.RowHeadersVisible = False
        '
        'MonitorView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiDataGrid)
        Me.Controls.Add(Me.hideContainerLeft)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "MonitorView"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerLeft.ResumeLayout(False)
        Me.uiOptionsPanel.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.uiToolbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiToolbox.ResumeLayout(False)
        Me.uiOptionsTab.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uiRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uiExportTab.ResumeLayout(False)
        Me.XtraScrollableControl4.ResumeLayout(False)
        Me.XtraScrollableControl4.PerformLayout()
        Me.uiFileNameGroup.ResumeLayout(False)
        Me.uiFileNameGroup.PerformLayout()
        CType(Me.uiFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiMaxFileSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.uiSettingsDock.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.XtraScrollableControl2.ResumeLayout(False)
        Me.XtraScrollableControl2.PerformLayout()
        CType(Me.uiDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents uiSettingsDock As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents uiDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents uiOptionsPanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents chkAddressColumn As System.Windows.Forms.CheckBox
    Friend WithEvents uiMaxFileSize As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiFileName As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents uiFileNameGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiExportState As System.Windows.Forms.Label
    Friend WithEvents uiEnableExport As System.Windows.Forms.CheckBox
    Friend WithEvents uiViewData As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiEnableRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents uiRefreshInterval As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiToolbox As DevExpress.XtraTab.XtraTabControl
    Private WithEvents uiOptionsTab As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents uiExportTab As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraScrollableControl4 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents hideContainerLeft As DevExpress.XtraBars.Docking.AutoHideContainer
    Private WithEvents uiMonitorControl As MonitorControl
    Friend WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
End Class
