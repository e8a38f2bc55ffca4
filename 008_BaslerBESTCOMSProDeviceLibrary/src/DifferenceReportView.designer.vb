Partial Class DifferenceReportView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DifferenceReportView))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.uiPortData = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand2 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colBlockNumber1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPortName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPortNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPortTypeString = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPortType = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiLeftPortSettings = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colLeftPortName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftPortNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftPortTypeString = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftAssignment = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiCopyRightButton = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.colLeftUserDescription1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiRightPortSettings = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colRightPortName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightPortNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightPortTypeString = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightAssignment = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiCopyLeftButton = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.colRightUserDescription1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colPortDifferenceExists = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colSortOrder = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiReportControl = New DevExpress.XtraGrid.GridControl()
        Me.ConfigDifferencesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ConfigDifferences = New Basler.BESTCOMSPro.DeviceLibrary.ConfigDifferences()
        Me.uiBlockInfoData = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.uiBlockInfoLeftBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colBlockName1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colBlockNumber2 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftKey = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftValue = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiBlockInfoRightBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colRightKey = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightValue = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiReportData = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand1 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colBlockName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colBlockNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiLeftSettingsBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colLeftBlockName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftBlockNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftBlockType = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftStrategy = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftOrder = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftUserDescription = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.uiRightSettingsBand = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colRightBlockName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightBlockNumber = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightBlockType = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightStrategy = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightOrder = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightUserDescription = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colLeftBlockGroupId = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colRightBlockGroupId = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.colBlockDifference = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.uiShowDifferencesOnly = New DevExpress.XtraBars.BarCheckItem()
        Me.uiIgnoreAssgmtDiff = New DevExpress.XtraBars.BarCheckItem()
        Me.uiIgnoreUserDescDiff = New DevExpress.XtraBars.BarCheckItem()
        Me.uiIgnoreExecStrategyDiff = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.uiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.uiBlockGroupFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.uiTextReport = New DevExpress.XtraBars.BarButtonItem()
        Me.uiDebugMenu = New DevExpress.XtraBars.BarSubItem()
        Me.uiLeftDetailReport = New DevExpress.XtraBars.BarButtonItem()
        Me.uiRightDetailReport = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.uiFilterStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPanel1 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiShowDifferences = New System.Windows.Forms.CheckBox()
        Me.uiReadonlyButtonEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.uiQuestionButton = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.uiProductInfo = New DevExpress.XtraGrid.GridControl()
        Me.uiProductInfoView = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.colCaption = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colControllerType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDeviceType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAppVersion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAppDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBootVersion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBootDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiSplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.Basler.BESTCOMSPro.DeviceLibrary.DifferenceReportWaitForm), True, True)
        Me.uiToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.uiPortData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCopyRightButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCopyLeftButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiReportControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfigDifferencesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfigDifferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiBlockInfoData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiReportData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel1.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.uiReadonlyButtonEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiQuestionButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.uiProductInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiProductInfoView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiPortData
        '
        Me.uiPortData.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand2, Me.uiLeftPortSettings, Me.uiRightPortSettings})
        Me.uiPortData.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colSortOrder, Me.colBlockNumber1, Me.colPortType, Me.colPortName, Me.colPortNumber, Me.colPortTypeString, Me.colLeftPortName, Me.colLeftPortNumber, Me.colLeftPortTypeString, Me.colLeftAssignment, Me.colLeftUserDescription1, Me.colRightPortName, Me.colRightPortNumber, Me.colRightPortTypeString, Me.colRightAssignment, Me.colRightUserDescription1, Me.colPortDifferenceExists})
        Me.uiPortData.GridControl = Me.uiReportControl
        Me.uiPortData.Name = "uiPortData"
        Me.uiPortData.OptionsCustomization.AllowBandMoving = False
        Me.uiPortData.OptionsCustomization.AllowColumnMoving = False
        Me.uiPortData.OptionsCustomization.AllowFilter = False
        Me.uiPortData.OptionsCustomization.AllowGroup = False
        Me.uiPortData.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiPortData.OptionsCustomization.ShowBandsInCustomizationForm = False
        Me.uiPortData.OptionsFilter.AllowFilterEditor = False
        Me.uiPortData.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.uiPortData.OptionsView.ShowGroupPanel = False
        Me.uiPortData.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colSortOrder, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.uiPortData.SynchronizeClones = False
        '
        'GridBand2
        '
        Me.GridBand2.Columns.Add(Me.colBlockNumber1)
        Me.GridBand2.Columns.Add(Me.colPortName)
        Me.GridBand2.Columns.Add(Me.colPortNumber)
        Me.GridBand2.Columns.Add(Me.colPortTypeString)
        Me.GridBand2.Columns.Add(Me.colPortType)
        resources.ApplyResources(Me.GridBand2, "GridBand2")
        Me.GridBand2.OptionsBand.AllowMove = False
        Me.GridBand2.VisibleIndex = -1
        '
        'colBlockNumber1
        '
        Me.colBlockNumber1.FieldName = "BlockNumber"
        Me.colBlockNumber1.Name = "colBlockNumber1"
        Me.colBlockNumber1.OptionsColumn.AllowEdit = False
        '
        'colPortName
        '
        resources.ApplyResources(Me.colPortName, "colPortName")
        Me.colPortName.FieldName = "PortName"
        Me.colPortName.Name = "colPortName"
        Me.colPortName.OptionsColumn.AllowEdit = False
        '
        'colPortNumber
        '
        Me.colPortNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colPortNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colPortNumber, "colPortNumber")
        Me.colPortNumber.FieldName = "PortNumber"
        Me.colPortNumber.Name = "colPortNumber"
        Me.colPortNumber.OptionsColumn.AllowEdit = False
        '
        'colPortTypeString
        '
        resources.ApplyResources(Me.colPortTypeString, "colPortTypeString")
        Me.colPortTypeString.FieldName = "PortTypeString"
        Me.colPortTypeString.Name = "colPortTypeString"
        Me.colPortTypeString.OptionsColumn.AllowEdit = False
        '
        'colPortType
        '
        Me.colPortType.FieldName = "PortType"
        Me.colPortType.Name = "colPortType"
        Me.colPortType.OptionsColumn.AllowEdit = False
        '
        'uiLeftPortSettings
        '
        resources.ApplyResources(Me.uiLeftPortSettings, "uiLeftPortSettings")
        Me.uiLeftPortSettings.Columns.Add(Me.colLeftPortName)
        Me.uiLeftPortSettings.Columns.Add(Me.colLeftPortNumber)
        Me.uiLeftPortSettings.Columns.Add(Me.colLeftPortTypeString)
        Me.uiLeftPortSettings.Columns.Add(Me.colLeftAssignment)
        Me.uiLeftPortSettings.Columns.Add(Me.colLeftUserDescription1)
        Me.uiLeftPortSettings.VisibleIndex = 0
        '
        'colLeftPortName
        '
        resources.ApplyResources(Me.colLeftPortName, "colLeftPortName")
        Me.colLeftPortName.FieldName = "LeftPortName"
        Me.colLeftPortName.Name = "colLeftPortName"
        Me.colLeftPortName.OptionsColumn.AllowEdit = False
        '
        'colLeftPortNumber
        '
        Me.colLeftPortNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colLeftPortNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colLeftPortNumber, "colLeftPortNumber")
        Me.colLeftPortNumber.FieldName = "LeftPortNumber"
        Me.colLeftPortNumber.Name = "colLeftPortNumber"
        Me.colLeftPortNumber.OptionsColumn.AllowEdit = False
        '
        'colLeftPortTypeString
        '
        resources.ApplyResources(Me.colLeftPortTypeString, "colLeftPortTypeString")
        Me.colLeftPortTypeString.FieldName = "LeftPortTypeString"
        Me.colLeftPortTypeString.Name = "colLeftPortTypeString"
        Me.colLeftPortTypeString.OptionsColumn.AllowEdit = False
        '
        'colLeftAssignment
        '
        resources.ApplyResources(Me.colLeftAssignment, "colLeftAssignment")
        Me.colLeftAssignment.ColumnEdit = Me.uiCopyRightButton
        Me.colLeftAssignment.FieldName = "LeftAssignment"
        Me.colLeftAssignment.Name = "colLeftAssignment"
        Me.colLeftAssignment.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'uiCopyRightButton
        '
        resources.ApplyResources(Me.uiCopyRightButton, "uiCopyRightButton")
        Me.uiCopyRightButton.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiCopyRightButton.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiCopyRightButton.Buttons1"), CType(resources.GetObject("uiCopyRightButton.Buttons2"), Integer), CType(resources.GetObject("uiCopyRightButton.Buttons3"), Boolean), CType(resources.GetObject("uiCopyRightButton.Buttons4"), Boolean), CType(resources.GetObject("uiCopyRightButton.Buttons5"), Boolean), CType(resources.GetObject("uiCopyRightButton.Buttons6"), DevExpress.XtraEditors.ImageLocation), My.Resources.Resources.ArrowRight, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, resources.GetString("uiCopyRightButton.Buttons7"), resources.GetObject("uiCopyRightButton.Buttons8"), CType(resources.GetObject("uiCopyRightButton.Buttons9"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiCopyRightButton.Buttons10"), Boolean))})
        Me.uiCopyRightButton.Name = "uiCopyRightButton"
        Me.uiCopyRightButton.ReadOnly = True
        Me.uiCopyRightButton.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'colLeftUserDescription1
        '
        resources.ApplyResources(Me.colLeftUserDescription1, "colLeftUserDescription1")
        Me.colLeftUserDescription1.ColumnEdit = Me.uiCopyRightButton
        Me.colLeftUserDescription1.FieldName = "LeftUserDescription"
        Me.colLeftUserDescription1.Name = "colLeftUserDescription1"
        Me.colLeftUserDescription1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'uiRightPortSettings
        '
        resources.ApplyResources(Me.uiRightPortSettings, "uiRightPortSettings")
        Me.uiRightPortSettings.Columns.Add(Me.colRightPortName)
        Me.uiRightPortSettings.Columns.Add(Me.colRightPortNumber)
        Me.uiRightPortSettings.Columns.Add(Me.colRightPortTypeString)
        Me.uiRightPortSettings.Columns.Add(Me.colRightAssignment)
        Me.uiRightPortSettings.Columns.Add(Me.colRightUserDescription1)
        Me.uiRightPortSettings.Columns.Add(Me.colPortDifferenceExists)
        Me.uiRightPortSettings.VisibleIndex = 1
        '
        'colRightPortName
        '
        resources.ApplyResources(Me.colRightPortName, "colRightPortName")
        Me.colRightPortName.FieldName = "RightPortName"
        Me.colRightPortName.Name = "colRightPortName"
        Me.colRightPortName.OptionsColumn.AllowEdit = False
        '
        'colRightPortNumber
        '
        Me.colRightPortNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colRightPortNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colRightPortNumber, "colRightPortNumber")
        Me.colRightPortNumber.FieldName = "RightPortNumber"
        Me.colRightPortNumber.Name = "colRightPortNumber"
        Me.colRightPortNumber.OptionsColumn.AllowEdit = False
        '
        'colRightPortTypeString
        '
        resources.ApplyResources(Me.colRightPortTypeString, "colRightPortTypeString")
        Me.colRightPortTypeString.FieldName = "RightPortTypeString"
        Me.colRightPortTypeString.Name = "colRightPortTypeString"
        Me.colRightPortTypeString.OptionsColumn.AllowEdit = False
        '
        'colRightAssignment
        '
        resources.ApplyResources(Me.colRightAssignment, "colRightAssignment")
        Me.colRightAssignment.ColumnEdit = Me.uiCopyLeftButton
        Me.colRightAssignment.FieldName = "RightAssignment"
        Me.colRightAssignment.Name = "colRightAssignment"
        Me.colRightAssignment.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'uiCopyLeftButton
        '
        resources.ApplyResources(Me.uiCopyLeftButton, "uiCopyLeftButton")
        Me.uiCopyLeftButton.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiCopyLeftButton.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiCopyLeftButton.Buttons1"), CType(resources.GetObject("uiCopyLeftButton.Buttons2"), Integer), CType(resources.GetObject("uiCopyLeftButton.Buttons3"), Boolean), CType(resources.GetObject("uiCopyLeftButton.Buttons4"), Boolean), CType(resources.GetObject("uiCopyLeftButton.Buttons5"), Boolean), CType(resources.GetObject("uiCopyLeftButton.Buttons6"), DevExpress.XtraEditors.ImageLocation), My.Resources.Resources.ArrowLeft, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, resources.GetString("uiCopyLeftButton.Buttons7"), resources.GetObject("uiCopyLeftButton.Buttons8"), CType(resources.GetObject("uiCopyLeftButton.Buttons9"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiCopyLeftButton.Buttons10"), Boolean))})
        Me.uiCopyLeftButton.Name = "uiCopyLeftButton"
        Me.uiCopyLeftButton.ReadOnly = True
        Me.uiCopyLeftButton.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'colRightUserDescription1
        '
        resources.ApplyResources(Me.colRightUserDescription1, "colRightUserDescription1")
        Me.colRightUserDescription1.ColumnEdit = Me.uiCopyLeftButton
        Me.colRightUserDescription1.FieldName = "RightUserDescription"
        Me.colRightUserDescription1.Name = "colRightUserDescription1"
        Me.colRightUserDescription1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'colPortDifferenceExists
        '
        resources.ApplyResources(Me.colPortDifferenceExists, "colPortDifferenceExists")
        Me.colPortDifferenceExists.FieldName = "DifferenceExists"
        Me.colPortDifferenceExists.Name = "colPortDifferenceExists"
        '
        'colSortOrder
        '
        Me.colSortOrder.FieldName = "SortOrder"
        Me.colSortOrder.Name = "colSortOrder"
        Me.colSortOrder.OptionsColumn.AllowEdit = False
        '
        'uiReportControl
        '
        resources.ApplyResources(Me.uiReportControl, "uiReportControl")
        Me.uiReportControl.DataSource = Me.ConfigDifferencesBindingSource
        GridLevelNode1.LevelTemplate = Me.uiPortData
        GridLevelNode1.RelationName = "Ports"
        GridLevelNode2.LevelTemplate = Me.uiBlockInfoData
        GridLevelNode2.RelationName = "BlockInfo"
        Me.uiReportControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        Me.uiReportControl.MainView = Me.uiReportData
        Me.uiReportControl.MenuManager = Me.BarManager1
        Me.uiReportControl.Name = "uiReportControl"
        Me.uiReportControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiCopyRightButton, Me.uiCopyLeftButton, Me.uiReadonlyButtonEdit, Me.uiQuestionButton})
        Me.uiReportControl.ToolTipController = Me.uiToolTipController
        Me.uiReportControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiBlockInfoData, Me.uiReportData, Me.uiPortData})
        '
        'ConfigDifferencesBindingSource
        '
        Me.ConfigDifferencesBindingSource.DataSource = Me.ConfigDifferences
        Me.ConfigDifferencesBindingSource.Position = 0
        '
        'ConfigDifferences
        '
        Me.ConfigDifferences.DataSetName = "ConfigDifferences"
        Me.ConfigDifferences.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'uiBlockInfoData
        '
        Me.uiBlockInfoData.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.uiBlockInfoLeftBand, Me.uiBlockInfoRightBand})
        Me.uiBlockInfoData.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colBlockName1, Me.colBlockNumber2, Me.colLeftKey, Me.colLeftValue, Me.colRightKey, Me.colRightValue})
        Me.uiBlockInfoData.GridControl = Me.uiReportControl
        Me.uiBlockInfoData.Name = "uiBlockInfoData"
        Me.uiBlockInfoData.OptionsBehavior.Editable = False
        Me.uiBlockInfoData.OptionsCustomization.AllowBandMoving = False
        Me.uiBlockInfoData.OptionsCustomization.AllowColumnMoving = False
        Me.uiBlockInfoData.OptionsCustomization.AllowFilter = False
        Me.uiBlockInfoData.OptionsCustomization.AllowGroup = False
        Me.uiBlockInfoData.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiBlockInfoData.OptionsCustomization.ShowBandsInCustomizationForm = False
        Me.uiBlockInfoData.OptionsFilter.AllowFilterEditor = False
        Me.uiBlockInfoData.OptionsMenu.EnableFooterMenu = False
        Me.uiBlockInfoData.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiBlockInfoData.OptionsView.ShowColumnHeaders = False
        Me.uiBlockInfoData.OptionsView.ShowGroupPanel = False
        '
        'uiBlockInfoLeftBand
        '
        resources.ApplyResources(Me.uiBlockInfoLeftBand, "uiBlockInfoLeftBand")
        Me.uiBlockInfoLeftBand.Columns.Add(Me.colBlockName1)
        Me.uiBlockInfoLeftBand.Columns.Add(Me.colBlockNumber2)
        Me.uiBlockInfoLeftBand.Columns.Add(Me.colLeftKey)
        Me.uiBlockInfoLeftBand.Columns.Add(Me.colLeftValue)
        Me.uiBlockInfoLeftBand.OptionsBand.AllowMove = False
        Me.uiBlockInfoLeftBand.VisibleIndex = 0
        '
        'colBlockName1
        '
        Me.colBlockName1.FieldName = "BlockName"
        Me.colBlockName1.Name = "colBlockName1"
        '
        'colBlockNumber2
        '
        Me.colBlockNumber2.FieldName = "BlockNumber"
        Me.colBlockNumber2.Name = "colBlockNumber2"
        '
        'colLeftKey
        '
        resources.ApplyResources(Me.colLeftKey, "colLeftKey")
        Me.colLeftKey.FieldName = "LeftKey"
        Me.colLeftKey.Name = "colLeftKey"
        Me.colLeftKey.OptionsColumn.ShowCaption = False
        '
        'colLeftValue
        '
        resources.ApplyResources(Me.colLeftValue, "colLeftValue")
        Me.colLeftValue.FieldName = "LeftValue"
        Me.colLeftValue.Name = "colLeftValue"
        Me.colLeftValue.OptionsColumn.ShowCaption = False
        '
        'uiBlockInfoRightBand
        '
        resources.ApplyResources(Me.uiBlockInfoRightBand, "uiBlockInfoRightBand")
        Me.uiBlockInfoRightBand.Columns.Add(Me.colRightKey)
        Me.uiBlockInfoRightBand.Columns.Add(Me.colRightValue)
        Me.uiBlockInfoRightBand.VisibleIndex = 1
        '
        'colRightKey
        '
        resources.ApplyResources(Me.colRightKey, "colRightKey")
        Me.colRightKey.FieldName = "RightKey"
        Me.colRightKey.Name = "colRightKey"
        Me.colRightKey.OptionsColumn.ShowCaption = False
        '
        'colRightValue
        '
        resources.ApplyResources(Me.colRightValue, "colRightValue")
        Me.colRightValue.FieldName = "RightValue"
        Me.colRightValue.Name = "colRightValue"
        Me.colRightValue.OptionsColumn.ShowCaption = False
        '
        'uiReportData
        '
        Me.uiReportData.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand1, Me.uiLeftSettingsBand, Me.uiRightSettingsBand})
        Me.uiReportData.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colBlockName, Me.colBlockNumber, Me.colLeftBlockName, Me.colLeftBlockNumber, Me.colLeftBlockType, Me.colLeftStrategy, Me.colLeftOrder, Me.colLeftUserDescription, Me.colLeftBlockGroupId, Me.colRightBlockName, Me.colRightBlockNumber, Me.colRightBlockType, Me.colRightStrategy, Me.colRightOrder, Me.colRightUserDescription, Me.colRightBlockGroupId, Me.colBlockDifference})
        Me.uiReportData.CustomizationFormBounds = New System.Drawing.Rectangle(1053, 533, 222, 221)
        Me.uiReportData.GridControl = Me.uiReportControl
        Me.uiReportData.Name = "uiReportData"
        Me.uiReportData.OptionsCustomization.AllowBandMoving = False
        Me.uiReportData.OptionsCustomization.AllowColumnMoving = False
        Me.uiReportData.OptionsCustomization.AllowFilter = False
        Me.uiReportData.OptionsCustomization.AllowGroup = False
        Me.uiReportData.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiReportData.OptionsCustomization.ShowBandsInCustomizationForm = False
        Me.uiReportData.OptionsMenu.EnableFooterMenu = False
        Me.uiReportData.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiReportData.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiReportData.OptionsPrint.ExpandAllDetails = True
        Me.uiReportData.OptionsPrint.PrintDetails = True
        Me.uiReportData.OptionsPrint.PrintPreview = True
        Me.uiReportData.OptionsSelection.MultiSelect = True
        Me.uiReportData.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.uiReportData.OptionsView.ShowGroupPanel = False
        Me.uiReportData.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colBlockNumber, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GridBand1
        '
        Me.GridBand1.Columns.Add(Me.colBlockName)
        Me.GridBand1.Columns.Add(Me.colBlockNumber)
        resources.ApplyResources(Me.GridBand1, "GridBand1")
        Me.GridBand1.OptionsBand.AllowMove = False
        Me.GridBand1.VisibleIndex = -1
        '
        'colBlockName
        '
        Me.colBlockName.FieldName = "BlockName"
        Me.colBlockName.Name = "colBlockName"
        '
        'colBlockNumber
        '
        Me.colBlockNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colBlockNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colBlockNumber.FieldName = "BlockNumber"
        Me.colBlockNumber.Name = "colBlockNumber"
        '
        'uiLeftSettingsBand
        '
        resources.ApplyResources(Me.uiLeftSettingsBand, "uiLeftSettingsBand")
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftBlockName)
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftBlockNumber)
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftBlockType)
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftStrategy)
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftOrder)
        Me.uiLeftSettingsBand.Columns.Add(Me.colLeftUserDescription)
        Me.uiLeftSettingsBand.VisibleIndex = 0
        '
        'colLeftBlockName
        '
        resources.ApplyResources(Me.colLeftBlockName, "colLeftBlockName")
        Me.colLeftBlockName.FieldName = "LeftBlockName"
        Me.colLeftBlockName.Name = "colLeftBlockName"
        Me.colLeftBlockName.OptionsColumn.AllowEdit = False
        '
        'colLeftBlockNumber
        '
        resources.ApplyResources(Me.colLeftBlockNumber, "colLeftBlockNumber")
        Me.colLeftBlockNumber.FieldName = "LeftBlockNumber"
        Me.colLeftBlockNumber.Name = "colLeftBlockNumber"
        Me.colLeftBlockNumber.OptionsColumn.AllowEdit = False
        Me.colLeftBlockNumber.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'colLeftBlockType
        '
        resources.ApplyResources(Me.colLeftBlockType, "colLeftBlockType")
        Me.colLeftBlockType.FieldName = "LeftBlockType"
        Me.colLeftBlockType.Name = "colLeftBlockType"
        Me.colLeftBlockType.OptionsColumn.AllowEdit = False
        '
        'colLeftStrategy
        '
        resources.ApplyResources(Me.colLeftStrategy, "colLeftStrategy")
        Me.colLeftStrategy.FieldName = "LeftStrategy"
        Me.colLeftStrategy.Name = "colLeftStrategy"
        Me.colLeftStrategy.OptionsColumn.AllowEdit = False
        '
        'colLeftOrder
        '
        Me.colLeftOrder.AppearanceCell.Options.UseTextOptions = True
        Me.colLeftOrder.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colLeftOrder, "colLeftOrder")
        Me.colLeftOrder.FieldName = "LeftOrder"
        Me.colLeftOrder.Name = "colLeftOrder"
        Me.colLeftOrder.OptionsColumn.AllowEdit = False
        Me.colLeftOrder.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'colLeftUserDescription
        '
        resources.ApplyResources(Me.colLeftUserDescription, "colLeftUserDescription")
        Me.colLeftUserDescription.ColumnEdit = Me.uiCopyRightButton
        Me.colLeftUserDescription.FieldName = "LeftUserDescription"
        Me.colLeftUserDescription.Name = "colLeftUserDescription"
        Me.colLeftUserDescription.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'uiRightSettingsBand
        '
        resources.ApplyResources(Me.uiRightSettingsBand, "uiRightSettingsBand")
        Me.uiRightSettingsBand.Columns.Add(Me.colRightBlockName)
        Me.uiRightSettingsBand.Columns.Add(Me.colRightBlockNumber)
        Me.uiRightSettingsBand.Columns.Add(Me.colRightBlockType)
        Me.uiRightSettingsBand.Columns.Add(Me.colRightStrategy)
        Me.uiRightSettingsBand.Columns.Add(Me.colRightOrder)
        Me.uiRightSettingsBand.Columns.Add(Me.colRightUserDescription)
        Me.uiRightSettingsBand.VisibleIndex = 1
        '
        'colRightBlockName
        '
        resources.ApplyResources(Me.colRightBlockName, "colRightBlockName")
        Me.colRightBlockName.FieldName = "RightBlockName"
        Me.colRightBlockName.Name = "colRightBlockName"
        Me.colRightBlockName.OptionsColumn.AllowEdit = False
        '
        'colRightBlockNumber
        '
        resources.ApplyResources(Me.colRightBlockNumber, "colRightBlockNumber")
        Me.colRightBlockNumber.FieldName = "RightBlockNumber"
        Me.colRightBlockNumber.Name = "colRightBlockNumber"
        Me.colRightBlockNumber.OptionsColumn.AllowEdit = False
        Me.colRightBlockNumber.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'colRightBlockType
        '
        resources.ApplyResources(Me.colRightBlockType, "colRightBlockType")
        Me.colRightBlockType.FieldName = "RightBlockType"
        Me.colRightBlockType.Name = "colRightBlockType"
        Me.colRightBlockType.OptionsColumn.AllowEdit = False
        '
        'colRightStrategy
        '
        resources.ApplyResources(Me.colRightStrategy, "colRightStrategy")
        Me.colRightStrategy.FieldName = "RightStrategy"
        Me.colRightStrategy.Name = "colRightStrategy"
        Me.colRightStrategy.OptionsColumn.AllowEdit = False
        '
        'colRightOrder
        '
        Me.colRightOrder.AppearanceCell.Options.UseTextOptions = True
        Me.colRightOrder.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.colRightOrder, "colRightOrder")
        Me.colRightOrder.FieldName = "RightOrder"
        Me.colRightOrder.Name = "colRightOrder"
        Me.colRightOrder.OptionsColumn.AllowEdit = False
        Me.colRightOrder.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'colRightUserDescription
        '
        resources.ApplyResources(Me.colRightUserDescription, "colRightUserDescription")
        Me.colRightUserDescription.ColumnEdit = Me.uiCopyLeftButton
        Me.colRightUserDescription.FieldName = "RightUserDescription"
        Me.colRightUserDescription.Name = "colRightUserDescription"
        Me.colRightUserDescription.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'colLeftBlockGroupId
        '
        resources.ApplyResources(Me.colLeftBlockGroupId, "colLeftBlockGroupId")
        Me.colLeftBlockGroupId.FieldName = "BlockDifferences.LeftBlockGroupId"
        Me.colLeftBlockGroupId.Name = "colLeftBlockGroupId"
        '
        'colRightBlockGroupId
        '
        Me.colRightBlockGroupId.FieldName = "RightBlockGroupId"
        Me.colRightBlockGroupId.Name = "colRightBlockGroupId"
        '
        'colBlockDifference
        '
        resources.ApplyResources(Me.colBlockDifference, "colBlockDifference")
        Me.colBlockDifference.FieldName = "DifferenceExists"
        Me.colBlockDifference.Name = "colBlockDifference"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem2, Me.uiShowDifferencesOnly, Me.uiIgnoreAssgmtDiff, Me.uiIgnoreUserDescDiff, Me.uiIgnoreExecStrategyDiff, Me.BarSubItem1, Me.uiPrint, Me.uiBlockGroupFilters, Me.uiFilterStatus, Me.uiDebugMenu, Me.uiLeftDetailReport, Me.uiRightDetailReport, Me.uiTextReport})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 20
        Me.BarManager1.StatusBar = Me.Bar1
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.uiDebugMenu)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'BarSubItem2
        '
        resources.ApplyResources(Me.BarSubItem2, "BarSubItem2")
        Me.BarSubItem2.Id = 2
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiShowDifferencesOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.uiIgnoreAssgmtDiff, True), New DevExpress.XtraBars.LinkPersistInfo(Me.uiIgnoreUserDescDiff), New DevExpress.XtraBars.LinkPersistInfo(Me.uiIgnoreExecStrategyDiff)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'uiShowDifferencesOnly
        '
        resources.ApplyResources(Me.uiShowDifferencesOnly, "uiShowDifferencesOnly")
        Me.uiShowDifferencesOnly.Id = 3
        Me.uiShowDifferencesOnly.Name = "uiShowDifferencesOnly"
        '
        'uiIgnoreAssgmtDiff
        '
        resources.ApplyResources(Me.uiIgnoreAssgmtDiff, "uiIgnoreAssgmtDiff")
        Me.uiIgnoreAssgmtDiff.Id = 4
        Me.uiIgnoreAssgmtDiff.Name = "uiIgnoreAssgmtDiff"
        '
        'uiIgnoreUserDescDiff
        '
        resources.ApplyResources(Me.uiIgnoreUserDescDiff, "uiIgnoreUserDescDiff")
        Me.uiIgnoreUserDescDiff.Id = 5
        Me.uiIgnoreUserDescDiff.Name = "uiIgnoreUserDescDiff"
        '
        'uiIgnoreExecStrategyDiff
        '
        resources.ApplyResources(Me.uiIgnoreExecStrategyDiff, "uiIgnoreExecStrategyDiff")
        Me.uiIgnoreExecStrategyDiff.Id = 6
        Me.uiIgnoreExecStrategyDiff.Name = "uiIgnoreExecStrategyDiff"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 9
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.uiBlockGroupFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.uiTextReport)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'uiPrint
        '
        resources.ApplyResources(Me.uiPrint, "uiPrint")
        Me.uiPrint.Id = 11
        Me.uiPrint.Name = "uiPrint"
        '
        'uiBlockGroupFilters
        '
        resources.ApplyResources(Me.uiBlockGroupFilters, "uiBlockGroupFilters")
        Me.uiBlockGroupFilters.Id = 12
        Me.uiBlockGroupFilters.Name = "uiBlockGroupFilters"
        '
        'uiTextReport
        '
        resources.ApplyResources(Me.uiTextReport, "uiTextReport")
        Me.uiTextReport.Id = 19
        Me.uiTextReport.Name = "uiTextReport"
        '
        'uiDebugMenu
        '
        resources.ApplyResources(Me.uiDebugMenu, "uiDebugMenu")
        Me.uiDebugMenu.Id = 14
        Me.uiDebugMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiLeftDetailReport), New DevExpress.XtraBars.LinkPersistInfo(Me.uiRightDetailReport)})
        Me.uiDebugMenu.Name = "uiDebugMenu"
        '
        'uiLeftDetailReport
        '
        resources.ApplyResources(Me.uiLeftDetailReport, "uiLeftDetailReport")
        Me.uiLeftDetailReport.Id = 15
        Me.uiLeftDetailReport.Name = "uiLeftDetailReport"
        '
        'uiRightDetailReport
        '
        resources.ApplyResources(Me.uiRightDetailReport, "uiRightDetailReport")
        Me.uiRightDetailReport.Id = 16
        Me.uiRightDetailReport.Name = "uiRightDetailReport"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 3"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiFilterStatus)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.DrawSizeGrip = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        '
        'uiFilterStatus
        '
        resources.ApplyResources(Me.uiFilterStatus, "uiFilterStatus")
        Me.uiFilterStatus.Id = 13
        Me.uiFilterStatus.Name = "uiFilterStatus"
        Me.uiFilterStatus.TextAlignment = System.Drawing.StringAlignment.Near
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
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1})
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.ID = New System.Guid("913a74f8-ad97-49db-a505-8cc2c6adf545")
        resources.ApplyResources(Me.DockPanel1, "DockPanel1")
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(272, 200)
        Me.DockPanel1.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.SavedIndex = 0
        Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.uiShowDifferences)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'uiShowDifferences
        '
        resources.ApplyResources(Me.uiShowDifferences, "uiShowDifferences")
        Me.uiShowDifferences.Checked = True
        Me.uiShowDifferences.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowDifferences.Name = "uiShowDifferences"
        Me.uiShowDifferences.UseVisualStyleBackColor = True
        '
        'uiReadonlyButtonEdit
        '
        resources.ApplyResources(Me.uiReadonlyButtonEdit, "uiReadonlyButtonEdit")
        Me.uiReadonlyButtonEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiReadonlyButtonEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiReadonlyButtonEdit.Buttons1"), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons2"), Integer), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons3"), Boolean), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons4"), Boolean), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons5"), Boolean), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons6"), DevExpress.XtraEditors.ImageLocation), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons7"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject3, resources.GetString("uiReadonlyButtonEdit.Buttons8"), resources.GetObject("uiReadonlyButtonEdit.Buttons9"), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons10"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiReadonlyButtonEdit.Buttons11"), Boolean))})
        Me.uiReadonlyButtonEdit.Name = "uiReadonlyButtonEdit"
        Me.uiReadonlyButtonEdit.ReadOnly = True
        Me.uiReadonlyButtonEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'uiQuestionButton
        '
        resources.ApplyResources(Me.uiQuestionButton, "uiQuestionButton")
        Me.uiQuestionButton.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiQuestionButton.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiQuestionButton.Buttons1"), CType(resources.GetObject("uiQuestionButton.Buttons2"), Integer), CType(resources.GetObject("uiQuestionButton.Buttons3"), Boolean), CType(resources.GetObject("uiQuestionButton.Buttons4"), Boolean), CType(resources.GetObject("uiQuestionButton.Buttons5"), Boolean), CType(resources.GetObject("uiQuestionButton.Buttons6"), DevExpress.XtraEditors.ImageLocation), My.Resources.Resources.question, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject4, resources.GetString("uiQuestionButton.Buttons7"), resources.GetObject("uiQuestionButton.Buttons8"), CType(resources.GetObject("uiQuestionButton.Buttons9"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiQuestionButton.Buttons10"), Boolean))})
        Me.uiQuestionButton.Name = "uiQuestionButton"
        Me.uiQuestionButton.ReadOnly = True
        Me.uiQuestionButton.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.uiReportControl)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.uiProductInfo)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'uiProductInfo
        '
        resources.ApplyResources(Me.uiProductInfo, "uiProductInfo")
        Me.uiProductInfo.DataSource = Me.ConfigDifferencesBindingSource
        Me.uiProductInfo.MainView = Me.uiProductInfoView
        Me.uiProductInfo.Name = "uiProductInfo"
        Me.uiProductInfo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiProductInfoView})
        '
        'uiProductInfoView
        '
        Me.uiProductInfoView.CardWidth = 450
        Me.uiProductInfoView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCaption, Me.colControllerType, Me.colDeviceType, Me.colAppVersion, Me.colAppDate, Me.colBootVersion, Me.colBootDate})
        Me.uiProductInfoView.FocusedCardTopFieldIndex = 0
        Me.uiProductInfoView.GridControl = Me.uiProductInfo
        Me.uiProductInfoView.MaximumCardRows = 1
        Me.uiProductInfoView.Name = "uiProductInfoView"
        Me.uiProductInfoView.OptionsBehavior.AllowExpandCollapse = False
        Me.uiProductInfoView.OptionsBehavior.Editable = False
        Me.uiProductInfoView.OptionsView.ShowCardExpandButton = False
        Me.uiProductInfoView.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.uiProductInfoView.OptionsView.ShowQuickCustomizeButton = False
        '
        'colCaption
        '
        Me.colCaption.FieldName = "Caption"
        Me.colCaption.Name = "colCaption"
        '
        'colControllerType
        '
        Me.colControllerType.FieldName = "ControllerType"
        Me.colControllerType.Name = "colControllerType"
        resources.ApplyResources(Me.colControllerType, "colControllerType")
        '
        'colDeviceType
        '
        Me.colDeviceType.FieldName = "DeviceType"
        Me.colDeviceType.Name = "colDeviceType"
        resources.ApplyResources(Me.colDeviceType, "colDeviceType")
        '
        'colAppVersion
        '
        Me.colAppVersion.FieldName = "AppVersion"
        Me.colAppVersion.Name = "colAppVersion"
        resources.ApplyResources(Me.colAppVersion, "colAppVersion")
        '
        'colAppDate
        '
        Me.colAppDate.FieldName = "AppDate"
        Me.colAppDate.Name = "colAppDate"
        resources.ApplyResources(Me.colAppDate, "colAppDate")
        '
        'colBootVersion
        '
        Me.colBootVersion.FieldName = "BootVersion"
        Me.colBootVersion.Name = "colBootVersion"
        resources.ApplyResources(Me.colBootVersion, "colBootVersion")
        '
        'colBootDate
        '
        Me.colBootDate.FieldName = "BootDate"
        Me.colBootDate.Name = "colBootDate"
        resources.ApplyResources(Me.colBootDate, "colBootDate")
        '
        'uiSplashScreenManager
        '
        Me.uiSplashScreenManager.ClosingDelay = 500
        '
        'DifferenceReportView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "DifferenceReportView"
        CType(Me.uiPortData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCopyRightButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCopyLeftButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiReportControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfigDifferencesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfigDifferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiBlockInfoData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiReportData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel1.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.DockPanel1_Container.PerformLayout()
        CType(Me.uiReadonlyButtonEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiQuestionButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.uiProductInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiProductInfoView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
