<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectDialog))
        Me.uiConnectionsTab = New System.Windows.Forms.TabControl()
        Me.uiEthernetTab = New System.Windows.Forms.TabPage()
        Me.uiEthernetParmsBox = New System.Windows.Forms.Panel()
        Me.uiMoreEtherenetHosts = New System.Windows.Forms.Button()
        Me.uiEditHostsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.uiMnuAddEtherentHost = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuEditEthernetHost = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuDeleteEthernetHost = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiProtocolGroup = New System.Windows.Forms.GroupBox()
        Me.uiPortPanel = New System.Windows.Forms.Panel()
        Me.uiPort = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.uiTCP = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiUDP = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiEthernetHostName = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiComTab = New System.Windows.Forms.TabPage()
        Me.uiComParmsBox = New System.Windows.Forms.Panel()
        Me.uiComPort = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiStopBits = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiParity = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiBaudRate = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiDataBits = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiRemoteTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiDialProp = New System.Windows.Forms.Button()
        Me.uiRemoteComSet = New System.Windows.Forms.Button()
        Me.uiPhoneNumber = New DevExpress.XtraEditors.TextEdit()
        Me.BaslerLabel3 = New System.Windows.Forms.Label()
        Me.uiAreaCode = New DevExpress.XtraEditors.TextEdit()
        Me.uiRemoteRemove = New System.Windows.Forms.Button()
        Me.uiCountryCode = New DevExpress.XtraEditors.TextEdit()
        Me.uiRemoteNew = New System.Windows.Forms.Button()
        Me.BaslerLabel4 = New System.Windows.Forms.Label()
        Me.uiRemoteName = New Basler.BESTCOMSPro.CustomControls.BaslerComboBox()
        Me.BaslerLabel2 = New System.Windows.Forms.Label()
        Me.BaslerLabel1 = New System.Windows.Forms.Label()
        Me.uiUSBTab = New System.Windows.Forms.TabPage()
        Me.uiUsbConnections = New Basler.BESTCOMSPro.Communications.UsbConnectionControl()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiMemoryOnly = New System.Windows.Forms.CheckBox()
        Me.uiPanelBottom = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPanelAddressBack = New System.Windows.Forms.Panel()
        Me.uiPanelAddress = New System.Windows.Forms.Panel()
        Me.uiAddress = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSearchAddress = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiUseFileDefs = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiConnectionsTab.SuspendLayout()
        Me.uiEthernetTab.SuspendLayout()
        Me.uiEthernetParmsBox.SuspendLayout()
        Me.uiEditHostsMenu.SuspendLayout()
        Me.uiProtocolGroup.SuspendLayout()
        Me.uiPortPanel.SuspendLayout()
        CType(Me.uiPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiComTab.SuspendLayout()
        Me.uiComParmsBox.SuspendLayout()
        Me.uiRemoteTab.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.uiPhoneNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAreaCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCountryCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiUSBTab.SuspendLayout()
        Me.uiPanelBottom.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiPanelAddressBack.SuspendLayout()
        Me.uiPanelAddress.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiConnectionsTab
        '
        Me.uiConnectionsTab.Controls.Add(Me.uiEthernetTab)
        Me.uiConnectionsTab.Controls.Add(Me.uiComTab)
        Me.uiConnectionsTab.Controls.Add(Me.uiRemoteTab)
        Me.uiConnectionsTab.Controls.Add(Me.uiUSBTab)
        resources.ApplyResources(Me.uiConnectionsTab, "uiConnectionsTab")
        Me.uiConnectionsTab.Name = "uiConnectionsTab"
        Me.uiConnectionsTab.SelectedIndex = 0
        '
        'uiEthernetTab
        '
        Me.uiEthernetTab.Controls.Add(Me.uiEthernetParmsBox)
        resources.ApplyResources(Me.uiEthernetTab, "uiEthernetTab")
        Me.uiEthernetTab.Name = "uiEthernetTab"
        Me.uiEthernetTab.Tag = "2"
        Me.uiEthernetTab.UseVisualStyleBackColor = True
        '
        'uiEthernetParmsBox
        '
        Me.uiEthernetParmsBox.BackColor = System.Drawing.SystemColors.Control
        Me.uiEthernetParmsBox.Controls.Add(Me.uiMoreEtherenetHosts)
        Me.uiEthernetParmsBox.Controls.Add(Me.uiProtocolGroup)
        Me.uiEthernetParmsBox.Controls.Add(Me.uiEthernetHostName)
        resources.ApplyResources(Me.uiEthernetParmsBox, "uiEthernetParmsBox")
        Me.uiEthernetParmsBox.Name = "uiEthernetParmsBox"
        '
        'uiMoreEtherenetHosts
        '
        Me.uiMoreEtherenetHosts.ContextMenuStrip = Me.uiEditHostsMenu
        resources.ApplyResources(Me.uiMoreEtherenetHosts, "uiMoreEtherenetHosts")
        Me.uiMoreEtherenetHosts.Name = "uiMoreEtherenetHosts"
        Me.uiMoreEtherenetHosts.UseVisualStyleBackColor = True
        '
        'uiEditHostsMenu
        '
        Me.uiEditHostsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMnuAddEtherentHost, Me.uiMnuEditEthernetHost, Me.uiMnuDeleteEthernetHost})
        Me.uiEditHostsMenu.Name = "uiEditHostsMenu"
        resources.ApplyResources(Me.uiEditHostsMenu, "uiEditHostsMenu")
        '
        'uiMnuAddEtherentHost
        '
        Me.uiMnuAddEtherentHost.Name = "uiMnuAddEtherentHost"
        resources.ApplyResources(Me.uiMnuAddEtherentHost, "uiMnuAddEtherentHost")
        '
        'uiMnuEditEthernetHost
        '
        Me.uiMnuEditEthernetHost.Name = "uiMnuEditEthernetHost"
        resources.ApplyResources(Me.uiMnuEditEthernetHost, "uiMnuEditEthernetHost")
        '
        'uiMnuDeleteEthernetHost
        '
        Me.uiMnuDeleteEthernetHost.Name = "uiMnuDeleteEthernetHost"
        resources.ApplyResources(Me.uiMnuDeleteEthernetHost, "uiMnuDeleteEthernetHost")
        '
        'uiProtocolGroup
        '
        Me.uiProtocolGroup.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtocolGroup.Controls.Add(Me.uiPortPanel)
        Me.uiProtocolGroup.Controls.Add(Me.uiTCP)
        Me.uiProtocolGroup.Controls.Add(Me.uiUDP)
        Me.uiProtocolGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.uiProtocolGroup, "uiProtocolGroup")
        Me.uiProtocolGroup.Name = "uiProtocolGroup"
        Me.uiProtocolGroup.TabStop = False
        '
        'uiPortPanel
        '
        Me.uiPortPanel.Controls.Add(Me.uiPort)
        Me.uiPortPanel.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.uiPortPanel, "uiPortPanel")
        Me.uiPortPanel.Name = "uiPortPanel"
        '
        'uiPort
        '
        resources.ApplyResources(Me.uiPort, "uiPort")
        Me.uiPort.Name = "uiPort"
        Me.uiPort.Properties.Mask.EditMask = resources.GetString("uiPort.Properties.Mask.EditMask")
        Me.uiPort.Properties.Mask.MaskType = CType(resources.GetObject("uiPort.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiPort.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiPort.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = CType(resources.GetObject("LabelControl1.Appearance.Font"), System.Drawing.Font)
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'uiTCP
        '
        resources.ApplyResources(Me.uiTCP, "uiTCP")
        Me.uiTCP.Checked = True
        Me.uiTCP.Name = "uiTCP"
        Me.uiTCP.TabStop = True
        Me.uiTCP.UseVisualStyleBackColor = True
        '
        'uiUDP
        '
        resources.ApplyResources(Me.uiUDP, "uiUDP")
        Me.uiUDP.Name = "uiUDP"
        Me.uiUDP.TabStop = True
        Me.uiUDP.UseVisualStyleBackColor = True
        '
        'uiEthernetHostName
        '
        Me.uiEthernetHostName.BackColor = System.Drawing.SystemColors.Window
        Me.uiEthernetHostName.ControlSize = New System.Drawing.Size(135, 21)
        resources.ApplyResources(Me.uiEthernetHostName, "uiEthernetHostName")
        Me.uiEthernetHostName.Name = "uiEthernetHostName"
        Me.uiEthernetHostName.OldState = CType(0, Short)
        Me.uiEthernetHostName.SelectedIndex = -1
        Me.uiEthernetHostName.SelectedItem = Nothing
        Me.uiEthernetHostName.Tag = Nothing
        '
        'uiComTab
        '
        Me.uiComTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiComTab.Controls.Add(Me.uiComParmsBox)
        resources.ApplyResources(Me.uiComTab, "uiComTab")
        Me.uiComTab.Name = "uiComTab"
        Me.uiComTab.Tag = "4"
        '
        'uiComParmsBox
        '
        Me.uiComParmsBox.Controls.Add(Me.uiComPort)
        Me.uiComParmsBox.Controls.Add(Me.uiStopBits)
        Me.uiComParmsBox.Controls.Add(Me.uiParity)
        Me.uiComParmsBox.Controls.Add(Me.uiBaudRate)
        Me.uiComParmsBox.Controls.Add(Me.uiDataBits)
        resources.ApplyResources(Me.uiComParmsBox, "uiComParmsBox")
        Me.uiComParmsBox.Name = "uiComParmsBox"
        '
        'uiComPort
        '
        Me.uiComPort.BackColor = System.Drawing.SystemColors.Window
        Me.uiComPort.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiComPort, "uiComPort")
        Me.uiComPort.Name = "uiComPort"
        Me.uiComPort.OldState = CType(0, Short)
        Me.uiComPort.SelectedIndex = -1
        Me.uiComPort.SelectedItem = Nothing
        Me.uiComPort.Tag = Nothing
        '
        'uiStopBits
        '
        Me.uiStopBits.BackColor = System.Drawing.SystemColors.Window
        Me.uiStopBits.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiStopBits, "uiStopBits")
        Me.uiStopBits.Name = "uiStopBits"
        Me.uiStopBits.OldState = CType(0, Short)
        Me.uiStopBits.SelectedIndex = -1
        Me.uiStopBits.SelectedItem = Nothing
        Me.uiStopBits.Tag = Nothing
        '
        'uiParity
        '
        Me.uiParity.BackColor = System.Drawing.SystemColors.Window
        Me.uiParity.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiParity, "uiParity")
        Me.uiParity.Name = "uiParity"
        Me.uiParity.OldState = CType(0, Short)
        Me.uiParity.SelectedIndex = -1
        Me.uiParity.SelectedItem = Nothing
        Me.uiParity.Tag = Nothing
        '
        'uiBaudRate
        '
        Me.uiBaudRate.BackColor = System.Drawing.SystemColors.Window
        Me.uiBaudRate.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiBaudRate, "uiBaudRate")
        Me.uiBaudRate.Name = "uiBaudRate"
        Me.uiBaudRate.OldState = CType(0, Short)
        Me.uiBaudRate.SelectedIndex = -1
        Me.uiBaudRate.SelectedItem = Nothing
        Me.uiBaudRate.Tag = Nothing
        '
        'uiDataBits
        '
        Me.uiDataBits.BackColor = System.Drawing.SystemColors.Window
        Me.uiDataBits.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiDataBits, "uiDataBits")
        Me.uiDataBits.Name = "uiDataBits"
        Me.uiDataBits.OldState = CType(0, Short)
        Me.uiDataBits.SelectedIndex = -1
        Me.uiDataBits.SelectedItem = Nothing
        Me.uiDataBits.Tag = Nothing
        '
        'uiRemoteTab
        '
        Me.uiRemoteTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiRemoteTab.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.uiRemoteTab, "uiRemoteTab")
        Me.uiRemoteTab.Name = "uiRemoteTab"
        Me.uiRemoteTab.Tag = "8"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiDialProp, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiRemoteComSet, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiDialProp
        '
        resources.ApplyResources(Me.uiDialProp, "uiDialProp")
        Me.uiDialProp.Name = "uiDialProp"
        Me.uiDialProp.UseVisualStyleBackColor = True
        '
        'uiRemoteComSet
        '
        resources.ApplyResources(Me.uiRemoteComSet, "uiRemoteComSet")
        Me.uiRemoteComSet.Name = "uiRemoteComSet"
        Me.uiRemoteComSet.UseVisualStyleBackColor = True
        '
        'uiPhoneNumber
        '
        resources.ApplyResources(Me.uiPhoneNumber, "uiPhoneNumber")
        Me.uiPhoneNumber.Name = "uiPhoneNumber"
        Me.uiPhoneNumber.Properties.Appearance.Font = CType(resources.GetObject("uiPhoneNumber.Properties.Appearance.Font"), System.Drawing.Font)
        Me.uiPhoneNumber.Properties.Appearance.Options.UseFont = True
        Me.uiPhoneNumber.Properties.Mask.EditMask = resources.GetString("uiPhoneNumber.Properties.Mask.EditMask")
        Me.uiPhoneNumber.Properties.Mask.MaskType = CType(resources.GetObject("uiPhoneNumber.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'BaslerLabel3
        '
        resources.ApplyResources(Me.BaslerLabel3, "BaslerLabel3")
        Me.BaslerLabel3.Name = "BaslerLabel3"
        '
        'uiAreaCode
        '
        resources.ApplyResources(Me.uiAreaCode, "uiAreaCode")
        Me.uiAreaCode.Name = "uiAreaCode"
        Me.uiAreaCode.Properties.Appearance.Font = CType(resources.GetObject("uiAreaCode.Properties.Appearance.Font"), System.Drawing.Font)
        Me.uiAreaCode.Properties.Appearance.Options.UseFont = True
        Me.uiAreaCode.Properties.Mask.EditMask = resources.GetString("uiAreaCode.Properties.Mask.EditMask")
        Me.uiAreaCode.Properties.Mask.MaskType = CType(resources.GetObject("uiAreaCode.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'uiRemoteRemove
        '
        resources.ApplyResources(Me.uiRemoteRemove, "uiRemoteRemove")
        Me.uiRemoteRemove.Name = "uiRemoteRemove"
        Me.uiRemoteRemove.UseVisualStyleBackColor = True
        '
        'uiCountryCode
        '
        resources.ApplyResources(Me.uiCountryCode, "uiCountryCode")
        Me.uiCountryCode.Name = "uiCountryCode"
        Me.uiCountryCode.Properties.Appearance.Font = CType(resources.GetObject("uiCountryCode.Properties.Appearance.Font"), System.Drawing.Font)
        Me.uiCountryCode.Properties.Appearance.Options.UseFont = True
        Me.uiCountryCode.Properties.Mask.EditMask = resources.GetString("uiCountryCode.Properties.Mask.EditMask")
        Me.uiCountryCode.Properties.Mask.MaskType = CType(resources.GetObject("uiCountryCode.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'uiRemoteNew
        '
        resources.ApplyResources(Me.uiRemoteNew, "uiRemoteNew")
        Me.uiRemoteNew.Name = "uiRemoteNew"
        Me.uiRemoteNew.UseVisualStyleBackColor = True
        '
        'BaslerLabel4
        '
        resources.ApplyResources(Me.BaslerLabel4, "BaslerLabel4")
        Me.BaslerLabel4.Name = "BaslerLabel4"
        '
        'uiRemoteName
        '
        Me.uiRemoteName.DisableMouseWheelScrool = True
        Me.uiRemoteName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.uiRemoteName, "uiRemoteName")
        Me.uiRemoteName.FormattingEnabled = True
        Me.uiRemoteName.Name = "uiRemoteName"
        Me.uiRemoteName.OldState = CType(0, Short)
        Me.uiRemoteName.Tag = Nothing
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'uiUSBTab
        '
        Me.uiUSBTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiUSBTab.Controls.Add(Me.uiUsbConnections)
        resources.ApplyResources(Me.uiUSBTab, "uiUSBTab")
        Me.uiUSBTab.Name = "uiUSBTab"
        Me.uiUSBTab.Tag = "16"
        '
        'uiUsbConnections
        '
        resources.ApplyResources(Me.uiUsbConnections, "uiUsbConnections")
        Me.uiUsbConnections.Name = "uiUsbConnections"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiMemoryOnly
        '
        resources.ApplyResources(Me.uiMemoryOnly, "uiMemoryOnly")
        Me.uiMemoryOnly.Name = "uiMemoryOnly"
        Me.uiMemoryOnly.UseVisualStyleBackColor = True
        '
        'uiPanelBottom
        '
        Me.uiPanelBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelBottom.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.uiPanelBottom, "uiPanelBottom")
        Me.uiPanelBottom.Name = "uiPanelBottom"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiOK, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiPanelAddressBack
        '
        Me.uiPanelAddressBack.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.uiPanelAddressBack.Controls.Add(Me.uiPanelAddress)
        resources.ApplyResources(Me.uiPanelAddressBack, "uiPanelAddressBack")
        Me.uiPanelAddressBack.Name = "uiPanelAddressBack"
        '
        'uiPanelAddress
        '
        Me.uiPanelAddress.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelAddress.Controls.Add(Me.uiAddress)
        Me.uiPanelAddress.Controls.Add(Me.Label1)
        Me.uiPanelAddress.Controls.Add(Me.uiSearchAddress)
        resources.ApplyResources(Me.uiPanelAddress, "uiPanelAddress")
        Me.uiPanelAddress.Name = "uiPanelAddress"
        '
        'uiAddress
        '
        resources.ApplyResources(Me.uiAddress, "uiAddress")
        Me.uiAddress.Name = "uiAddress"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiSearchAddress
        '
        resources.ApplyResources(Me.uiSearchAddress, "uiSearchAddress")
        Me.uiSearchAddress.Name = "uiSearchAddress"
        Me.uiSearchAddress.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConnectionsTab)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiPanelAddressBack)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiUseFileDefs)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiMemoryOnly)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiUseFileDefs
        '
        resources.ApplyResources(Me.uiUseFileDefs, "uiUseFileDefs")
        Me.uiUseFileDefs.Checked = True
        Me.uiUseFileDefs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiUseFileDefs.Name = "uiUseFileDefs"
        Me.uiUseFileDefs.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.BaslerLabel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.TableLayoutPanel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.TableLayoutPanel2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRemoteName)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRemoteNew)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRemoteRemove)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.BaslerLabel2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiCountryCode, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiAreaCode, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiPhoneNumber, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.BaslerLabel3, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.BaslerLabel4, 2, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'ConnectDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.uiPanelBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectDialog"
        Me.ShowInTaskbar = False
        Me.uiConnectionsTab.ResumeLayout(False)
        Me.uiEthernetTab.ResumeLayout(False)
        Me.uiEthernetParmsBox.ResumeLayout(False)
        Me.uiEditHostsMenu.ResumeLayout(False)
        Me.uiProtocolGroup.ResumeLayout(False)
        Me.uiProtocolGroup.PerformLayout()
        Me.uiPortPanel.ResumeLayout(False)
        Me.uiPortPanel.PerformLayout()
        CType(Me.uiPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiComTab.ResumeLayout(False)
        Me.uiComParmsBox.ResumeLayout(False)
        Me.uiRemoteTab.ResumeLayout(False)
        Me.uiRemoteTab.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.uiPhoneNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAreaCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCountryCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiUSBTab.ResumeLayout(False)
        Me.uiUSBTab.PerformLayout()
        Me.uiPanelBottom.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiPanelAddressBack.ResumeLayout(False)
        Me.uiPanelAddress.ResumeLayout(False)
        Me.uiPanelAddress.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiConnectionsTab As System.Windows.Forms.TabControl
    Friend WithEvents uiEthernetTab As System.Windows.Forms.TabPage
    Friend WithEvents uiEthernetParmsBox As System.Windows.Forms.Panel
    Friend WithEvents uiComTab As System.Windows.Forms.TabPage
    Friend WithEvents uiComParmsBox As System.Windows.Forms.Panel
    Friend WithEvents uiRemoteTab As System.Windows.Forms.TabPage
    Friend WithEvents uiEthernetHostName As BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiProtocolGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiTCP As BESTCOMSPro.CustomControls.BaslerRadioControl
    Friend WithEvents uiUDP As BESTCOMSPro.CustomControls.BaslerRadioControl
    Friend WithEvents uiMemoryOnly As System.Windows.Forms.CheckBox
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents uiEditHostsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents uiMnuAddEtherentHost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuEditEthernetHost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuDeleteEthernetHost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMoreEtherenetHosts As System.Windows.Forms.Button
    Friend WithEvents uiRemoteRemove As System.Windows.Forms.Button
    Friend WithEvents BaslerLabel1 As System.Windows.Forms.Label
    Friend WithEvents uiRemoteName As BESTCOMSPro.CustomControls.BaslerComboBox
    Friend WithEvents uiDialProp As System.Windows.Forms.Button
    Friend WithEvents uiRemoteNew As System.Windows.Forms.Button
    Friend WithEvents BaslerLabel4 As System.Windows.Forms.Label
    Friend WithEvents BaslerLabel3 As System.Windows.Forms.Label
    Friend WithEvents BaslerLabel2 As System.Windows.Forms.Label
    Friend WithEvents uiRemoteComSet As System.Windows.Forms.Button
    Friend WithEvents uiPhoneNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiAreaCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiCountryCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiUSBTab As TabPage
    Friend WithEvents uiComPort As CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiStopBits As CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiParity As CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiBaudRate As CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiDataBits As CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents uiPanelBottom As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents uiPanelAddressBack As Panel
    Friend WithEvents uiPanelAddress As Panel
    Friend WithEvents uiAddress As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents uiSearchAddress As Button
    Friend WithEvents uiPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiPortPanel As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents uiUsbConnections As UsbConnectionControl
    Friend WithEvents uiUseFileDefs As CheckBox
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
End Class
