Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModbusMapView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModbusMapView))
        Me.uiModbusMap = New DevExpress.XtraTreeList.TreeList()
        Me.colName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colRegister = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colDescription = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colAssignment = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiShowPrintPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.uiPageSetup = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiExport = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.uiModbusMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiModbusMap
        '
        Me.uiModbusMap.AppearancePrint.HeaderPanel.Options.UseTextOptions = True
        Me.uiModbusMap.AppearancePrint.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.uiModbusMap.AppearancePrint.Lines.Options.UseTextOptions = True
        Me.uiModbusMap.AppearancePrint.Lines.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.uiModbusMap.AppearancePrint.Row.Options.UseTextOptions = True
        Me.uiModbusMap.AppearancePrint.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.uiModbusMap.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colName, Me.colRegister, Me.colDescription, Me.colAssignment})
        Me.uiModbusMap.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.uiModbusMap, "uiModbusMap")
        Me.uiModbusMap.Name = "uiModbusMap"
        Me.uiModbusMap.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiModbusMap.OptionsMenu.EnableColumnMenu = False
        Me.uiModbusMap.OptionsPrint.PrintAllNodes = True
        Me.uiModbusMap.OptionsPrint.PrintReportFooter = False
        Me.uiModbusMap.OptionsPrint.PrintTree = False
        Me.uiModbusMap.OptionsView.ShowIndicator = False
        '
        'colName
        '
        Me.colName.AppearanceHeader.Options.UseTextOptions = True
        Me.colName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        Me.colName.OptionsColumn.AllowEdit = False
        Me.colName.OptionsColumn.AllowFocus = False
        Me.colName.OptionsColumn.AllowMove = False
        Me.colName.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colName.OptionsColumn.ReadOnly = True
        resources.ApplyResources(Me.colName, "colName")
        '
        'colRegister
        '
        Me.colRegister.AppearanceCell.Options.UseTextOptions = True
        Me.colRegister.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colRegister.AppearanceHeader.Options.UseTextOptions = True
        Me.colRegister.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colRegister, "colRegister")
        Me.colRegister.FieldName = "ModbusAddress"
        Me.colRegister.Name = "colRegister"
        Me.colRegister.OptionsColumn.AllowEdit = False
        Me.colRegister.OptionsColumn.AllowFocus = False
        Me.colRegister.OptionsColumn.AllowMove = False
        Me.colRegister.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colRegister.OptionsColumn.ReadOnly = True
        '
        'colDescription
        '
        Me.colDescription.AppearanceHeader.Options.UseTextOptions = True
        Me.colDescription.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowEdit = False
        Me.colDescription.OptionsColumn.AllowFocus = False
        Me.colDescription.OptionsColumn.AllowMove = False
        Me.colDescription.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colDescription.OptionsColumn.ReadOnly = True
        '
        'colAssignment
        '
        Me.colAssignment.AppearanceCell.Options.UseTextOptions = True
        Me.colAssignment.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.colAssignment.AppearanceHeader.Options.UseTextOptions = True
        Me.colAssignment.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colAssignment, "colAssignment")
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.Name = "colAssignment"
        Me.colAssignment.OptionsColumn.AllowEdit = False
        Me.colAssignment.OptionsColumn.AllowFocus = False
        Me.colAssignment.OptionsColumn.AllowMove = False
        Me.colAssignment.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colAssignment.OptionsColumn.ReadOnly = True
        '
        'uiShowPrintPreview
        '
        Me.uiShowPrintPreview.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.uiShowPrintPreview, "uiShowPrintPreview")
        Me.uiShowPrintPreview.Id = 4
        Me.uiShowPrintPreview.Name = "uiShowPrintPreview"
        '
        'uiPageSetup
        '
        Me.uiPageSetup.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.uiPageSetup, "uiPageSetup")
        Me.uiPageSetup.Id = 5
        Me.uiPageSetup.Name = "uiPageSetup"
        '
        'uiRefresh
        '
        Me.uiRefresh.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Id = 3
        Me.uiRefresh.Name = "uiRefresh"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiShowPrintPreview, Me.uiPageSetup, Me.uiRefresh, Me.uiExport})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 3"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowPrintPreview), New DevExpress.XtraBars.LinkPersistInfo(Me.uiExport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiPageSetup, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRefresh, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        resources.ApplyResources(Me.Bar1, "Bar1")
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
        'uiExport
        '
        Me.uiExport.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Id = 7
        Me.uiExport.Name = "uiExport"
        '
        'ModbusMapView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiModbusMap)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ModbusMapView"
        CType(Me.uiModbusMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiModbusMap As DevExpress.XtraTreeList.TreeList
    Private WithEvents colName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colDescription As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colRegister As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colAssignment As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents uiShowPrintPreview As BarButtonItem
    Friend WithEvents uiPageSetup As BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents uiRefresh As DevExpress.XtraBars.BarButtonItem
    Private WithEvents Bar1 As DevExpress.XtraBars.Bar
    Private WithEvents uiExport As DevExpress.XtraBars.BarButtonItem

End Class
