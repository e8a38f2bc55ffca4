' Shows one Ethernet configuration in a settings form and writes edits back to it. Initialize must
' run first: it keeps the controller, hides saving below security level 3 and loads both dropdowns
' with enum values. BindEthernetSettings copies a configuration into the controls and keeps it.
' Save writes the controls back into that same object and hands it to the controller.
Option Strict Off
Class EthernetSettingsView

    Private _ecs2100 As IECS2100
    Dim _controller As EthernetSettingsController
    Private _config As Communications.EthernetConfiguration

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        _controller = TryCast(controller, EthernetSettingsController)

        'get a strongly typed reference to the app
        If TypeOf controller.App Is IECS2100 Then
            _ecs2100 = TryCast(controller.App, IECS2100)
        End If

        'setup the security level access
        If (controller.App.SecurityLevel < 3) Then
            uiSave.Enabled = False
            uiSave.Visible = False
        End If

        InitializeControls()
    End Sub

    Private Sub InitializeControls()
        cboMediaType.DataSource = [Enum].GetValues(GetType(Communications.EthernetMediaType))
        cboIpAddressMethod.DataSource = [Enum].GetValues(GetType(Communications.IPAddressMethod))
    End Sub

    Friend Sub BindEthernetSettings(ByVal title As String, ByVal config As Communications.EthernetConfiguration)
        _config = config

        lblStaticDesc.Text = title
        uiIpAddress.IP_Address = config.IP_Address
        uiGatewayAddress.IP_Address = config.GatewayAddress
        uiSubnetMask.IP_Address = config.SubNetMask
        uiPhysicalAddress.MacAddress = config.MAC_Address

        ' The selection only matches if the config value equals one of the enum items loaded by
        ' InitializeControls, so Initialize must have run first.
        cboIpAddressMethod.SelectedItem = config.IP_AddrMethod
        cboMediaType.SelectedItem = config.MediaType

        ' Read-only configurations disable saving, and this can set Enabled back to True after the
        ' security check hid the button, which stays invisible.
        uiSave.Enabled = Not config.IsReadOnly

    End Sub

    Private Sub uiSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiSave.Click
        With _config
            .IP_Address = uiIpAddress.IP_Address
            .GatewayAddress = uiGatewayAddress.IP_Address
            .SubNetMask = uiSubnetMask.IP_Address
            .MAC_Address = uiPhysicalAddress.MacAddress

            ' The selected enum item is converted to Short through its underlying number before it
            ' is stored.
            .IP_AddrMethod = CShort(cboIpAddressMethod.SelectedValue)
            .MediaType = CShort(cboMediaType.SelectedValue)
        End With

        _controller.UpdateConfiguration(_config)
    End Sub

    Private Sub uiRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRefresh.Click

        _controller.Refresh()

    End Sub

End Class
