Imports Basler.BESTCOMSPro.MainLibrary

Partial Class DiagramView
    Inherits BaseSettingsView

    Friend WithEvents tsFormMenuRedraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsFormMenuRefreshRam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsAddPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPoint1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPoint2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPoint3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPoint4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPoint5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsRemovePoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsRemoveAllPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFile_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramRam_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFlash_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFile_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionRAM_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFlash_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFile_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramRAM_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFlash_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFile_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionRAM_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFlash_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFile_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramRAM_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDiagramFlash_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFile_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionRAM_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExecutionFlash_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiViewBlockProperties As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BlockListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsHideBlockList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPanToBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiToolsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiNavWindow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiExportToMetafile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiResizeCanvas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiPageSetup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiAssignTrue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiAssignFalse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiAssignZero As System.Windows.Forms.ToolStripMenuItem
End Class
