<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttentionsView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttentionsView))
        Me.uiData = New DevExpress.XtraGrid.GridControl()
        Me.uiGrid = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.grdBlockBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.grdBlock = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.grdTimeBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.grdTime = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.grdViewBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.grdViewAction = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiViewHyperLink = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.grdSaveBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.grdSaveAction = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiSaveHyperLink = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.grdCancelAction = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiEmptyRepositoryItem = New DevExpress.XtraEditors.Repository.RepositoryItem()
        Me.grdClearBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.grdClearAction = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiClearHyperLink = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.grdSaveState = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.uiCancelHyperLink = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.uiBridgeWarningPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiViewHyperLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSaveHyperLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiEmptyRepositoryItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiClearHyperLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCancelHyperLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiBridgeWarningPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiData
        '
        resources.ApplyResources(Me.uiData, "uiData")
        Me.uiData.MainView = Me.uiGrid
        Me.uiData.Name = "uiData"
        Me.uiData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiViewHyperLink, Me.uiSaveHyperLink, Me.uiClearHyperLink, Me.uiProgressBar, Me.uiCancelHyperLink, Me.uiEmptyRepositoryItem})
        Me.uiData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGrid})
        '
        'uiGrid
        '
        Me.uiGrid.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.grdBlockBand, Me.grdTimeBand, Me.grdViewBand, Me.grdSaveBand, Me.grdClearBand})
        Me.uiGrid.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.grdBlock, Me.grdTime, Me.grdViewAction, Me.grdSaveAction, Me.grdCancelAction, Me.grdClearAction, Me.grdSaveState})
        Me.uiGrid.GridControl = Me.uiData
        Me.uiGrid.Name = "uiGrid"
        Me.uiGrid.OptionsBehavior.ReadOnly = True
        Me.uiGrid.OptionsCustomization.AllowColumnMoving = False
        Me.uiGrid.OptionsCustomization.AllowFilter = False
        Me.uiGrid.OptionsCustomization.AllowGroup = False
        Me.uiGrid.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiGrid.OptionsMenu.EnableColumnMenu = False
        Me.uiGrid.OptionsMenu.EnableFooterMenu = False
        Me.uiGrid.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiGrid.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiGrid.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiGrid.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiGrid.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiGrid.OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
        Me.uiGrid.OptionsView.ShowColumnHeaders = False
        Me.uiGrid.OptionsView.ShowGroupPanel = False
        Me.uiGrid.OptionsView.ShowIndicator = False
        '
        'grdBlockBand
        '
        resources.ApplyResources(Me.grdBlockBand, "grdBlockBand")
        Me.grdBlockBand.Columns.Add(Me.grdBlock)
        Me.grdBlockBand.VisibleIndex = 0
        '
        'grdBlock
        '
        resources.ApplyResources(Me.grdBlock, "grdBlock")
        Me.grdBlock.FieldName = "BlockName"
        Me.grdBlock.Name = "grdBlock"
        Me.grdBlock.OptionsColumn.AllowEdit = False
        '
        'grdTimeBand
        '
        resources.ApplyResources(Me.grdTimeBand, "grdTimeBand")
        Me.grdTimeBand.Columns.Add(Me.grdTime)
        Me.grdTimeBand.VisibleIndex = 1
        '
        'grdTime
        '
        resources.ApplyResources(Me.grdTime, "grdTime")
        Me.grdTime.FieldName = "Time"
        Me.grdTime.Name = "grdTime"
        Me.grdTime.OptionsColumn.AllowEdit = False
        Me.grdTime.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        '
        'grdViewBand
        '
        Me.grdViewBand.Columns.Add(Me.grdViewAction)
        resources.ApplyResources(Me.grdViewBand, "grdViewBand")
        Me.grdViewBand.VisibleIndex = 2
        '
        'grdViewAction
        '
        Me.grdViewAction.ColumnEdit = Me.uiViewHyperLink
        Me.grdViewAction.Name = "grdViewAction"
        Me.grdViewAction.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        resources.ApplyResources(Me.grdViewAction, "grdViewAction")
        '
        'uiViewHyperLink
        '
        resources.ApplyResources(Me.uiViewHyperLink, "uiViewHyperLink")
        Me.uiViewHyperLink.EditFormat.FormatString = "View"
        Me.uiViewHyperLink.Name = "uiViewHyperLink"
        Me.uiViewHyperLink.SingleClick = True
        '
        'grdSaveBand
        '
        Me.grdSaveBand.Columns.Add(Me.grdSaveAction)
        Me.grdSaveBand.Columns.Add(Me.grdCancelAction)
        resources.ApplyResources(Me.grdSaveBand, "grdSaveBand")
        Me.grdSaveBand.VisibleIndex = 3
        '
        'grdSaveAction
        '
        Me.grdSaveAction.ColumnEdit = Me.uiSaveHyperLink
        Me.grdSaveAction.FieldName = "Save"
        Me.grdSaveAction.Name = "grdSaveAction"
        Me.grdSaveAction.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.grdSaveAction.OptionsColumn.ShowCaption = False
        resources.ApplyResources(Me.grdSaveAction, "grdSaveAction")
        '
        'uiSaveHyperLink
        '
        resources.ApplyResources(Me.uiSaveHyperLink, "uiSaveHyperLink")
        Me.uiSaveHyperLink.EditFormat.FormatString = "Save"
        Me.uiSaveHyperLink.Name = "uiSaveHyperLink"
        Me.uiSaveHyperLink.SingleClick = True
        '
        'grdCancelAction
        '
        Me.grdCancelAction.ColumnEdit = Me.uiEmptyRepositoryItem
        Me.grdCancelAction.Name = "grdCancelAction"
        Me.grdCancelAction.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.grdCancelAction.OptionsColumn.FixedWidth = True
        resources.ApplyResources(Me.grdCancelAction, "grdCancelAction")
        '
        'uiEmptyRepositoryItem
        '
        resources.ApplyResources(Me.uiEmptyRepositoryItem, "uiEmptyRepositoryItem")
        Me.uiEmptyRepositoryItem.Name = "uiEmptyRepositoryItem"
        '
        'grdClearBand
        '
        Me.grdClearBand.Columns.Add(Me.grdClearAction)
        Me.grdClearBand.Columns.Add(Me.grdSaveState)
        resources.ApplyResources(Me.grdClearBand, "grdClearBand")
        Me.grdClearBand.VisibleIndex = 4
        '
        'grdClearAction
        '
        Me.grdClearAction.ColumnEdit = Me.uiClearHyperLink
        Me.grdClearAction.Name = "grdClearAction"
        Me.grdClearAction.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        resources.ApplyResources(Me.grdClearAction, "grdClearAction")
        '
        'uiClearHyperLink
        '
        resources.ApplyResources(Me.uiClearHyperLink, "uiClearHyperLink")
        Me.uiClearHyperLink.EditFormat.FormatString = "Clear"
        Me.uiClearHyperLink.Name = "uiClearHyperLink"
        Me.uiClearHyperLink.SingleClick = True
        '
        'grdSaveState
        '
        resources.ApplyResources(Me.grdSaveState, "grdSaveState")
        Me.grdSaveState.FieldName = "SaveState"
        Me.grdSaveState.Name = "grdSaveState"
        '
        'uiProgressBar
        '
        Me.uiProgressBar.Name = "uiProgressBar"
        Me.uiProgressBar.ProgressAnimationMode = DevExpress.Utils.Drawing.ProgressAnimationMode.PingPong
        Me.uiProgressBar.ShowTitle = True
        '
        'uiCancelHyperLink
        '
        resources.ApplyResources(Me.uiCancelHyperLink, "uiCancelHyperLink")
        Me.uiCancelHyperLink.EditFormat.FormatString = "Cancel"
        Me.uiCancelHyperLink.Name = "uiCancelHyperLink"
        Me.uiCancelHyperLink.SingleClick = True
        '
        'uiBridgeWarningPanel
        '
        Me.uiBridgeWarningPanel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.uiBridgeWarningPanel, "uiBridgeWarningPanel")
        Me.uiBridgeWarningPanel.Name = "uiBridgeWarningPanel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Name = "Label1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiData)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'AttentionsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.uiBridgeWarningPanel)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "AttentionsView"
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiViewHyperLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiSaveHyperLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiEmptyRepositoryItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiClearHyperLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCancelHyperLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiBridgeWarningPanel.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiData As DevExpress.XtraGrid.GridControl
    Private WithEvents uiViewHyperLink As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private WithEvents uiSaveHyperLink As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private WithEvents uiClearHyperLink As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents uiProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
    Friend WithEvents uiGrid As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents grdBlock As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdTime As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdViewAction As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdSaveAction As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdClearAction As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdCancelAction As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents uiCancelHyperLink As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private WithEvents uiEmptyRepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItem
    Private WithEvents grdSaveState As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents grdBlockBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents grdTimeBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents grdViewBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents grdSaveBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents grdClearBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents uiBridgeWarningPanel As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Panel2 As System.Windows.Forms.Panel
End Class
