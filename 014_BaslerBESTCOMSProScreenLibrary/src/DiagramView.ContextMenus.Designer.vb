Partial Class DiagramView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView
    Implements Basler.BESTCOMSPro.MainLibrary.IPrintable

    Friend WithEvents tsDisplayInputConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInputMenuPan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsInputDisplayProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsInputMenuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInputMenuFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAppConfig_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsInputMenuRedraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInputMenuRefreshRam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsOutputHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputEngUnits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsDisplayOutputConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputMenuPan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputDisplayProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsOutputMenuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputMenuFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAppConfig_O As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsOutputMenuRedraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsOutputMenuRefreshRam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlockContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsBlockHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBlockProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsConfigureBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHideBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBlockDisplayProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBlockMenuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBlockMenuFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAppConfig_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBlockMenuRedraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBlockMenuRefreshRam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsAddBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsRemoveBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsConfigureBlocks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFormMenuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator

End Class
