<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EthernetSettingsView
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EthernetSettingsView))
        Me.cboIpAddressMethod = New System.Windows.Forms.ComboBox()
        Me.cboEthernetMode = New System.Windows.Forms.ComboBox()
        Me.lblStatic1 = New System.Windows.Forms.Label()
        Me.lblStatic2 = New System.Windows.Forms.Label()
        Me.lblStatic3 = New System.Windows.Forms.Label()
        Me.lblStatic4 = New System.Windows.Forms.Label()
        Me.lblStatic5 = New System.Windows.Forms.Label()
        Me.lblStatic6 = New System.Windows.Forms.Label()
        Me.uiIpAddress = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.uiGatewayAddress = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.uiSubnetMask = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.uiPhysicalAddress = New Basler.BESTCOMSPro.CustomControls.MacAddressControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiConfigList = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.uiSave = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboIpAddressMethod
        '
        Me.cboIpAddressMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboIpAddressMethod, "cboIpAddressMethod")
        Me.cboIpAddressMethod.Name = "cboIpAddressMethod"
        '
        'cboEthernetMode
        '
        Me.cboEthernetMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboEthernetMode, "cboEthernetMode")
        Me.cboEthernetMode.Name = "cboEthernetMode"
        '
        'lblStatic1
        '
        resources.ApplyResources(Me.lblStatic1, "lblStatic1")
        Me.lblStatic1.Name = "lblStatic1"
        '
        'lblStatic2
        '
        resources.ApplyResources(Me.lblStatic2, "lblStatic2")
        Me.lblStatic2.Name = "lblStatic2"
        '
        'lblStatic3
        '
        resources.ApplyResources(Me.lblStatic3, "lblStatic3")
        Me.lblStatic3.Name = "lblStatic3"
        '
        'lblStatic4
        '
        resources.ApplyResources(Me.lblStatic4, "lblStatic4")
        Me.lblStatic4.Name = "lblStatic4"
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
        'uiIpAddress
        '
        resources.ApplyResources(Me.uiIpAddress, "uiIpAddress")
        Me.uiIpAddress.DeviceData = "0"
        Me.uiIpAddress.IP_Address = CType(resources.GetObject("uiIpAddress.IP_Address"), System.Net.IPAddress)
        Me.uiIpAddress.IsValidObject = False
        Me.uiIpAddress.Name = "uiIpAddress"
        '
        'uiGatewayAddress
        '
        resources.ApplyResources(Me.uiGatewayAddress, "uiGatewayAddress")
        Me.uiGatewayAddress.DeviceData = "0"
        Me.uiGatewayAddress.IP_Address = CType(resources.GetObject("uiGatewayAddress.IP_Address"), System.Net.IPAddress)
        Me.uiGatewayAddress.IsValidObject = False
        Me.uiGatewayAddress.Name = "uiGatewayAddress"
        '
        'uiSubnetMask
        '
        resources.ApplyResources(Me.uiSubnetMask, "uiSubnetMask")
        Me.uiSubnetMask.DeviceData = "0"
        Me.uiSubnetMask.IP_Address = CType(resources.GetObject("uiSubnetMask.IP_Address"), System.Net.IPAddress)
        Me.uiSubnetMask.IsValidObject = False
        Me.uiSubnetMask.Name = "uiSubnetMask"
        '
        'uiPhysicalAddress
        '
        resources.ApplyResources(Me.uiPhysicalAddress, "uiPhysicalAddress")
        Me.uiPhysicalAddress.Name = "uiPhysicalAddress"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiConfigList
        '
        Me.uiConfigList.FormattingEnabled = True
        resources.ApplyResources(Me.uiConfigList, "uiConfigList")
        Me.uiConfigList.Name = "uiConfigList"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiRefresh, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSave, 1, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.TableLayoutPanel2.SetRowSpan(Me.Label1, 2)
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Name = "uiRefresh"
        Me.uiRefresh.UseVisualStyleBackColor = True
        '
        'uiSave
        '
        resources.ApplyResources(Me.uiSave, "uiSave")
        Me.uiSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiSave.Name = "uiSave"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.cboIpAddressMethod, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhysicalAddress, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cboEthernetMode, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSubnetMask, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiGatewayAddress, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiIpAddress, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatic5, 0, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiConfigList)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'EthernetSettingsView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "EthernetSettingsView"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboIpAddressMethod As System.Windows.Forms.ComboBox
    Private WithEvents cboEthernetMode As System.Windows.Forms.ComboBox
    Private WithEvents lblStatic1 As System.Windows.Forms.Label
    Private WithEvents lblStatic2 As System.Windows.Forms.Label
    Private WithEvents lblStatic3 As System.Windows.Forms.Label
    Private WithEvents lblStatic4 As System.Windows.Forms.Label
    Private WithEvents lblStatic5 As System.Windows.Forms.Label
    Private WithEvents lblStatic6 As System.Windows.Forms.Label
    Private WithEvents uiIpAddress As Basler.BESTCOMSPro.CustomControls.IpAddressControl
    Private WithEvents uiGatewayAddress As Basler.BESTCOMSPro.CustomControls.IpAddressControl
    Private WithEvents uiSubnetMask As Basler.BESTCOMSPro.CustomControls.IpAddressControl
    Private WithEvents uiPhysicalAddress As Basler.BESTCOMSPro.CustomControls.MacAddressControl
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiConfigList As System.Windows.Forms.ListBox
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiRefresh As System.Windows.Forms.Button
    Private WithEvents uiSave As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
