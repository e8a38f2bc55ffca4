<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UsbConnectionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsbConnectionControl))
        Me.uiDiscover = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiDeviceList = New DevExpress.XtraTreeList.TreeList()
        Me.uiModuleType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiSerialNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiAddr = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiHostGuid = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiModbusDiscovery = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiDeviceList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiModbusDiscovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiDiscover
        '
        resources.ApplyResources(Me.uiDiscover, "uiDiscover")
        Me.uiDiscover.Name = "uiDiscover"
        Me.uiDiscover.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiDiscover)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiDeviceList)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiDeviceList
        '
        Me.uiDeviceList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.uiModuleType, Me.uiSerialNumber, Me.uiName, Me.uiAddr, Me.uiHostGuid})
        resources.ApplyResources(Me.uiDeviceList, "uiDeviceList")
        Me.uiDeviceList.Name = "uiDeviceList"
        Me.uiDeviceList.OptionsCustomization.AllowQuickHideColumns = False
        Me.uiDeviceList.OptionsBehavior.Editable = False
        Me.uiDeviceList.OptionsMenu.EnableColumnMenu = False
        Me.uiDeviceList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiDeviceList.OptionsView.ShowIndicator = False
        Me.uiDeviceList.OptionsView.ShowRoot = False
        Me.uiDeviceList.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.uiModbusDiscovery})
        '
        'uiModuleType
        '
        resources.ApplyResources(Me.uiModuleType, "uiModuleType")
        Me.uiModuleType.FieldName = "ModuleType"
        Me.uiModuleType.Name = "uiModuleType"
        Me.uiModuleType.OptionsColumn.AllowEdit = False
        Me.uiModuleType.OptionsColumn.ReadOnly = True
        '
        'uiSerialNumber
        '
        resources.ApplyResources(Me.uiSerialNumber, "uiSerialNumber")
        Me.uiSerialNumber.FieldName = "SerialNumber"
        Me.uiSerialNumber.Name = "uiSerialNumber"
        Me.uiSerialNumber.OptionsColumn.AllowEdit = False
        Me.uiSerialNumber.OptionsColumn.ReadOnly = True
        '
        'uiName
        '
        resources.ApplyResources(Me.uiName, "uiName")
        Me.uiName.FieldName = "Name"
        Me.uiName.Name = "uiName"
        Me.uiName.OptionsColumn.AllowEdit = False
        Me.uiName.OptionsColumn.ReadOnly = True
        '
        'uiAddr
        '
        resources.ApplyResources(Me.uiAddr, "uiAddr")
        Me.uiAddr.FieldName = "ModBusAddrs"
        Me.uiAddr.Name = "uiAddr"
        '
        'uiHostGuid
        '
        resources.ApplyResources(Me.uiHostGuid, "uiHostGuid")
        Me.uiHostGuid.FieldName = "HostGuid"
        Me.uiHostGuid.Name = "uiHostGuid"
        '
        'uiModbusDiscovery
        '
        resources.ApplyResources(Me.uiModbusDiscovery, "uiModbusDiscovery")
        Me.uiModbusDiscovery.Name = "uiModbusDiscovery"
        '
        'UsbConnectionControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "UsbConnectionControl"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.uiDeviceList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiModbusDiscovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiDiscover As System.Windows.Forms.Button
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiModuleType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents uiSerialNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents uiName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents uiDeviceList As DevExpress.XtraTreeList.TreeList
    Friend WithEvents uiAddr As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents uiModbusDiscovery As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents uiHostGuid As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
