Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.CustomControls

Partial Class AppConfigView
    Inherits BaseSettingsView

    Private WithEvents uiViewRefreshRAMValues As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiEditFindNextDifference As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiEditFind As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiViewRefreshSelectedRAM As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiViewClearSelectedRAM As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiEditFindDifferences As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiClearHighlights As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiToolboxDock As DevExpress.XtraBars.Docking.DockPanel
    Private WithEvents sclPropertiesScrollbar As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents uiFilterTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents XtraScrollableControl4 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents chkOutputs As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkUsrDescShowOutOnIn As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkFullInputOutputNames As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkDisplayEngineeringUnits As DevExpress.XtraEditors.CheckEdit
    Private WithEvents cmMainContextMenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mnuHelpOnInput As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuPanToConnection As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuEngineeringUnits As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileAssignment As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuRAMAssignment As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCopyToFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCopyToRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCopyDescriptionToFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCopyDescriptionToRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDiagramFlash As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionRAM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmExecutionFlash As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents uiTabOrientation As DevExpress.XtraEditors.CheckEdit
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents grpIOColumns As BaslerGroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel5 As System.Windows.Forms.Panel
    Private WithEvents Panel4 As System.Windows.Forms.Panel
    Private WithEvents uichkFullRefresh As DevExpress.XtraEditors.CheckEdit
End Class
