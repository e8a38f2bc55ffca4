Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsReportView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsReportView))
        Me.ReportDataSetBindingSource = New System.Windows.Forms.BindingSource()
        Me.ReportDataSet = New Basler.BESTCOMSPro.ScreenLibrary.SettingsReportDataSet()
        Me.uiReport = New DevExpress.XtraGrid.GridControl()
        Me.BlockPortBindingSource = New System.Windows.Forms.BindingSource()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colBlockNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBlockName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAssignment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiTopPane = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFileRamFlash = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiReportGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiReportList = New DevExpress.XtraEditors.LookUpEdit()
        Me.uiManageReports = New System.Windows.Forms.Button()
        Me.uiSetupControl = New Basler.BESTCOMSPro.ScreenLibrary.SettingsReportSetupControl()
        Me.uiExport = New System.Windows.Forms.Button()
        Me.uiPrint = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.ReportDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BlockPortBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTopPane.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiReportGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.uiReportList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportDataSetBindingSource
        '
        Me.ReportDataSetBindingSource.DataSource = Me.ReportDataSet
        Me.ReportDataSetBindingSource.Position = 0
        '
        'ReportDataSet
        '
        Me.ReportDataSet.DataSetName = "SettingsReportDataSet"
        Me.ReportDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'uiReport
        '
        Me.uiReport.DataSource = Me.BlockPortBindingSource
        resources.ApplyResources(Me.uiReport, "uiReport")
        Me.uiReport.MainView = Me.GridView1
        Me.uiReport.Name = "uiReport"
        Me.uiReport.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'BlockPortBindingSource
        '
        Me.BlockPortBindingSource.DataSource = Me.ReportDataSetBindingSource
        Me.BlockPortBindingSource.DataMember = "BlockPort"
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colBlockNumber, Me.colPortNumber, Me.colPortType, Me.colGroupNumber, Me.colBlockName, Me.colPortName, Me.colAssignment, Me.colDescription})
        Me.GridView1.GridControl = Me.uiReport
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsFilter.AllowFilterEditor = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colBlockNumber
        '
        Me.colBlockNumber.FieldName = "BlockNumber"
        Me.colBlockNumber.Name = "colBlockNumber"
        '
        'colPortNumber
        '
        Me.colPortNumber.FieldName = "PortNumber"
        Me.colPortNumber.Name = "colPortNumber"
        '
        'colPortType
        '
        Me.colPortType.FieldName = "PortType"
        Me.colPortType.Name = "colPortType"
        '
        'colGroupNumber
        '
        Me.colGroupNumber.FieldName = "GroupNumber"
        Me.colGroupNumber.Name = "colGroupNumber"
        '
        'colBlockName
        '
        resources.ApplyResources(Me.colBlockName, "colBlockName")
        Me.colBlockName.FieldName = "BlockName"
        Me.colBlockName.Name = "colBlockName"
        '
        'colPortName
        '
        resources.ApplyResources(Me.colPortName, "colPortName")
        Me.colPortName.FieldName = "PortName"
        Me.colPortName.Name = "colPortName"
        Me.colPortName.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPortName.OptionsColumn.AllowMove = False
        Me.colPortName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        '
        'colAssignment
        '
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.Name = "colAssignment"
        Me.colAssignment.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAssignment.OptionsColumn.AllowMove = False
        Me.colAssignment.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        resources.ApplyResources(Me.colAssignment, "colAssignment")
        '
        'colDescription
        '
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDescription.OptionsColumn.AllowMove = False
        Me.colDescription.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        resources.ApplyResources(Me.colDescription, "colDescription")
        '
        'uiTopPane
        '
        resources.ApplyResources(Me.uiTopPane, "uiTopPane")
        Me.uiTopPane.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiTopPane.Name = "uiTopPane"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.uiFileRamFlash)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiReportGroup)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiSetupControl)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiExport)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiPrint)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiFileRamFlash
        '
        resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
        Me.uiFileRamFlash.Name = "uiFileRamFlash"
        Me.uiFileRamFlash.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Vertical
        '
        'uiReportGroup
        '
        resources.ApplyResources(Me.uiReportGroup, "uiReportGroup")
        Me.uiReportGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel3.SetFlowBreak(Me.uiReportGroup, True)
        Me.uiReportGroup.Name = "uiReportGroup"
        Me.uiReportGroup.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiReportList)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiManageReports)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiReportList
        '
        resources.ApplyResources(Me.uiReportList, "uiReportList")
        Me.uiReportList.Name = "uiReportList"
        Me.uiReportList.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.uiReportList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton((CType(resources.GetObject("uiReportList.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines)))})
        Me.uiReportList.Properties.ShowFooter = False
        Me.uiReportList.Properties.ShowHeader = False
        '
        'uiManageReports
        '
        Me.FlowLayoutPanel2.SetFlowBreak(Me.uiManageReports, True)
        resources.ApplyResources(Me.uiManageReports, "uiManageReports")
        Me.uiManageReports.Name = "uiManageReports"
        Me.uiManageReports.UseVisualStyleBackColor = True
        '
        'uiSetupControl
        '
        resources.ApplyResources(Me.uiSetupControl, "uiSetupControl")
        Me.uiSetupControl.Name = "uiSetupControl"
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Name = "uiExport"
        Me.uiExport.UseVisualStyleBackColor = True
        '
        'uiPrint
        '
        resources.ApplyResources(Me.uiPrint, "uiPrint")
        Me.uiPrint.Name = "uiPrint"
        Me.uiPrint.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiReport)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'SettingsReportView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.uiTopPane)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "SettingsReportView"
        CType(Me.ReportDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BlockPortBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTopPane.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiReportGroup.ResumeLayout(False)
        Me.uiReportGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.uiReportList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportDataSet As SettingsReportDataSet
    Friend WithEvents ReportDataSetBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BlockPortBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colBlockNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGroupNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBlockName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAssignment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiTopPane As Windows.Forms.Panel
    Private WithEvents uiPrint As Windows.Forms.Button
    Private WithEvents uiExport As Windows.Forms.Button
    Friend WithEvents uiReport As DevExpress.XtraGrid.GridControl
    Private WithEvents uiManageReports As Windows.Forms.Button
    Private WithEvents FlowLayoutPanel3 As Windows.Forms.FlowLayoutPanel
    Private WithEvents uiReportGroup As Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As Windows.Forms.FlowLayoutPanel
    Private WithEvents uiReportList As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents uiSetupControl As SettingsReportSetupControl
    Private WithEvents uiFileRamFlash As MainLibrary.FileRamFlashUC
End Class
