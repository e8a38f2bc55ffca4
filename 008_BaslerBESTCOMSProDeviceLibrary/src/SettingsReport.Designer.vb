<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsReport))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode3 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colContext = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExecutionStrategy = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExecutionOrder = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsAssigned = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUserDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.SettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Settings = New Basler.BESTCOMSPro.DeviceLibrary.Settings()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPortName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDataTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDisplayBaseString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDefaultNumberBaseString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSymbolTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colContext1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAssignment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRamAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUserDescription1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTypeString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVersionString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVersion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRevision = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExecutionTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxExecutions = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSpecialFunction = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVisible = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroup = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Settings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colContext, Me.colExecutionStrategy, Me.colExecutionOrder, Me.colIsAssigned, Me.colUserDescription})
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        '
        'colContext
        '
        Me.colContext.FieldName = "Context"
        Me.colContext.Name = "colContext"
        resources.ApplyResources(Me.colContext, "colContext")
        '
        'colExecutionStrategy
        '
        Me.colExecutionStrategy.FieldName = "ExecutionStrategy"
        Me.colExecutionStrategy.Name = "colExecutionStrategy"
        resources.ApplyResources(Me.colExecutionStrategy, "colExecutionStrategy")
        '
        'colExecutionOrder
        '
        Me.colExecutionOrder.FieldName = "ExecutionOrder"
        Me.colExecutionOrder.Name = "colExecutionOrder"
        Me.colExecutionOrder.Visible = True
        Me.colExecutionOrder.VisibleIndex = 2
        '
        'colIsAssigned
        '
        Me.colIsAssigned.FieldName = "IsAssigned"
        Me.colIsAssigned.Name = "colIsAssigned"
        resources.ApplyResources(Me.colIsAssigned, "colIsAssigned")
        '
        'colUserDescription
        '
        Me.colUserDescription.FieldName = "UserDescription"
        Me.colUserDescription.Name = "colUserDescription"
        resources.ApplyResources(Me.colUserDescription, "colUserDescription")
        '
        'GridControl1
        '
        resources.ApplyResources(Me.GridControl1, "GridControl1")
        Me.GridControl1.DataSource = Me.SettingsBindingSource
        GridLevelNode1.LevelTemplate = Me.GridView2
        GridLevelNode1.RelationName = "Block_BlockContext"
        GridLevelNode2.LevelTemplate = Me.GridView3
        GridLevelNode3.LevelTemplate = Me.GridView4
        GridLevelNode3.RelationName = "BlockPorts_PortContext"
        GridLevelNode2.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode3})
        GridLevelNode2.RelationName = "Block_BlockPorts"
        Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView3, Me.GridView4, Me.GridView1, Me.GridView2})
        '
        'SettingsBindingSource
        '
        Me.SettingsBindingSource.DataSource = Me.Settings
        Me.SettingsBindingSource.Position = 0
        '
        'Settings
        '
        Me.Settings.DataSetName = "Settings"
        Me.Settings.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPortName, Me.colPortNumber, Me.colPortType, Me.colDataTypeString, Me.colDisplayBaseString, Me.colDefaultNumberBaseString, Me.colSymbolTypeString})
        Me.GridView3.GridControl = Me.GridControl1
        Me.GridView3.Name = "GridView3"
        '
        'colPortName
        '
        Me.colPortName.FieldName = "PortName"
        Me.colPortName.Name = "colPortName"
        resources.ApplyResources(Me.colPortName, "colPortName")
        '
        'colPortNumber
        '
        Me.colPortNumber.FieldName = "PortNumber"
        Me.colPortNumber.Name = "colPortNumber"
        resources.ApplyResources(Me.colPortNumber, "colPortNumber")
        '
        'colPortType
        '
        Me.colPortType.FieldName = "PortType"
        Me.colPortType.Name = "colPortType"
        resources.ApplyResources(Me.colPortType, "colPortType")
        '
        'colDataTypeString
        '
        Me.colDataTypeString.FieldName = "DataTypeString"
        Me.colDataTypeString.Name = "colDataTypeString"
        resources.ApplyResources(Me.colDataTypeString, "colDataTypeString")
        '
        'colDisplayBaseString
        '
        resources.ApplyResources(Me.colDisplayBaseString, "colDisplayBaseString")
        Me.colDisplayBaseString.FieldName = "DisplayBaseString"
        Me.colDisplayBaseString.Name = "colDisplayBaseString"
        '
        'colDefaultNumberBaseString
        '
        resources.ApplyResources(Me.colDefaultNumberBaseString, "colDefaultNumberBaseString")
        Me.colDefaultNumberBaseString.FieldName = "DefaultNumberBaseString"
        Me.colDefaultNumberBaseString.Name = "colDefaultNumberBaseString"
        '
        'colSymbolTypeString
        '
        resources.ApplyResources(Me.colSymbolTypeString, "colSymbolTypeString")
        Me.colSymbolTypeString.FieldName = "SymbolTypeString"
        Me.colSymbolTypeString.Name = "colSymbolTypeString"
        '
        'GridView4
        '
        Me.GridView4.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colContext1, Me.colAssignment, Me.colRamAddress, Me.colUserDescription1})
        Me.GridView4.GridControl = Me.GridControl1
        Me.GridView4.Name = "GridView4"
        '
        'colContext1
        '
        Me.colContext1.FieldName = "Context"
        Me.colContext1.Name = "colContext1"
        resources.ApplyResources(Me.colContext1, "colContext1")
        '
        'colAssignment
        '
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.Name = "colAssignment"
        resources.ApplyResources(Me.colAssignment, "colAssignment")
        '
        'colRamAddress
        '
        Me.colRamAddress.FieldName = "RamAddress"
        Me.colRamAddress.Name = "colRamAddress"
        resources.ApplyResources(Me.colRamAddress, "colRamAddress")
        '
        'colUserDescription1
        '
        Me.colUserDescription1.FieldName = "UserDescription"
        Me.colUserDescription1.Name = "colUserDescription1"
        resources.ApplyResources(Me.colUserDescription1, "colUserDescription1")
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colName, Me.colNumber, Me.colTypeString, Me.colVersionString, Me.colVersion, Me.colRevision, Me.colDate, Me.colExecutionTime, Me.colMaxExecutions, Me.colSpecialFunction, Me.colVisible, Me.colGroup})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colName
        '
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        resources.ApplyResources(Me.colName, "colName")
        '
        'colNumber
        '
        Me.colNumber.FieldName = "Number"
        Me.colNumber.Name = "colNumber"
        resources.ApplyResources(Me.colNumber, "colNumber")
        '
        'colTypeString
        '
        Me.colTypeString.FieldName = "TypeString"
        Me.colTypeString.Name = "colTypeString"
        resources.ApplyResources(Me.colTypeString, "colTypeString")
        '
        'colVersionString
        '
        resources.ApplyResources(Me.colVersionString, "colVersionString")
        Me.colVersionString.FieldName = "VersionString"
        Me.colVersionString.Name = "colVersionString"
        '
        'colVersion
        '
        Me.colVersion.FieldName = "Version"
        Me.colVersion.Name = "colVersion"
        '
        'colRevision
        '
        Me.colRevision.FieldName = "Revision"
        Me.colRevision.Name = "colRevision"
        '
        'colDate
        '
        Me.colDate.FieldName = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.Visible = True
        Me.colDate.VisibleIndex = 4
        '
        'colExecutionTime
        '
        Me.colExecutionTime.FieldName = "ExecutionTime"
        Me.colExecutionTime.Name = "colExecutionTime"
        Me.colExecutionTime.Visible = True
        Me.colExecutionTime.VisibleIndex = 5
        '
        'colMaxExecutions
        '
        Me.colMaxExecutions.FieldName = "MaxExecutions"
        Me.colMaxExecutions.Name = "colMaxExecutions"
        Me.colMaxExecutions.Visible = True
        Me.colMaxExecutions.VisibleIndex = 6
        '
        'colSpecialFunction
        '
        Me.colSpecialFunction.FieldName = "SpecialFunction"
        Me.colSpecialFunction.Name = "colSpecialFunction"
        Me.colSpecialFunction.Visible = True
        Me.colSpecialFunction.VisibleIndex = 7
        '
        'colVisible
        '
        Me.colVisible.FieldName = "Visible"
        Me.colVisible.Name = "colVisible"
        Me.colVisible.Visible = True
        Me.colVisible.VisibleIndex = 8
        '
        'colGroup
        '
        Me.colGroup.FieldName = "Group"
        Me.colGroup.Name = "colGroup"
        Me.colGroup.Visible = True
        Me.colGroup.VisibleIndex = 9
        '
        'SettingsReport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "SettingsReport"
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Settings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Settings As Basler.BESTCOMSPro.DeviceLibrary.Settings
    Friend WithEvents SettingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colContext As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExecutionStrategy As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsAssigned As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUserDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDataTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colContext1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAssignment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRamAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUserDescription1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVersion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRevision As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExecutionTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxExecutions As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSpecialFunction As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVisible As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGroup As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVersionString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDisplayBaseString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDefaultNumberBaseString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSymbolTypeString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExecutionOrder As DevExpress.XtraGrid.Columns.GridColumn
End Class
