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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EthernetSettingsView))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblStaticDesc = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiIpAddress = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.lblStatic1 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGatewayAddress = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.lblStatic2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiSubnetMask = New Basler.BESTCOMSPro.CustomControls.IpAddressControl()
        Me.lblStatic3 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cboMediaType = New System.Windows.Forms.ComboBox()
        Me.lblStatic4 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPhysicalAddress = New Basler.BESTCOMSPro.CustomControls.MacAddressControl()
        Me.lblStatic5 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cboIpAddressMethod = New System.Windows.Forms.ComboBox()
        Me.lblStatic6 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.uiSave = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel5)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel7)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel8)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel9)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.lblStaticDesc)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'lblStaticDesc
        '
        resources.ApplyResources(Me.lblStaticDesc, "lblStaticDesc")
        Me.lblStaticDesc.Name = "lblStaticDesc"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.uiIpAddress)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblStatic1)
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiIpAddress
        '
        resources.ApplyResources(Me.uiIpAddress, "uiIpAddress")
        Me.uiIpAddress.DeviceData = "0"
        Me.uiIpAddress.IP_Address = CType(resources.GetObject("uiIpAddress.IP_Address"), System.Net.IPAddress)
        Me.uiIpAddress.IsValidObject = False
        Me.uiIpAddress.MinimumSize = New System.Drawing.Size(281, 0)
        Me.uiIpAddress.Name = "uiIpAddress"
        '
        'lblStatic1
        '
        resources.ApplyResources(Me.lblStatic1, "lblStatic1")
        Me.lblStatic1.Name = "lblStatic1"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.uiGatewayAddress)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblStatic2)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiGatewayAddress
        '
        resources.ApplyResources(Me.uiGatewayAddress, "uiGatewayAddress")
        Me.uiGatewayAddress.DeviceData = "0"
        Me.uiGatewayAddress.IP_Address = CType(resources.GetObject("uiGatewayAddress.IP_Address"), System.Net.IPAddress)
        Me.uiGatewayAddress.IsValidObject = False
        Me.uiGatewayAddress.MinimumSize = New System.Drawing.Size(281, 0)
        Me.uiGatewayAddress.Name = "uiGatewayAddress"
        '
        'lblStatic2
        '
        resources.ApplyResources(Me.lblStatic2, "lblStatic2")
        Me.lblStatic2.Name = "lblStatic2"
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.uiSubnetMask)
        Me.FlowLayoutPanel5.Controls.Add(Me.lblStatic3)
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiSubnetMask
        '
        resources.ApplyResources(Me.uiSubnetMask, "uiSubnetMask")
        Me.uiSubnetMask.DeviceData = "0"
        Me.uiSubnetMask.IP_Address = CType(resources.GetObject("uiSubnetMask.IP_Address"), System.Net.IPAddress)
        Me.uiSubnetMask.IsValidObject = False
        Me.uiSubnetMask.MinimumSize = New System.Drawing.Size(281, 0)
        Me.uiSubnetMask.Name = "uiSubnetMask"
        '
        'lblStatic3
        '
        resources.ApplyResources(Me.lblStatic3, "lblStatic3")
        Me.lblStatic3.Name = "lblStatic3"
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.Controls.Add(Me.cboMediaType)
        Me.FlowLayoutPanel7.Controls.Add(Me.lblStatic4)
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'cboMediaType
        '
        Me.cboMediaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMediaType, "cboMediaType")
        Me.cboMediaType.Name = "cboMediaType"
        '
        'lblStatic4
        '
        resources.ApplyResources(Me.lblStatic4, "lblStatic4")
        Me.lblStatic4.Name = "lblStatic4"
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiPhysicalAddress)
        Me.FlowLayoutPanel6.Controls.Add(Me.lblStatic5)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiPhysicalAddress
        '
        resources.ApplyResources(Me.uiPhysicalAddress, "uiPhysicalAddress")
        Me.uiPhysicalAddress.Name = "uiPhysicalAddress"
        '
        'lblStatic5
        '
        resources.ApplyResources(Me.lblStatic5, "lblStatic5")
        Me.lblStatic5.Name = "lblStatic5"
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.cboIpAddressMethod)
        Me.FlowLayoutPanel8.Controls.Add(Me.lblStatic6)
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'cboIpAddressMethod
        '
        Me.cboIpAddressMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboIpAddressMethod, "cboIpAddressMethod")
        Me.cboIpAddressMethod.Name = "cboIpAddressMethod"
        '
        'lblStatic6
        '
        resources.ApplyResources(Me.lblStatic6, "lblStatic6")
        Me.lblStatic6.Name = "lblStatic6"
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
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
        'EthernetSettingsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "EthernetSettingsView"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiSave As System.Windows.Forms.Button
    Private WithEvents cboIpAddressMethod As System.Windows.Forms.ComboBox
    Private WithEvents cboMediaType As System.Windows.Forms.ComboBox
    Private WithEvents lblStatic1 As Label
    Private WithEvents lblStatic2 As Label
    Private WithEvents lblStatic3 As Label
    Private WithEvents lblStatic4 As Label
    Private WithEvents lblStatic5 As Label
    Private WithEvents lblStatic6 As Label
    Private WithEvents lblStaticDesc As Label
    Private WithEvents Label1 As Label
    Private WithEvents uiRefresh As Button
    Private WithEvents uiIpAddress As CustomControls.IpAddressControl
    Private WithEvents uiGatewayAddress As CustomControls.IpAddressControl
    Private WithEvents uiSubnetMask As CustomControls.IpAddressControl
    Private WithEvents uiPhysicalAddress As CustomControls.MacAddressControl
    Private WithEvents Panel1 As Panel
    Private WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel7 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel6 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel8 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel9 As FlowLayoutPanel
End Class
