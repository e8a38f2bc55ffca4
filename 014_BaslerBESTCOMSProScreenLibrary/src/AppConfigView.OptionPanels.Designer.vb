Imports DevExpress.XtraEditors.Controls

Partial Class AppConfigView
    Inherits MainLibrary.BaseSettingsView

#Region " Windows Form Designer generated code "

    Private WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Private WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Private WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiRamRefreshTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiUserDefsList As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents uiUserDefsRepository As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Private WithEvents uiAssignmentEditRepository As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Private WithEvents uiReadOnlyRepository As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents rgInput As DevExpress.XtraEditors.RadioGroup
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents chkPrintAllRows As DevExpress.XtraEditors.CheckEdit
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents grpOther As System.Windows.Forms.GroupBox
    Private WithEvents grpMainColumns As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiRamRefreshSelRate As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiRamRefreshSelLbl As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiRamRefreshBtns As DevExpress.XtraEditors.RadioGroup
    Private WithEvents XtraScrollableControl3 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents lblTime As System.Windows.Forms.Label
    Private WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Private WithEvents uiAddEditFilters As DevExpress.XtraEditors.SimpleButton
    Private WithEvents uiFilterSelection As DevExpress.XtraEditors.RadioGroup
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents loMainColumns As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents loIOColumns As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiPropFlow As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEdit As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiEditSearchGrid As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiView As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiViewExpandAll As DevExpress.XtraBars.BarButtonItem
    Private WithEvents uiViewCollapseAll As DevExpress.XtraBars.BarButtonItem
#End Region

End Class
