Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaseCapabilityCurveView
    Inherits BaseSettingsView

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

    'The Windows Form Designer requires the following procedure
    'It can be modified in the Windows Form Designer.
    'Do not modify it in the code editor.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaseCapabilityCurveView))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.uiZedGraphControl = New ZedGraph.ZedGraphControl()
        Me.uiSG0GridControl = New DevExpress.XtraGrid.GridControl()
        Me.uiSG0View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPoint = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRealSG0 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colReactiveSG0 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiFileRamFlashControl = New FileRamFlashUC()
        Me.uiSG1GridControl = New DevExpress.XtraGrid.GridControl()
        Me.uiSG1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPointsSG1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRealSG1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colReactiveSG1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiShowSettingsGroup0 = New System.Windows.Forms.CheckBox()
        Me.uiShowSettingsGroup1 = New System.Windows.Forms.CheckBox()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiGroup0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActiveSG0 = New BaslerLEDAndLabel()
        Me.uiActiveSG1 = New BaslerLEDAndLabel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGroup1 = New System.Windows.Forms.GroupBox()
        CType(Me.uiSG0GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSG0View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSG1GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSG1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiGroup0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiGroup1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiZedGraphControl
        '
        Me.uiZedGraphControl.IsEnableVPan = False
        resources.ApplyResources(Me.uiZedGraphControl, "uiZedGraphControl")
        Me.uiZedGraphControl.Name = "uiZedGraphControl"
        Me.uiZedGraphControl.ScrollGrace = 0.0R
        Me.uiZedGraphControl.ScrollMaxX = 0.0R
        Me.uiZedGraphControl.ScrollMaxY = 0.0R
        Me.uiZedGraphControl.ScrollMaxY2 = 0.0R
        Me.uiZedGraphControl.ScrollMinX = 0.0R
        Me.uiZedGraphControl.ScrollMinY = 0.0R
        Me.uiZedGraphControl.ScrollMinY2 = 0.0R
        '
        'uiSG0GridControl
        '
        GridLevelNode1.RelationName = "Level1"
        Me.uiSG0GridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        resources.ApplyResources(Me.uiSG0GridControl, "uiSG0GridControl")
        Me.uiSG0GridControl.MainView = Me.uiSG0View
        Me.uiSG0GridControl.Name = "uiSG0GridControl"
        Me.uiSG0GridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        Me.uiSG0GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiSG0View})
        '
        'uiSG0View
        '
        Me.uiSG0View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPoint, Me.colRealSG0, Me.colReactiveSG0})
        Me.uiSG0View.GridControl = Me.uiSG0GridControl
        Me.uiSG0View.Name = "uiSG0View"
        Me.uiSG0View.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSG0View.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSG0View.OptionsCustomization.AllowColumnMoving = False
        Me.uiSG0View.OptionsCustomization.AllowFilter = False
        Me.uiSG0View.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiSG0View.OptionsCustomization.AllowRowSizing = True
        Me.uiSG0View.OptionsCustomization.AllowSort = False
        Me.uiSG0View.OptionsMenu.EnableColumnMenu = False
        Me.uiSG0View.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiSG0View.OptionsView.RowAutoHeight = True
        Me.uiSG0View.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.uiSG0View.OptionsView.ShowGroupPanel = False
        Me.uiSG0View.OptionsView.ShowIndicator = False
        '
        'colPoint
        '
        resources.ApplyResources(Me.colPoint, "colPoint")
        Me.colPoint.FieldName = "Point"
        Me.colPoint.Name = "colPoint"
        Me.colPoint.OptionsColumn.AllowEdit = False
        '
        'colRealSG0
        '
        Me.colRealSG0.AppearanceHeader.Options.UseTextOptions = True
        Me.colRealSG0.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.colRealSG0, "colRealSG0")
        Me.colRealSG0.ColumnEdit = Me.RepositoryItemTextEdit1
        Me.colRealSG0.FieldName = "Real"
        Me.colRealSG0.Name = "colRealSG0"
        '
        'RepositoryItemTextEdit1
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        Me.RepositoryItemTextEdit1.Mask.EditMask = resources.GetString("RepositoryItemTextEdit1.Mask.EditMask")
        Me.RepositoryItemTextEdit1.Mask.MaskType = CType(resources.GetObject("RepositoryItemTextEdit1.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.RepositoryItemTextEdit1.Mask.ShowPlaceHolders = CType(resources.GetObject("RepositoryItemTextEdit1.Mask.ShowPlaceHolders"), Boolean)
        Me.RepositoryItemTextEdit1.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("RepositoryItemTextEdit1.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'colReactiveSG0
        '
        Me.colReactiveSG0.AppearanceHeader.Options.UseTextOptions = True
        Me.colReactiveSG0.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.colReactiveSG0, "colReactiveSG0")
        Me.colReactiveSG0.ColumnEdit = Me.RepositoryItemTextEdit1
        Me.colReactiveSG0.FieldName = "Reactive"
        Me.colReactiveSG0.Name = "colReactiveSG0"
        '
        'uiFileRamFlashControl
        '
        resources.ApplyResources(Me.uiFileRamFlashControl, "uiFileRamFlashControl")
        Me.uiFileRamFlashControl.Name = "uiFileRamFlashControl"
        Me.uiFileRamFlashControl.Orientation = FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'uiSG1GridControl
        '
        GridLevelNode2.RelationName = "Level1"
        Me.uiSG1GridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode2})
        resources.ApplyResources(Me.uiSG1GridControl, "uiSG1GridControl")
        Me.uiSG1GridControl.MainView = Me.uiSG1View
        Me.uiSG1GridControl.Name = "uiSG1GridControl"
        Me.uiSG1GridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit2})
        Me.uiSG1GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiSG1View})
        '
        'uiSG1View
        '
        Me.uiSG1View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPointsSG1, Me.colRealSG1, Me.colReactiveSG1})
        Me.uiSG1View.GridControl = Me.uiSG1GridControl
        Me.uiSG1View.Name = "uiSG1View"
        Me.uiSG1View.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSG1View.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSG1View.OptionsCustomization.AllowColumnMoving = False
        Me.uiSG1View.OptionsCustomization.AllowFilter = False
        Me.uiSG1View.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiSG1View.OptionsCustomization.AllowRowSizing = True
        Me.uiSG1View.OptionsCustomization.AllowSort = False
        Me.uiSG1View.OptionsMenu.EnableColumnMenu = False
        Me.uiSG1View.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiSG1View.OptionsView.RowAutoHeight = True
        Me.uiSG1View.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.uiSG1View.OptionsView.ShowGroupPanel = False
        Me.uiSG1View.OptionsView.ShowIndicator = False
        '
        'colPointsSG1
        '
        resources.ApplyResources(Me.colPointsSG1, "colPointsSG1")
        Me.colPointsSG1.FieldName = "Point"
        Me.colPointsSG1.Name = "colPointsSG1"
        Me.colPointsSG1.OptionsColumn.AllowEdit = False
        '
        'colRealSG1
        '
        resources.ApplyResources(Me.colRealSG1, "colRealSG1")
        Me.colRealSG1.ColumnEdit = Me.RepositoryItemTextEdit2
        Me.colRealSG1.FieldName = "Real"
        Me.colRealSG1.Name = "colRealSG1"
        '
        'RepositoryItemTextEdit2
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit2, "RepositoryItemTextEdit2")
        Me.RepositoryItemTextEdit2.Mask.EditMask = resources.GetString("RepositoryItemTextEdit2.Mask.EditMask")
        Me.RepositoryItemTextEdit2.Mask.MaskType = CType(resources.GetObject("RepositoryItemTextEdit2.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.RepositoryItemTextEdit2.Mask.ShowPlaceHolders = CType(resources.GetObject("RepositoryItemTextEdit2.Mask.ShowPlaceHolders"), Boolean)
        Me.RepositoryItemTextEdit2.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("RepositoryItemTextEdit2.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'colReactiveSG1
        '
        resources.ApplyResources(Me.colReactiveSG1, "colReactiveSG1")
        Me.colReactiveSG1.ColumnEdit = Me.RepositoryItemTextEdit2
        Me.colReactiveSG1.FieldName = "Reactive"
        Me.colReactiveSG1.Name = "colReactiveSG1"
        '
        'uiShowSettingsGroup0
        '
        resources.ApplyResources(Me.uiShowSettingsGroup0, "uiShowSettingsGroup0")
        Me.uiShowSettingsGroup0.Checked = True
        Me.uiShowSettingsGroup0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowSettingsGroup0.Name = "uiShowSettingsGroup0"
        Me.uiShowSettingsGroup0.UseVisualStyleBackColor = True
        '
        'uiShowSettingsGroup1
        '
        resources.ApplyResources(Me.uiShowSettingsGroup1, "uiShowSettingsGroup1")
        Me.uiShowSettingsGroup1.Checked = True
        Me.uiShowSettingsGroup1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowSettingsGroup1.Name = "uiShowSettingsGroup1"
        Me.uiShowSettingsGroup1.UseVisualStyleBackColor = True
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiGroup0
        '
        resources.ApplyResources(Me.uiGroup0, "uiGroup0")
        Me.uiGroup0.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiGroup0.Name = "uiGroup0"
        Me.uiGroup0.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiActiveSG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiShowSettingsGroup0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSG0GridControl)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiActiveSG0
        '
        Me.uiActiveSG0.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiActiveSG0, "uiActiveSG0")
        Me.uiActiveSG0.Name = "uiActiveSG0"
        '
        'uiActiveSG1
        '
        Me.uiActiveSG1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiActiveSG1, "uiActiveSG1")
        Me.uiActiveSG1.Name = "uiActiveSG1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiActiveSG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowSettingsGroup1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiSG1GridControl)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiGroup1
        '
        resources.ApplyResources(Me.uiGroup1, "uiGroup1")
        Me.uiGroup1.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiGroup1.Name = "uiGroup1"
        Me.uiGroup1.TabStop = False
        '
        'BaseCapabilityCurveView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGroup1)
        Me.Controls.Add(Me.uiGroup0)
        Me.Controls.Add(Me.uiHelp)
        Me.Controls.Add(Me.uiFileRamFlashControl)
        Me.Controls.Add(Me.uiZedGraphControl)
        Me.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document
        Me.Name = "BaseCapabilityCurveView"
        CType(Me.uiSG0GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiSG0View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiSG1GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiSG1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiGroup0.ResumeLayout(False)
        Me.uiGroup0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiGroup1.ResumeLayout(False)
        Me.uiGroup1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents uiSG0GridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents uiFileRamFlashControl As FileRamFlashUC
    Private WithEvents uiZedGraphControl As ZedGraph.ZedGraphControl
    Private WithEvents uiSG1GridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents uiShowSettingsGroup0 As System.Windows.Forms.CheckBox
    Private WithEvents uiShowSettingsGroup1 As System.Windows.Forms.CheckBox
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiGroup0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiActiveSG0 As BaslerLEDAndLabel
    Private WithEvents uiActiveSG1 As BaslerLEDAndLabel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiGroup1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiSG0View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPoint As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRealSG0 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReactiveSG0 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents uiSG1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPointsSG1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRealSG1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReactiveSG1 As DevExpress.XtraGrid.Columns.GridColumn
End Class
