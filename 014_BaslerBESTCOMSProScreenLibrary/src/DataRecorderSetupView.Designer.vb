<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataRecorderSetupView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'UserControl overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim colColor As DevExpress.XtraTreeList.Columns.TreeListColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataRecorderSetupView))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiConfigSelect = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiBlockList = New DevExpress.XtraTreeList.TreeList()
        Me.colBlock = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiBlockSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.uiBufferAllocationGroup = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uiAllocation = New System.Windows.Forms.Label()
        Me.uiNotAllocated = New System.Windows.Forms.Label()
        Me.uiAllocatedCaption = New System.Windows.Forms.PictureBox()
        Me.uiNotAllocatedCaption = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiTotalDuration = New System.Windows.Forms.TextBox()
        Me.uiPostTriggerDuration = New System.Windows.Forms.TextBox()
        Me.uiPreTriggerDuration = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOverrideSampleCount = New System.Windows.Forms.CheckBox()
        Me.uiSampleCount = New DevExpress.XtraEditors.SpinEdit()
        Me.uiSampleCountLabel = New System.Windows.Forms.Label()
        Me.uiPreTriggerLabel = New System.Windows.Forms.Label()
        Me.lblStatic2 = New System.Windows.Forms.Label()
        Me.uiAssignBlock = New System.Windows.Forms.CheckBox()
        Me.uiPreTriggerCount = New DevExpress.XtraEditors.SpinEdit()
        Me.uiChannelCount = New DevExpress.XtraEditors.SpinEdit()
        Me.uiPostTriggerLabel = New System.Windows.Forms.Label()
        Me.uiSampleRateLabel = New System.Windows.Forms.Label()
        Me.uiSampleRate = New DevExpress.XtraEditors.SpinEdit()
        Me.uiPostTriggerCount = New DevExpress.XtraEditors.SpinEdit()
        Me.uiAllocationPnl = New System.Windows.Forms.Panel()
        Me.uiBufferPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ChannelListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EventRecorderDataSet = New Basler.BESTCOMSPro.ScreenLibrary.EventRecorderDataSet()
        Me.uiChannelGrid = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colBlockNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAssignment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.uiAssignmentPopupEditor = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.PopupContainerControl1 = New DevExpress.XtraEditors.PopupContainerControl()
        Me.uiAssignment = New Basler.BESTCOMSPro.ScreenLibrary.EventRecorderSelectControl()
        Me.colUserDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.uiTriggerPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTriggersControl = New DevExpress.XtraTab.XtraTabControl()
        Me.uiLogicTab = New DevExpress.XtraTab.XtraTabPage()
        Me.uiLogicTrigger = New Basler.BESTCOMSPro.ScreenLibrary.EventRecorderSelectControl()
        Me.uiFloatTab = New DevExpress.XtraTab.XtraTabPage()
        Me.uiFloatTrigger = New DevExpress.XtraEditors.ButtonEdit()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStaticFallLevel = New System.Windows.Forms.Label()
        Me.lblStaticRiseLevel = New System.Windows.Forms.Label()
        Me.uiRiseLevel = New DevExpress.XtraEditors.TextEdit()
        Me.uiFallLevel = New DevExpress.XtraEditors.TextEdit()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiEnableInput = New Basler.BESTCOMSPro.ScreenLibrary.EventRecorderSelectControl()
        Me.uiDataLoggerWarning = New System.Windows.Forms.Label()
        colColor = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.uiBlockList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiBlockSettings.SuspendLayout()
        Me.uiBufferAllocationGroup.SuspendLayout()
        CType(Me.uiAllocatedCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiNotAllocatedCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        CType(Me.uiSampleCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPreTriggerCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChannelCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSampleRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPostTriggerCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiAllocationPnl.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EventRecorderDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChannelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAssignmentPopupEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControl1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.uiTriggerPanel.SuspendLayout()
        CType(Me.uiTriggersControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTriggersControl.SuspendLayout()
        Me.uiLogicTab.SuspendLayout()
        Me.uiFloatTab.SuspendLayout()
        CType(Me.uiFloatTrigger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.uiRiseLevel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiFallLevel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'colColor
        '
        resources.ApplyResources(colColor, "colColor")
        colColor.Name = "colColor"
        colColor.OptionsColumn.AllowEdit = False
        colColor.OptionsColumn.AllowFocus = False
        colColor.OptionsColumn.AllowMove = False
        colColor.OptionsColumn.AllowMoveToCustomizationForm = False
        colColor.OptionsColumn.AllowSize = False
        colColor.OptionsColumn.AllowSort = False
        colColor.OptionsColumn.ShowInCustomizationForm = False
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.uiConfigSelect)
        Me.Panel1.Controls.Add(Me.uiHelp)
        Me.Panel1.Name = "Panel1"
        '
        'uiConfigSelect
        '
        resources.ApplyResources(Me.uiConfigSelect, "uiConfigSelect")
        Me.uiConfigSelect.Name = "uiConfigSelect"
        Me.uiConfigSelect.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiBlockList
        '
        Me.uiBlockList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colBlock, colColor})
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.Name = "uiBlockList"
        Me.uiBlockList.OptionsBehavior.AllowExpandOnDblClick = False
        Me.uiBlockList.OptionsBehavior.Editable = False
        Me.uiBlockList.OptionsBehavior.ImmediateEditor = False
        Me.uiBlockList.OptionsMenu.EnableColumnMenu = False
        Me.uiBlockList.OptionsMenu.EnableFooterMenu = False
        Me.uiBlockList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiBlockList.OptionsView.ExpandButtonCentered = False
        Me.uiBlockList.OptionsView.ShowButtons = False
        Me.uiBlockList.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.uiBlockList.OptionsView.ShowHorzLines = False
        Me.uiBlockList.OptionsView.ShowIndicator = False
        Me.uiBlockList.OptionsView.ShowRoot = False
        Me.uiBlockList.OptionsView.ShowVertLines = False
        '
        'colBlock
        '
        resources.ApplyResources(Me.colBlock, "colBlock")
        Me.colBlock.FieldName = "Block"
        Me.colBlock.Name = "colBlock"
        Me.colBlock.OptionsColumn.AllowEdit = False
        Me.colBlock.OptionsColumn.AllowMove = False
        Me.colBlock.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.colBlock.OptionsColumn.AllowSort = False
        Me.colBlock.OptionsColumn.ShowInCustomizationForm = False
        '
        'uiBlockSettings
        '
        resources.ApplyResources(Me.uiBlockSettings, "uiBlockSettings")
        Me.uiBlockSettings.Controls.Add(Me.uiBufferAllocationGroup, 0, 1)
        Me.uiBlockSettings.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.uiBlockSettings.Controls.Add(Me.uiAllocationPnl, 0, 0)
        Me.uiBlockSettings.Controls.Add(Me.GridControl1, 1, 3)
        Me.uiBlockSettings.Controls.Add(Me.Panel2, 1, 1)
        Me.uiBlockSettings.Name = "uiBlockSettings"
        '
        'uiBufferAllocationGroup
        '
        resources.ApplyResources(Me.uiBufferAllocationGroup, "uiBufferAllocationGroup")
        Me.uiBufferAllocationGroup.Controls.Add(Me.Label2, 1, 0)
        Me.uiBufferAllocationGroup.Controls.Add(Me.Label6, 1, 1)
        Me.uiBufferAllocationGroup.Controls.Add(Me.uiAllocation, 2, 0)
        Me.uiBufferAllocationGroup.Controls.Add(Me.uiNotAllocated, 2, 1)
        Me.uiBufferAllocationGroup.Controls.Add(Me.uiAllocatedCaption, 0, 0)
        Me.uiBufferAllocationGroup.Controls.Add(Me.uiNotAllocatedCaption, 0, 1)
        Me.uiBufferAllocationGroup.Name = "uiBufferAllocationGroup"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'uiAllocation
        '
        resources.ApplyResources(Me.uiAllocation, "uiAllocation")
        Me.uiAllocation.Name = "uiAllocation"
        '
        'uiNotAllocated
        '
        resources.ApplyResources(Me.uiNotAllocated, "uiNotAllocated")
        Me.uiNotAllocated.Name = "uiNotAllocated"
        '
        'uiAllocatedCaption
        '
        resources.ApplyResources(Me.uiAllocatedCaption, "uiAllocatedCaption")
        Me.uiAllocatedCaption.Name = "uiAllocatedCaption"
        Me.uiAllocatedCaption.TabStop = False
        '
        'uiNotAllocatedCaption
        '
        Me.uiNotAllocatedCaption.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.uiNotAllocatedCaption, "uiNotAllocatedCaption")
        Me.uiNotAllocatedCaption.Name = "uiNotAllocatedCaption"
        Me.uiNotAllocatedCaption.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel1, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPostTriggerDuration, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPreTriggerDuration, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel4, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.uiSampleCountLabel, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPreTriggerLabel, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblStatic2, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiAssignBlock, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPreTriggerCount, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.uiChannelCount, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPostTriggerLabel, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.uiSampleRateLabel, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.uiSampleRate, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPostTriggerCount, 1, 4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTotalDuration)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiTotalDuration
        '
        resources.ApplyResources(Me.uiTotalDuration, "uiTotalDuration")
        Me.uiTotalDuration.Name = "uiTotalDuration"
        Me.uiTotalDuration.ReadOnly = True
        '
        'uiPostTriggerDuration
        '
        resources.ApplyResources(Me.uiPostTriggerDuration, "uiPostTriggerDuration")
        Me.uiPostTriggerDuration.Name = "uiPostTriggerDuration"
        Me.uiPostTriggerDuration.ReadOnly = True
        '
        'uiPreTriggerDuration
        '
        resources.ApplyResources(Me.uiPreTriggerDuration, "uiPreTriggerDuration")
        Me.uiPreTriggerDuration.Name = "uiPreTriggerDuration"
        Me.uiPreTriggerDuration.ReadOnly = True
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiOverrideSampleCount)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiSampleCount)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiOverrideSampleCount
        '
        resources.ApplyResources(Me.uiOverrideSampleCount, "uiOverrideSampleCount")
        Me.uiOverrideSampleCount.Name = "uiOverrideSampleCount"
        Me.uiOverrideSampleCount.UseVisualStyleBackColor = True
        '
        'uiSampleCount
        '
        resources.ApplyResources(Me.uiSampleCount, "uiSampleCount")
        Me.uiSampleCount.Name = "uiSampleCount"
        Me.uiSampleCount.Properties.AllowMouseWheel = False
        Me.uiSampleCount.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSampleCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiSampleCount.Properties.DisplayFormat.FormatString = "N0"
        Me.uiSampleCount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiSampleCount.Properties.EditValueChangedDelay = 500
        Me.uiSampleCount.Properties.IsFloatValue = False
        Me.uiSampleCount.Properties.Mask.EditMask = resources.GetString("uiSampleCount.Properties.Mask.EditMask")
        Me.uiSampleCount.Properties.MaxValue = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.uiSampleCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'uiSampleCountLabel
        '
        resources.ApplyResources(Me.uiSampleCountLabel, "uiSampleCountLabel")
        Me.uiSampleCountLabel.Name = "uiSampleCountLabel"
        '
        'uiPreTriggerLabel
        '
        resources.ApplyResources(Me.uiPreTriggerLabel, "uiPreTriggerLabel")
        Me.uiPreTriggerLabel.Name = "uiPreTriggerLabel"
        '
        'lblStatic2
        '
        resources.ApplyResources(Me.lblStatic2, "lblStatic2")
        Me.lblStatic2.Name = "lblStatic2"
        '
        'uiAssignBlock
        '
        resources.ApplyResources(Me.uiAssignBlock, "uiAssignBlock")
        Me.uiAssignBlock.Name = "uiAssignBlock"
        Me.uiAssignBlock.UseVisualStyleBackColor = True
        '
        'uiPreTriggerCount
        '
        resources.ApplyResources(Me.uiPreTriggerCount, "uiPreTriggerCount")
        Me.uiPreTriggerCount.Name = "uiPreTriggerCount"
        Me.uiPreTriggerCount.Properties.AllowMouseWheel = False
        Me.uiPreTriggerCount.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiPreTriggerCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiPreTriggerCount.Properties.DisplayFormat.FormatString = "N0"
        Me.uiPreTriggerCount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiPreTriggerCount.Properties.EditValueChangedDelay = 500
        Me.uiPreTriggerCount.Properties.IsFloatValue = False
        Me.uiPreTriggerCount.Properties.Mask.EditMask = resources.GetString("uiPreTriggerCount.Properties.Mask.EditMask")
        Me.uiPreTriggerCount.Properties.MaxValue = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'uiChannelCount
        '
        resources.ApplyResources(Me.uiChannelCount, "uiChannelCount")
        Me.uiChannelCount.Name = "uiChannelCount"
        Me.uiChannelCount.Properties.AllowMouseWheel = False
        Me.uiChannelCount.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiChannelCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiChannelCount.Properties.EditValueChangedDelay = 500
        Me.uiChannelCount.Properties.IsFloatValue = False
        Me.uiChannelCount.Properties.Mask.EditMask = resources.GetString("uiChannelCount.Properties.Mask.EditMask")
        Me.uiChannelCount.Properties.MaxValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.uiChannelCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'uiPostTriggerLabel
        '
        resources.ApplyResources(Me.uiPostTriggerLabel, "uiPostTriggerLabel")
        Me.uiPostTriggerLabel.Name = "uiPostTriggerLabel"
        '
        'uiSampleRateLabel
        '
        resources.ApplyResources(Me.uiSampleRateLabel, "uiSampleRateLabel")
        Me.uiSampleRateLabel.Name = "uiSampleRateLabel"
        '
        'uiSampleRate
        '
        resources.ApplyResources(Me.uiSampleRate, "uiSampleRate")
        Me.uiSampleRate.Name = "uiSampleRate"
        Me.uiSampleRate.Properties.AllowMouseWheel = False
        Me.uiSampleRate.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiSampleRate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiSampleRate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiSampleRate.Properties.EditValueChangedDelay = 500
        Me.uiSampleRate.Properties.IsFloatValue = False
        Me.uiSampleRate.Properties.Mask.EditMask = resources.GetString("uiSampleRate.Properties.Mask.EditMask")
        Me.uiSampleRate.Properties.MaxValue = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.uiSampleRate.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'uiPostTriggerCount
        '
        resources.ApplyResources(Me.uiPostTriggerCount, "uiPostTriggerCount")
        Me.uiPostTriggerCount.Name = "uiPostTriggerCount"
        Me.uiPostTriggerCount.Properties.AllowMouseWheel = False
        Me.uiPostTriggerCount.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiPostTriggerCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiPostTriggerCount.Properties.DisplayFormat.FormatString = "N0"
        Me.uiPostTriggerCount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.uiPostTriggerCount.Properties.EditValueChangedDelay = 500
        Me.uiPostTriggerCount.Properties.IsFloatValue = False
        Me.uiPostTriggerCount.Properties.Mask.EditMask = resources.GetString("uiPostTriggerCount.Properties.Mask.EditMask")
        Me.uiPostTriggerCount.Properties.MaxValue = New Decimal(New Integer() {-1, 0, 0, 0})
        '
        'uiAllocationPnl
        '
        resources.ApplyResources(Me.uiAllocationPnl, "uiAllocationPnl")
        Me.uiBlockSettings.SetColumnSpan(Me.uiAllocationPnl, 2)
        Me.uiAllocationPnl.Controls.Add(Me.uiBufferPanel)
        Me.uiAllocationPnl.Controls.Add(Me.Label1)
        Me.uiAllocationPnl.Name = "uiAllocationPnl"
        '
        'uiBufferPanel
        '
        resources.ApplyResources(Me.uiBufferPanel, "uiBufferPanel")
        Me.uiBufferPanel.BackColor = System.Drawing.Color.White
        Me.uiBufferPanel.Name = "uiBufferPanel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GridControl1
        '
        resources.ApplyResources(Me.GridControl1, "GridControl1")
        Me.uiBlockSettings.SetColumnSpan(Me.GridControl1, 2)
        Me.GridControl1.DataSource = Me.ChannelListBindingSource
        Me.GridControl1.MainView = Me.uiChannelGrid
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiAssignmentPopupEditor})
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiChannelGrid})
        '
        'ChannelListBindingSource
        '
        Me.ChannelListBindingSource.DataMember = "ChannelList"
        Me.ChannelListBindingSource.DataSource = Me.EventRecorderDataSet
        '
        'EventRecorderDataSet
        '
        Me.EventRecorderDataSet.DataSetName = "EventRecorderDataSet"
        Me.EventRecorderDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'uiChannelGrid
        '
        Me.uiChannelGrid.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colBlockNumber, Me.colPortNumber, Me.colPortName, Me.colAssignment, Me.colUserDescription})
        Me.uiChannelGrid.GridControl = Me.GridControl1
        Me.uiChannelGrid.Name = "uiChannelGrid"
        Me.uiChannelGrid.OptionsBehavior.AutoExpandAllGroups = True
        Me.uiChannelGrid.OptionsCustomization.AllowColumnMoving = False
        Me.uiChannelGrid.OptionsCustomization.AllowFilter = False
        Me.uiChannelGrid.OptionsCustomization.AllowGroup = False
        Me.uiChannelGrid.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiChannelGrid.OptionsCustomization.AllowSort = False
        Me.uiChannelGrid.OptionsMenu.EnableColumnMenu = False
        Me.uiChannelGrid.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.uiChannelGrid.OptionsView.ShowGroupPanel = False
        '
        'colBlockNumber
        '
        Me.colBlockNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colBlockNumber.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.colBlockNumber.FieldName = "BlockNumber"
        Me.colBlockNumber.Name = "colBlockNumber"
        '
        'colPortNumber
        '
        Me.colPortNumber.FieldName = "PortNumber"
        Me.colPortNumber.Name = "colPortNumber"
        '
        'colPortName
        '
        resources.ApplyResources(Me.colPortName, "colPortName")
        Me.colPortName.FieldName = "PortName"
        Me.colPortName.Name = "colPortName"
        Me.colPortName.OptionsColumn.AllowEdit = False
        Me.colPortName.OptionsColumn.FixedWidth = True
        Me.colPortName.OptionsColumn.ReadOnly = True
        '
        'colAssignment
        '
        resources.ApplyResources(Me.colAssignment, "colAssignment")
        Me.colAssignment.ColumnEdit = Me.uiAssignmentPopupEditor
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.Name = "colAssignment"
        Me.colAssignment.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'uiAssignmentPopupEditor
        '
        Me.uiAssignmentPopupEditor.AppearanceDisabled.BackColor = CType(resources.GetObject("uiAssignmentPopupEditor.AppearanceDisabled.BackColor"), System.Drawing.Color)
        Me.uiAssignmentPopupEditor.AppearanceDisabled.Options.UseBackColor = True
        Me.uiAssignmentPopupEditor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiAssignmentPopupEditor.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.uiAssignmentPopupEditor.CloseOnOuterMouseClick = False
        Me.uiAssignmentPopupEditor.Name = "uiAssignmentPopupEditor"
        Me.uiAssignmentPopupEditor.PopupControl = Me.PopupContainerControl1
        '
        'PopupContainerControl1
        '
        resources.ApplyResources(Me.PopupContainerControl1, "PopupContainerControl1")
        Me.PopupContainerControl1.Controls.Add(Me.uiAssignment)
        Me.PopupContainerControl1.Name = "PopupContainerControl1"
        '
        'uiAssignment
        '
        Me.uiAssignment.BackColor = System.Drawing.SystemColors.Control
        Me.uiAssignment.ChangeViewOnUpdate = True
        resources.ApplyResources(Me.uiAssignment, "uiAssignment")
        Me.uiAssignment.Name = "uiAssignment"
        '
        'colUserDescription
        '
        resources.ApplyResources(Me.colUserDescription, "colUserDescription")
        Me.colUserDescription.FieldName = "UserDescription"
        Me.colUserDescription.Name = "colUserDescription"
        Me.colUserDescription.OptionsColumn.AllowEdit = False
        Me.colUserDescription.OptionsColumn.ReadOnly = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.uiTriggerPanel)
        Me.Panel2.Controls.Add(Me.uiDataLoggerWarning)
        Me.Panel2.Name = "Panel2"
        Me.uiBlockSettings.SetRowSpan(Me.Panel2, 2)
        '
        'uiTriggerPanel
        '
        resources.ApplyResources(Me.uiTriggerPanel, "uiTriggerPanel")
        Me.uiTriggerPanel.Controls.Add(Me.uiTriggersControl)
        Me.uiTriggerPanel.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiTriggerPanel.Name = "uiTriggerPanel"
        '
        'uiTriggersControl
        '
        resources.ApplyResources(Me.uiTriggersControl, "uiTriggersControl")
        Me.uiTriggersControl.Appearance.BackColor = CType(resources.GetObject("uiTriggersControl.Appearance.BackColor"), System.Drawing.Color)
        Me.uiTriggersControl.Appearance.Options.UseBackColor = True
        Me.uiTriggerPanel.SetFlowBreak(Me.uiTriggersControl, True)
        Me.uiTriggersControl.Name = "uiTriggersControl"
        Me.uiTriggersControl.SelectedTabPage = Me.uiLogicTab
        Me.uiTriggersControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.uiLogicTab, Me.uiFloatTab})
        '
        'uiLogicTab
        '
        Me.uiLogicTab.Controls.Add(Me.uiLogicTrigger)
        Me.uiLogicTab.Name = "uiLogicTab"
        resources.ApplyResources(Me.uiLogicTab, "uiLogicTab")
        '
        'uiLogicTrigger
        '
        Me.uiLogicTrigger.BackColor = System.Drawing.Color.Transparent
        Me.uiLogicTrigger.ChangeViewOnUpdate = False
        resources.ApplyResources(Me.uiLogicTrigger, "uiLogicTrigger")
        Me.uiLogicTrigger.Name = "uiLogicTrigger"
        '
        'uiFloatTab
        '
        Me.uiFloatTab.Appearance.PageClient.BackColor = CType(resources.GetObject("uiFloatTab.Appearance.PageClient.BackColor"), System.Drawing.Color)
        Me.uiFloatTab.Appearance.PageClient.Options.UseBackColor = True
        Me.uiFloatTab.Controls.Add(Me.uiFloatTrigger)
        Me.uiFloatTab.Controls.Add(Me.TableLayoutPanel4)
        Me.uiFloatTab.Name = "uiFloatTab"
        resources.ApplyResources(Me.uiFloatTab, "uiFloatTab")
        '
        'uiFloatTrigger
        '
        resources.ApplyResources(Me.uiFloatTrigger, "uiFloatTrigger")
        Me.uiFloatTrigger.Name = "uiFloatTrigger"
        Me.uiFloatTrigger.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiFloatTrigger.Properties.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.uiFloatTrigger.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.lblStaticFallLevel, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblStaticRiseLevel, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRiseLevel, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.uiFallLevel, 1, 1)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'lblStaticFallLevel
        '
        resources.ApplyResources(Me.lblStaticFallLevel, "lblStaticFallLevel")
        Me.lblStaticFallLevel.Name = "lblStaticFallLevel"
        '
        'lblStaticRiseLevel
        '
        resources.ApplyResources(Me.lblStaticRiseLevel, "lblStaticRiseLevel")
        Me.lblStaticRiseLevel.Name = "lblStaticRiseLevel"
        '
        'uiRiseLevel
        '
        resources.ApplyResources(Me.uiRiseLevel, "uiRiseLevel")
        Me.uiRiseLevel.Name = "uiRiseLevel"
        Me.uiRiseLevel.Properties.Mask.AutoComplete = CType(resources.GetObject("uiRiseLevel.Properties.Mask.AutoComplete"), DevExpress.XtraEditors.Mask.AutoCompleteType)
        Me.uiRiseLevel.Properties.Mask.EditMask = resources.GetString("uiRiseLevel.Properties.Mask.EditMask")
        Me.uiRiseLevel.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiRiseLevel.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiRiseLevel.Properties.Mask.MaskType = CType(resources.GetObject("uiRiseLevel.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRiseLevel.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRiseLevel.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiFallLevel
        '
        resources.ApplyResources(Me.uiFallLevel, "uiFallLevel")
        Me.uiFallLevel.Name = "uiFallLevel"
        Me.uiFallLevel.Properties.Mask.EditMask = resources.GetString("uiFallLevel.Properties.Mask.EditMask")
        Me.uiFallLevel.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiFallLevel.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiFallLevel.Properties.Mask.MaskType = CType(resources.GetObject("uiFallLevel.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiFallLevel.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiFallLevel.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiEnableInput)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiEnableInput
        '
        Me.uiEnableInput.BackColor = System.Drawing.Color.Transparent
        Me.uiEnableInput.ChangeViewOnUpdate = False
        resources.ApplyResources(Me.uiEnableInput, "uiEnableInput")
        Me.uiEnableInput.Name = "uiEnableInput"
        '
        'uiDataLoggerWarning
        '
        resources.ApplyResources(Me.uiDataLoggerWarning, "uiDataLoggerWarning")
        Me.uiDataLoggerWarning.Name = "uiDataLoggerWarning"
        '
        'DataRecorderSetupView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PopupContainerControl1)
        Me.Controls.Add(Me.uiBlockList)
        Me.Controls.Add(Me.uiBlockSettings)
        Me.Controls.Add(Me.Panel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "DataRecorderSetupView"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.uiBlockList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiBlockSettings.ResumeLayout(False)
        Me.uiBlockSettings.PerformLayout()
        Me.uiBufferAllocationGroup.ResumeLayout(False)
        Me.uiBufferAllocationGroup.PerformLayout()
        CType(Me.uiAllocatedCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiNotAllocatedCaption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        CType(Me.uiSampleCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPreTriggerCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChannelCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiSampleRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPostTriggerCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiAllocationPnl.ResumeLayout(False)
        Me.uiAllocationPnl.PerformLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EventRecorderDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChannelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAssignmentPopupEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControl1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.uiTriggerPanel.ResumeLayout(False)
        Me.uiTriggerPanel.PerformLayout()
        CType(Me.uiTriggersControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTriggersControl.ResumeLayout(False)
        Me.uiLogicTab.ResumeLayout(False)
        Me.uiFloatTab.ResumeLayout(False)
        Me.uiFloatTab.PerformLayout()
        CType(Me.uiFloatTrigger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.uiRiseLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiFallLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Private WithEvents uiConfigSelect As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiHelp As Button
    Private WithEvents uiBlockList As DevExpress.XtraTreeList.TreeList
    Private WithEvents colBlock As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents uiBlockSettings As TableLayoutPanel
    Private WithEvents uiBufferAllocationGroup As TableLayoutPanel
    Private WithEvents Label2 As Label
    Private WithEvents Label6 As Label
    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents Label4 As Label
    Private WithEvents uiTotalDuration As TextBox
    Private WithEvents uiPostTriggerDuration As TextBox
    Private WithEvents uiPreTriggerDuration As TextBox
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents uiOverrideSampleCount As CheckBox
    Private WithEvents uiSampleCount As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiSampleCountLabel As Label
    Private WithEvents uiPreTriggerLabel As Label
    Private WithEvents lblStatic2 As Label
    Private WithEvents uiAssignBlock As CheckBox
    Private WithEvents uiPreTriggerCount As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiChannelCount As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPostTriggerLabel As Label
    Private WithEvents uiSampleRateLabel As Label
    Private WithEvents uiSampleRate As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPostTriggerCount As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiAllocationPnl As Panel
    Private WithEvents Label1 As Label
    Private WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Private WithEvents uiChannelGrid As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents colBlockNumber As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colPortNumber As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colPortName As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colAssignment As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents uiAssignmentPopupEditor As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private WithEvents colUserDescription As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents Panel2 As Panel
    Private WithEvents uiTriggerPanel As FlowLayoutPanel
    Private WithEvents uiTriggersControl As DevExpress.XtraTab.XtraTabControl
    Private WithEvents uiLogicTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiFloatTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiFloatTrigger As DevExpress.XtraEditors.ButtonEdit
    Private WithEvents TableLayoutPanel4 As TableLayoutPanel
    Private WithEvents lblStaticFallLevel As Label
    Private WithEvents lblStaticRiseLevel As Label
    Private WithEvents uiRiseLevel As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiFallLevel As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label3 As Label
    Friend WithEvents uiDataLoggerWarning As Label
    Private WithEvents ChannelListBindingSource As BindingSource
    Private WithEvents EventRecorderDataSet As EventRecorderDataSet
    Friend WithEvents uiAllocation As Label
    Friend WithEvents uiNotAllocated As Label
    Friend WithEvents uiAllocatedCaption As PictureBox
    Friend WithEvents uiNotAllocatedCaption As PictureBox
    Friend WithEvents uiBufferPanel As Panel
    Private WithEvents PopupContainerControl1 As DevExpress.XtraEditors.PopupContainerControl
    Private WithEvents uiAssignment As EventRecorderSelectControl
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents uiLogicTrigger As EventRecorderSelectControl
    Private WithEvents uiEnableInput As EventRecorderSelectControl
End Class
