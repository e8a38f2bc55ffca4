<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockSettingControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockSettingControl))
        Me.uiSummaryPanel = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiDescription = New System.Windows.Forms.TextBox()
        Me.uiVisible = New System.Windows.Forms.CheckBox()
        Me.uiAssigned = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiShowInputOutput = New System.Windows.Forms.CheckBox()
        Me.uiShowExeStrategy = New System.Windows.Forms.CheckBox()
        Me.uiFullPortName = New System.Windows.Forms.CheckBox()
        Me.uiIOParam = New System.Windows.Forms.TabControl()
        Me.uiTabPgParam = New System.Windows.Forms.TabPage()
        Me.uiGridParams = New DevExpress.XtraGrid.GridControl()
        Me.uiGridVwParams = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uiTabPgInput = New System.Windows.Forms.TabPage()
        Me.uiGridInputs = New DevExpress.XtraGrid.GridControl()
        Me.uiGridVwInputs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uiTabPgOutput = New System.Windows.Forms.TabPage()
        Me.uiGridOutputs = New DevExpress.XtraGrid.GridControl()
        Me.uiGridVwOutputs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uiExecutionStrategyControl = New ExecutionStrategyControl()
        Me.uiSummaryPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiIOParam.SuspendLayout()
        Me.uiTabPgParam.SuspendLayout()
        CType(Me.uiGridParams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGridVwParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabPgInput.SuspendLayout()
        CType(Me.uiGridInputs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGridVwInputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabPgOutput.SuspendLayout()
        CType(Me.uiGridOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGridVwOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiSummaryPanel
        '
        Me.uiSummaryPanel.BackColor = System.Drawing.Color.LightGray
        Me.uiSummaryPanel.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.uiSummaryPanel, "uiSummaryPanel")
        Me.uiSummaryPanel.Name = "uiSummaryPanel"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiDescription)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiVisible)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiAssigned)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiDescription
        '
        resources.ApplyResources(Me.uiDescription, "uiDescription")
        Me.uiDescription.Name = "uiDescription"
        '
        'uiVisible
        '
        resources.ApplyResources(Me.uiVisible, "uiVisible")
        Me.uiVisible.Name = "uiVisible"
        Me.uiVisible.UseVisualStyleBackColor = True
        '
        'uiAssigned
        '
        resources.ApplyResources(Me.uiAssigned, "uiAssigned")
        Me.uiAssigned.Name = "uiAssigned"
        Me.uiAssigned.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowInputOutput)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowExeStrategy)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiFullPortName)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiShowInputOutput
        '
        resources.ApplyResources(Me.uiShowInputOutput, "uiShowInputOutput")
        Me.uiShowInputOutput.Name = "uiShowInputOutput"
        Me.uiShowInputOutput.UseVisualStyleBackColor = True
        '
        'uiShowExeStrategy
        '
        resources.ApplyResources(Me.uiShowExeStrategy, "uiShowExeStrategy")
        Me.uiShowExeStrategy.Name = "uiShowExeStrategy"
        Me.uiShowExeStrategy.UseVisualStyleBackColor = True
        '
        'uiFullPortName
        '
        resources.ApplyResources(Me.uiFullPortName, "uiFullPortName")
        Me.uiFullPortName.Name = "uiFullPortName"
        Me.uiFullPortName.UseVisualStyleBackColor = True
        '
        'uiIOParam
        '
        Me.uiIOParam.Controls.Add(Me.uiTabPgParam)
        Me.uiIOParam.Controls.Add(Me.uiTabPgInput)
        Me.uiIOParam.Controls.Add(Me.uiTabPgOutput)
        resources.ApplyResources(Me.uiIOParam, "uiIOParam")
        Me.uiIOParam.Name = "uiIOParam"
        Me.uiIOParam.SelectedIndex = 0
        '
        'uiTabPgParam
        '
        Me.uiTabPgParam.Controls.Add(Me.uiGridParams)
        resources.ApplyResources(Me.uiTabPgParam, "uiTabPgParam")
        Me.uiTabPgParam.Name = "uiTabPgParam"
        Me.uiTabPgParam.UseVisualStyleBackColor = True
        '
        'uiGridParams
        '
        resources.ApplyResources(Me.uiGridParams, "uiGridParams")
        Me.uiGridParams.MainView = Me.uiGridVwParams
        Me.uiGridParams.Name = "uiGridParams"
        Me.uiGridParams.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGridVwParams})
        '
        'uiGridVwParams
        '
        Me.uiGridVwParams.GridControl = Me.uiGridParams
        Me.uiGridVwParams.Name = "uiGridVwParams"
        Me.uiGridVwParams.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwParams.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwParams.OptionsCustomization.AllowColumnMoving = False
        Me.uiGridVwParams.OptionsCustomization.AllowFilter = False
        Me.uiGridVwParams.OptionsCustomization.AllowGroup = False
        Me.uiGridVwParams.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiGridVwParams.OptionsCustomization.AllowSort = False
        Me.uiGridVwParams.OptionsMenu.EnableColumnMenu = False
        Me.uiGridVwParams.OptionsMenu.EnableFooterMenu = False
        Me.uiGridVwParams.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiGridVwParams.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiGridVwParams.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiGridVwParams.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiGridVwParams.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiGridVwParams.OptionsSelection.UseIndicatorForSelection = False
        Me.uiGridVwParams.OptionsView.ColumnAutoWidth = False
        Me.uiGridVwParams.OptionsView.ShowGroupPanel = False
        Me.uiGridVwParams.OptionsView.ShowIndicator = False
        '
        'uiTabPgInput
        '
        Me.uiTabPgInput.Controls.Add(Me.uiGridInputs)
        resources.ApplyResources(Me.uiTabPgInput, "uiTabPgInput")
        Me.uiTabPgInput.Name = "uiTabPgInput"
        Me.uiTabPgInput.UseVisualStyleBackColor = True
        '
        'uiGridInputs
        '
        resources.ApplyResources(Me.uiGridInputs, "uiGridInputs")
        Me.uiGridInputs.MainView = Me.uiGridVwInputs
        Me.uiGridInputs.Name = "uiGridInputs"
        Me.uiGridInputs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGridVwInputs})
        '
        'uiGridVwInputs
        '
        Me.uiGridVwInputs.GridControl = Me.uiGridInputs
        Me.uiGridVwInputs.Name = "uiGridVwInputs"
        Me.uiGridVwInputs.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwInputs.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwInputs.OptionsCustomization.AllowColumnMoving = False
        Me.uiGridVwInputs.OptionsCustomization.AllowFilter = False
        Me.uiGridVwInputs.OptionsCustomization.AllowGroup = False
        Me.uiGridVwInputs.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiGridVwInputs.OptionsCustomization.AllowSort = False
        Me.uiGridVwInputs.OptionsMenu.EnableColumnMenu = False
        Me.uiGridVwInputs.OptionsMenu.EnableFooterMenu = False
        Me.uiGridVwInputs.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiGridVwInputs.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiGridVwInputs.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiGridVwInputs.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiGridVwInputs.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiGridVwInputs.OptionsSelection.UseIndicatorForSelection = False
        Me.uiGridVwInputs.OptionsView.ColumnAutoWidth = False
        Me.uiGridVwInputs.OptionsView.ShowGroupPanel = False
        Me.uiGridVwInputs.OptionsView.ShowIndicator = False
        '
        'uiTabPgOutput
        '
        Me.uiTabPgOutput.Controls.Add(Me.uiGridOutputs)
        resources.ApplyResources(Me.uiTabPgOutput, "uiTabPgOutput")
        Me.uiTabPgOutput.Name = "uiTabPgOutput"
        Me.uiTabPgOutput.UseVisualStyleBackColor = True
        '
        'uiGridOutputs
        '
        resources.ApplyResources(Me.uiGridOutputs, "uiGridOutputs")
        Me.uiGridOutputs.MainView = Me.uiGridVwOutputs
        Me.uiGridOutputs.Name = "uiGridOutputs"
        Me.uiGridOutputs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGridVwOutputs})
        '
        'uiGridVwOutputs
        '
        Me.uiGridVwOutputs.GridControl = Me.uiGridOutputs
        Me.uiGridVwOutputs.Name = "uiGridVwOutputs"
        Me.uiGridVwOutputs.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwOutputs.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.uiGridVwOutputs.OptionsCustomization.AllowColumnMoving = False
        Me.uiGridVwOutputs.OptionsCustomization.AllowFilter = False
        Me.uiGridVwOutputs.OptionsCustomization.AllowGroup = False
        Me.uiGridVwOutputs.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiGridVwOutputs.OptionsCustomization.AllowSort = False
        Me.uiGridVwOutputs.OptionsMenu.EnableColumnMenu = False
        Me.uiGridVwOutputs.OptionsMenu.EnableFooterMenu = False
        Me.uiGridVwOutputs.OptionsMenu.EnableGroupPanelMenu = False
        Me.uiGridVwOutputs.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.uiGridVwOutputs.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.uiGridVwOutputs.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.uiGridVwOutputs.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.uiGridVwOutputs.OptionsSelection.UseIndicatorForSelection = False
        Me.uiGridVwOutputs.OptionsView.ColumnAutoWidth = False
        Me.uiGridVwOutputs.OptionsView.ShowGroupPanel = False
        Me.uiGridVwOutputs.OptionsView.ShowIndicator = False
        '
        'uiExecutionStrategyControl
        '
        resources.ApplyResources(Me.uiExecutionStrategyControl, "uiExecutionStrategyControl")
        Me.uiExecutionStrategyControl.Name = "uiExecutionStrategyControl"
        '
        'BlockSettingControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiIOParam)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.uiExecutionStrategyControl)
        Me.Controls.Add(Me.uiSummaryPanel)
        Me.Name = "BlockSettingControl"
        Me.uiSummaryPanel.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiIOParam.ResumeLayout(False)
        Me.uiTabPgParam.ResumeLayout(False)
        CType(Me.uiGridParams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGridVwParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabPgInput.ResumeLayout(False)
        CType(Me.uiGridInputs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGridVwInputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabPgOutput.ResumeLayout(False)
        CType(Me.uiGridOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGridVwOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiSummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiGridInputs As DevExpress.XtraGrid.GridControl
    Friend WithEvents uiGridVwInputs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents uiGridVwParams As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents uiGridOutputs As DevExpress.XtraGrid.GridControl
    Friend WithEvents uiGridVwOutputs As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents uiShowExeStrategy As System.Windows.Forms.CheckBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiShowInputOutput As System.Windows.Forms.CheckBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiAssigned As System.Windows.Forms.CheckBox
    Friend WithEvents uiVisible As System.Windows.Forms.CheckBox
    Friend WithEvents uiDescription As System.Windows.Forms.TextBox
    Private WithEvents uiIOParam As System.Windows.Forms.TabControl
    Private WithEvents uiTabPgParam As System.Windows.Forms.TabPage
    Private WithEvents uiTabPgInput As System.Windows.Forms.TabPage
    Private WithEvents uiTabPgOutput As System.Windows.Forms.TabPage
    Friend WithEvents uiExecutionStrategyControl As ExecutionStrategyControl
    Friend WithEvents uiGridParams As DevExpress.XtraGrid.GridControl
    Friend WithEvents uiFullPortName As System.Windows.Forms.CheckBox

End Class
