<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemoryViewControl
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemoryViewControl))
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStartAddress = New DevExpress.XtraEditors.TextEdit()
        Me.uiRead = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiEndAddressRadio = New System.Windows.Forms.RadioButton()
        Me.uiNumBytesRadio = New System.Windows.Forms.RadioButton()
        Me.uiEndAddress = New DevExpress.XtraEditors.TextEdit()
        Me.uiNumBytes = New DevExpress.XtraEditors.TextEdit()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.uiDisplayMode = New Basler.BESTCOMSPro.CustomControls.BaslerRadioGroup()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.uiEndianFormat = New DevExpress.XtraEditors.RadioGroup()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMainMenu = New DevExpress.XtraBars.Bar()
        Me.uiFileMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiClose = New DevExpress.XtraBars.BarButtonItem()
        Me.uiViewMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiViewEditMode = New DevExpress.XtraBars.BarCheckItem()
        Me.uiRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.uiToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiExport = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnableRefresh = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiRefreshInterval = New DevExpress.XtraEditors.TextEdit()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiDefaultDisplay = New Basler.BESTCOMSPro.CustomControls.BaslerRadioGroup()
        Me.uiAppyEngrUnits = New System.Windows.Forms.Button()
        Me.grpStatic2 = New System.Windows.Forms.GroupBox()
        Me.uiEngUnits = New System.Windows.Forms.TableLayoutPanel()
        Me.uiUnitPrecision = New DevExpress.XtraEditors.TextEdit()
        Me.uiDisplayEngUnits = New System.Windows.Forms.CheckBox()
        Me.uiUnitScaleFactor = New DevExpress.XtraEditors.TextEdit()
        Me.lblStatic3 = New System.Windows.Forms.Label()
        Me.uiUnitOffset = New DevExpress.XtraEditors.TextEdit()
        Me.lblStatic4 = New System.Windows.Forms.Label()
        Me.uiStringUnits = New DevExpress.XtraEditors.TextEdit()
        Me.lblStatic5 = New System.Windows.Forms.Label()
        Me.lblStatic6 = New System.Windows.Forms.Label()
        Me.uiData = New System.Windows.Forms.DataGridView()
        Me.OffsetBase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.uiStartAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.uiEndAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiNumBytes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uiDisplayMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.uiEndianFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        CType(Me.uiRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uiDefaultDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatic2.SuspendLayout()
        Me.uiEngUnits.SuspendLayout()
        CType(Me.uiUnitPrecision.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiUnitScaleFactor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiUnitOffset.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiStringUnits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerControl1
        '
        resources.ApplyResources(Me.SplitContainerControl1, "SplitContainerControl1")
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.XtraTabControl1)
        resources.ApplyResources(Me.SplitContainerControl1.Panel1, "SplitContainerControl1.Panel1")
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.uiData)
        resources.ApplyResources(Me.SplitContainerControl1.Panel2, "SplitContainerControl1.Panel2")
        Me.SplitContainerControl1.SplitterPosition = 226
        Me.SplitContainerControl1.Tag = "SpltCntr1"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Appearance.BackColor = CType(resources.GetObject("XtraTabControl1.Appearance.BackColor"), System.Drawing.Color)
        Me.XtraTabControl1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.XtraTabControl1, "XtraTabControl1")
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.XtraScrollableControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        resources.ApplyResources(Me.XtraTabPage1, "XtraTabPage1")
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = CType(resources.GetObject("XtraScrollableControl1.Appearance.BackColor"), System.Drawing.Color)
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiStartAddress)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiRead)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiStartAddress
        '
        resources.ApplyResources(Me.uiStartAddress, "uiStartAddress")
        Me.uiStartAddress.Name = "uiStartAddress"
        Me.uiStartAddress.Properties.Mask.EditMask = resources.GetString("uiStartAddress.Properties.Mask.EditMask")
        Me.uiStartAddress.Properties.Mask.MaskType = CType(resources.GetObject("uiStartAddress.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiStartAddress.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiStartAddress.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiRead
        '
        resources.ApplyResources(Me.uiRead, "uiRead")
        Me.uiRead.Name = "uiRead"
        Me.uiRead.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.uiEndAddressRadio)
        Me.Panel1.Controls.Add(Me.uiNumBytesRadio)
        Me.Panel1.Controls.Add(Me.uiEndAddress)
        Me.Panel1.Controls.Add(Me.uiNumBytes)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'uiEndAddressRadio
        '
        Me.uiEndAddressRadio.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uiEndAddressRadio, "uiEndAddressRadio")
        Me.uiEndAddressRadio.Name = "uiEndAddressRadio"
        Me.uiEndAddressRadio.UseVisualStyleBackColor = False
        '
        'uiNumBytesRadio
        '
        Me.uiNumBytesRadio.BackColor = System.Drawing.Color.Transparent
        Me.uiNumBytesRadio.Checked = True
        resources.ApplyResources(Me.uiNumBytesRadio, "uiNumBytesRadio")
        Me.uiNumBytesRadio.Name = "uiNumBytesRadio"
        Me.uiNumBytesRadio.TabStop = True
        Me.uiNumBytesRadio.UseVisualStyleBackColor = False
        '
        'uiEndAddress
        '
        resources.ApplyResources(Me.uiEndAddress, "uiEndAddress")
        Me.uiEndAddress.Name = "uiEndAddress"
        Me.uiEndAddress.Properties.Mask.EditMask = resources.GetString("uiEndAddress.Properties.Mask.EditMask")
        Me.uiEndAddress.Properties.Mask.MaskType = CType(resources.GetObject("uiEndAddress.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'uiNumBytes
        '
        resources.ApplyResources(Me.uiNumBytes, "uiNumBytes")
        Me.uiNumBytes.Name = "uiNumBytes"
        Me.uiNumBytes.Properties.Mask.EditMask = resources.GetString("uiNumBytes.Properties.Mask.EditMask")
        Me.uiNumBytes.Properties.Mask.MaskType = CType(resources.GetObject("uiNumBytes.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.uiDisplayMode)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'uiDisplayMode
        '
        resources.ApplyResources(Me.uiDisplayMode, "uiDisplayMode")
        Me.uiDisplayMode.Name = "uiDisplayMode"
        Me.uiDisplayMode.Properties.Appearance.BackColor = CType(resources.GetObject("uiDisplayMode.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiDisplayMode.Properties.Appearance.Options.UseBackColor = True
        Me.uiDisplayMode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiDisplayMode.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDisplayMode.Properties.Items"), Object), resources.GetString("uiDisplayMode.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDisplayMode.Properties.Items2"), Object), resources.GetString("uiDisplayMode.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDisplayMode.Properties.Items4"), Object), resources.GetString("uiDisplayMode.Properties.Items5"))})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.uiEndianFormat)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'uiEndianFormat
        '
        resources.ApplyResources(Me.uiEndianFormat, "uiEndianFormat")
        Me.uiEndianFormat.MenuManager = Me.BarManager1
        Me.uiEndianFormat.Name = "uiEndianFormat"
        Me.uiEndianFormat.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiEndianFormat.Properties.Items"), Object), resources.GetString("uiEndianFormat.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiEndianFormat.Properties.Items2"), Object), resources.GetString("uiEndianFormat.Properties.Items3"))})
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowItemAnimatedHighlighting = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMainMenu})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiFileMenu, Me.uiClose, Me.uiViewMenu, Me.uiViewEditMode, Me.uiRefresh, Me.uiToolsMenu, Me.uiExport})
        Me.BarManager1.MainMenu = Me.uiMainMenu
        Me.BarManager1.MaxItemId = 9
        '
        'uiMainMenu
        '
        Me.uiMainMenu.BarName = "Main menu"
        Me.uiMainMenu.DockCol = 0
        Me.uiMainMenu.DockRow = 0
        Me.uiMainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFileMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.uiToolsMenu)})
        Me.uiMainMenu.OptionsBar.AllowQuickCustomization = False
        Me.uiMainMenu.OptionsBar.DisableCustomization = True
        Me.uiMainMenu.OptionsBar.DrawDragBorder = False
        Me.uiMainMenu.OptionsBar.RotateWhenVertical = False
        Me.uiMainMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMainMenu, "uiMainMenu")
        '
        'uiFileMenu
        '
        resources.ApplyResources(Me.uiFileMenu, "uiFileMenu")
        Me.uiFileMenu.Id = 0
        Me.uiFileMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiClose)})
        Me.uiFileMenu.Name = "uiFileMenu"
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Id = 2
        Me.uiClose.Name = "uiClose"
        '
        'uiViewMenu
        '
        resources.ApplyResources(Me.uiViewMenu, "uiViewMenu")
        Me.uiViewMenu.Id = 3
        Me.uiViewMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiViewEditMode), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRefresh)})
        Me.uiViewMenu.Name = "uiViewMenu"
        '
        'uiViewEditMode
        '
        resources.ApplyResources(Me.uiViewEditMode, "uiViewEditMode")
        Me.uiViewEditMode.Id = 4
        Me.uiViewEditMode.Name = "uiViewEditMode"
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Id = 6
        Me.uiRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.uiRefresh.Name = "uiRefresh"
        '
        'uiToolsMenu
        '
        resources.ApplyResources(Me.uiToolsMenu, "uiToolsMenu")
        Me.uiToolsMenu.Id = 7
        Me.uiToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiExport)})
        Me.uiToolsMenu.Name = "uiToolsMenu"
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Id = 8
        Me.uiExport.Name = "uiExport"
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
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel3)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.uiEnableRefresh)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRefreshInterval)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiEnableRefresh
        '
        resources.ApplyResources(Me.uiEnableRefresh, "uiEnableRefresh")
        Me.uiEnableRefresh.Name = "uiEnableRefresh"
        Me.uiEnableRefresh.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiRefreshInterval
        '
        resources.ApplyResources(Me.uiRefreshInterval, "uiRefreshInterval")
        Me.uiRefreshInterval.MenuManager = Me.BarManager1
        Me.uiRefreshInterval.Name = "uiRefreshInterval"
        Me.uiRefreshInterval.Properties.Mask.EditMask = resources.GetString("uiRefreshInterval.Properties.Mask.EditMask")
        Me.uiRefreshInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiRefreshInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRefreshInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRefreshInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.XtraScrollableControl2)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        resources.ApplyResources(Me.XtraTabPage2, "XtraTabPage2")
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.GroupBox2)
        Me.XtraScrollableControl2.Controls.Add(Me.uiAppyEngrUnits)
        Me.XtraScrollableControl2.Controls.Add(Me.grpStatic2)
        resources.ApplyResources(Me.XtraScrollableControl2, "XtraScrollableControl2")
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uiDefaultDisplay)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'uiDefaultDisplay
        '
        resources.ApplyResources(Me.uiDefaultDisplay, "uiDefaultDisplay")
        Me.uiDefaultDisplay.MenuManager = Me.BarManager1
        Me.uiDefaultDisplay.Name = "uiDefaultDisplay"
        Me.uiDefaultDisplay.Properties.Appearance.BackColor = CType(resources.GetObject("uiDefaultDisplay.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiDefaultDisplay.Properties.Appearance.Options.UseBackColor = True
        Me.uiDefaultDisplay.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiDefaultDisplay.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDefaultDisplay.Properties.Items"), Object), resources.GetString("uiDefaultDisplay.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDefaultDisplay.Properties.Items2"), Object), resources.GetString("uiDefaultDisplay.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDefaultDisplay.Properties.Items4"), Object), resources.GetString("uiDefaultDisplay.Properties.Items5")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDefaultDisplay.Properties.Items6"), Object), resources.GetString("uiDefaultDisplay.Properties.Items7")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiDefaultDisplay.Properties.Items8"), Object), resources.GetString("uiDefaultDisplay.Properties.Items9"))})
        '
        'uiAppyEngrUnits
        '
        resources.ApplyResources(Me.uiAppyEngrUnits, "uiAppyEngrUnits")
        Me.uiAppyEngrUnits.Name = "uiAppyEngrUnits"
        Me.uiAppyEngrUnits.UseVisualStyleBackColor = True
        '
        'grpStatic2
        '
        resources.ApplyResources(Me.grpStatic2, "grpStatic2")
        Me.grpStatic2.Controls.Add(Me.uiEngUnits)
        Me.grpStatic2.Name = "grpStatic2"
        Me.grpStatic2.TabStop = False
        '
        'uiEngUnits
        '
        resources.ApplyResources(Me.uiEngUnits, "uiEngUnits")
        Me.uiEngUnits.BackColor = System.Drawing.Color.Transparent
        Me.uiEngUnits.Controls.Add(Me.uiUnitPrecision, 1, 4)
        Me.uiEngUnits.Controls.Add(Me.uiDisplayEngUnits, 0, 0)
        Me.uiEngUnits.Controls.Add(Me.uiUnitScaleFactor, 1, 3)
        Me.uiEngUnits.Controls.Add(Me.lblStatic3, 0, 1)
        Me.uiEngUnits.Controls.Add(Me.uiUnitOffset, 1, 2)
        Me.uiEngUnits.Controls.Add(Me.lblStatic4, 0, 2)
        Me.uiEngUnits.Controls.Add(Me.uiStringUnits, 1, 1)
        Me.uiEngUnits.Controls.Add(Me.lblStatic5, 0, 3)
        Me.uiEngUnits.Controls.Add(Me.lblStatic6, 0, 4)
        Me.uiEngUnits.Name = "uiEngUnits"
        '
        'uiUnitPrecision
        '
        resources.ApplyResources(Me.uiUnitPrecision, "uiUnitPrecision")
        Me.uiUnitPrecision.MenuManager = Me.BarManager1
        Me.uiUnitPrecision.Name = "uiUnitPrecision"
        Me.uiUnitPrecision.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiUnitPrecision.Properties.Mask.EditMask = resources.GetString("uiUnitPrecision.Properties.Mask.EditMask")
        Me.uiUnitPrecision.Properties.Mask.MaskType = CType(resources.GetObject("uiUnitPrecision.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'uiDisplayEngUnits
        '
        Me.uiEngUnits.SetColumnSpan(Me.uiDisplayEngUnits, 2)
        resources.ApplyResources(Me.uiDisplayEngUnits, "uiDisplayEngUnits")
        Me.uiDisplayEngUnits.Name = "uiDisplayEngUnits"
        '
        'uiUnitScaleFactor
        '
        resources.ApplyResources(Me.uiUnitScaleFactor, "uiUnitScaleFactor")
        Me.uiUnitScaleFactor.MenuManager = Me.BarManager1
        Me.uiUnitScaleFactor.Name = "uiUnitScaleFactor"
        Me.uiUnitScaleFactor.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiUnitScaleFactor.Properties.Mask.EditMask = resources.GetString("uiUnitScaleFactor.Properties.Mask.EditMask")
        Me.uiUnitScaleFactor.Properties.Mask.MaskType = CType(resources.GetObject("uiUnitScaleFactor.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'lblStatic3
        '
        resources.ApplyResources(Me.lblStatic3, "lblStatic3")
        Me.lblStatic3.Name = "lblStatic3"
        '
        'uiUnitOffset
        '
        resources.ApplyResources(Me.uiUnitOffset, "uiUnitOffset")
        Me.uiUnitOffset.MenuManager = Me.BarManager1
        Me.uiUnitOffset.Name = "uiUnitOffset"
        Me.uiUnitOffset.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiUnitOffset.Properties.Mask.EditMask = resources.GetString("uiUnitOffset.Properties.Mask.EditMask")
        Me.uiUnitOffset.Properties.Mask.MaskType = CType(resources.GetObject("uiUnitOffset.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiUnitOffset.Properties.NullText = resources.GetString("uiUnitOffset.Properties.NullText")
        '
        'lblStatic4
        '
        resources.ApplyResources(Me.lblStatic4, "lblStatic4")
        Me.lblStatic4.Name = "lblStatic4"
        '
        'uiStringUnits
        '
        resources.ApplyResources(Me.uiStringUnits, "uiStringUnits")
        Me.uiStringUnits.MenuManager = Me.BarManager1
        Me.uiStringUnits.Name = "uiStringUnits"
        '
        'lblStatic5
        '
        resources.ApplyResources(Me.lblStatic5, "lblStatic5")
        Me.lblStatic5.Name = "lblStatic5"
        '
        'lblStatic6
        '
        resources.ApplyResources(Me.lblStatic6, "lblStatic6")
        Me.lblStatic6.Name = "lblStatic6"
        '
        'uiData
        '
        Me.uiData.AllowUserToAddRows = False
        Me.uiData.AllowUserToDeleteRows = False
        Me.uiData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.uiData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OffsetBase})
        resources.ApplyResources(Me.uiData, "uiData")
        Me.uiData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.uiData.Name = "uiData"
        '
        'OffsetBase
        '
        resources.ApplyResources(Me.OffsetBase, "OffsetBase")
        Me.OffsetBase.Name = "OffsetBase"
        Me.OffsetBase.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MemoryViewControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "MemoryViewControl"
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.uiStartAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.uiEndAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiNumBytes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.uiDisplayMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.uiEndianFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        CType(Me.uiRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraScrollableControl2.ResumeLayout(False)
        Me.XtraScrollableControl2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.uiDefaultDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatic2.ResumeLayout(False)
        Me.grpStatic2.PerformLayout()
        Me.uiEngUnits.ResumeLayout(False)
        Me.uiEngUnits.PerformLayout()
        CType(Me.uiUnitPrecision.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiUnitScaleFactor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiUnitOffset.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiStringUnits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiData As System.Windows.Forms.DataGridView
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents uiMainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents uiFileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiViewMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiViewEditMode As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents OffsetBase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Private WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents uiEngUnits As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiToolsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiExport As DevExpress.XtraBars.BarButtonItem
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents lblStatic5 As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents uiEndianFormat As DevExpress.XtraEditors.RadioGroup
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiEndAddressRadio As System.Windows.Forms.RadioButton
    Private WithEvents uiNumBytesRadio As System.Windows.Forms.RadioButton
    Private WithEvents uiEndAddress As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiNumBytes As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiStartAddress As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiDisplayMode As CustomControls.BaslerRadioGroup
    Private WithEvents uiRead As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiRefreshInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiEnableRefresh As System.Windows.Forms.CheckBox
    Private WithEvents uiDefaultDisplay As CustomControls.BaslerRadioGroup
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents grpStatic2 As System.Windows.Forms.GroupBox
    Private WithEvents uiDisplayEngUnits As System.Windows.Forms.CheckBox
    Private WithEvents lblStatic3 As System.Windows.Forms.Label
    Private WithEvents lblStatic4 As System.Windows.Forms.Label
    Private WithEvents lblStatic6 As System.Windows.Forms.Label
    Private WithEvents uiAppyEngrUnits As System.Windows.Forms.Button
    Private WithEvents uiStringUnits As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiUnitPrecision As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiUnitScaleFactor As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiUnitOffset As DevExpress.XtraEditors.TextEdit
End Class
