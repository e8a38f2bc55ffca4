<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigDifferencesView
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigDifferencesView))
        Me.uiDifferences = New System.Windows.Forms.RichTextBox()
        Me.uiExport = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiShowDifferencesOnly = New DevExpress.XtraBars.BarCheckItem()
        Me.uiAssgnmtFilter = New DevExpress.XtraBars.BarCheckItem()
        Me.uiExecStrategyFilter = New DevExpress.XtraBars.BarCheckItem()
        Me.uiUserDescrFilter = New DevExpress.XtraBars.BarCheckItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiReportFormat = New DevExpress.XtraEditors.RadioGroup()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uiReportFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiDifferences
        '
        Me.uiDifferences.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.uiDifferences, "uiDifferences")
        Me.uiDifferences.Name = "uiDifferences"
        Me.uiDifferences.ReadOnly = True
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Name = "uiExport"
        Me.uiExport.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Name = "uiRefresh"
        Me.uiRefresh.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.uiDifferences)
        Me.Panel3.Name = "Panel3"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.uiExecStrategyFilter, Me.uiUserDescrFilter, Me.uiAssgnmtFilter, Me.uiShowDifferencesOnly})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 9
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 0
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowDifferencesOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.uiAssgnmtFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.uiExecStrategyFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.uiUserDescrFilter)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'uiShowDifferencesOnly
        '
        Me.uiShowDifferencesOnly.BindableChecked = True
        resources.ApplyResources(Me.uiShowDifferencesOnly, "uiShowDifferencesOnly")
        Me.uiShowDifferencesOnly.Checked = True
        Me.uiShowDifferencesOnly.Id = 8
        Me.uiShowDifferencesOnly.Name = "uiShowDifferencesOnly"
        '
        'uiAssgnmtFilter
        '
        Me.uiAssgnmtFilter.BindableChecked = True
        resources.ApplyResources(Me.uiAssgnmtFilter, "uiAssgnmtFilter")
        Me.uiAssgnmtFilter.Checked = True
        Me.uiAssgnmtFilter.Id = 6
        Me.uiAssgnmtFilter.Name = "uiAssgnmtFilter"
        '
        'uiExecStrategyFilter
        '
        Me.uiExecStrategyFilter.BindableChecked = True
        resources.ApplyResources(Me.uiExecStrategyFilter, "uiExecStrategyFilter")
        Me.uiExecStrategyFilter.Checked = True
        Me.uiExecStrategyFilter.Id = 3
        Me.uiExecStrategyFilter.Name = "uiExecStrategyFilter"
        '
        'uiUserDescrFilter
        '
        Me.uiUserDescrFilter.BindableChecked = True
        resources.ApplyResources(Me.uiUserDescrFilter, "uiUserDescrFilter")
        Me.uiUserDescrFilter.Checked = True
        Me.uiUserDescrFilter.Id = 5
        Me.uiUserDescrFilter.Name = "uiUserDescrFilter"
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.uiReportFormat)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiReportFormat
        '
        resources.ApplyResources(Me.uiReportFormat, "uiReportFormat")
        Me.uiReportFormat.Name = "uiReportFormat"
        Me.uiReportFormat.Properties.Appearance.BackColor = CType(resources.GetObject("uiReportFormat.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiReportFormat.Properties.Appearance.Options.UseBackColor = True
        Me.uiReportFormat.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiReportFormat.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiReportFormat.Properties.Items"), Object), resources.GetString("uiReportFormat.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiReportFormat.Properties.Items2"), Object), resources.GetString("uiReportFormat.Properties.Items3"))})
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiExport)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRefresh)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'ConfigDifferencesView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ConfigDifferencesView"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uiReportFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiDifferences As System.Windows.Forms.RichTextBox
    Private WithEvents uiExport As System.Windows.Forms.Button
    Private WithEvents uiClose As System.Windows.Forms.Button
    Private WithEvents uiRefresh As System.Windows.Forms.Button
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Private WithEvents uiExecStrategyFilter As DevExpress.XtraBars.BarCheckItem
    Private WithEvents uiUserDescrFilter As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents uiAssgnmtFilter As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiShowDifferencesOnly As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiReportFormat As DevExpress.XtraEditors.RadioGroup
End Class
