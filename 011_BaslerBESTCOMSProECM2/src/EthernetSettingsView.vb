' Displays and edits Ethernet settings for one configuration entry at a time, with the controller
' supplying and storing the data. The view lists entry descriptions. Selecting one makes the
' controller look up that entry's settings by description. BindEthernetSettings fills the controls
' from a configuration object and keeps that object and its entry. Save copies the control values
' back into that same object and passes it to UpdateConfiguration. Save does nothing until a
' configuration has been bound.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.App

Public Class EthernetSettingsView
    Inherits BaseSettingsView

    Dim _device As IECM2
    Dim _controller As EthernetSettingsController
    Dim _config As EthernetConfiguration
    Dim _entry As ConfigEntry

    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        _controller = TryCast(controller, EthernetSettingsController)
        If (TypeOf (controller.App) Is IECM2) Then _device = TryCast(controller.App, IECM2)
        ' Users below level 3 get no Save button at all; for example, level 2 hides it while level
        ' 3 keeps it.
        If (controller.App.SecurityLevel < 3) Then
            uiSave.Enabled = False
            uiSave.Visible = False
        End If
        InitializeControls()
    End Sub
    Private Sub InitializeControls()
        'Bind the ethernet mode enumeration to the dropdown combo box. 
        cboEthernetMode.DataSource = System.Enum.GetValues(GetType(EthernetMode))
        cboIpAddressMethod.DataSource = System.Enum.GetValues(GetType(IPAddressMethod))
    End Sub
    ''' <summary>
    ''' Clearing resets the selection, so selecting index 0 afterwards raises SelectedIndexChanged
    ''' and loads the first entry's settings; an empty list leaves nothing selected or loaded.
    ''' </summary>
    Friend Sub BindConfigurationEntries(ByVal configList As List(Of ConfigEntry))
        uiConfigList.Items.Clear()
        For Each item As ConfigEntry In configList
            uiConfigList.Items.Add(item.Description)
        Next
        If uiConfigList.Items.Count > 0 Then
            uiConfigList.SelectedIndex = 0
        End If
    End Sub
    Friend Sub BindEthernetSettings(entry As ConfigEntry, config As EthernetConfiguration)
        ' Save writes into these exact objects, so they must come from the latest bind.
        _config = config
        _entry = entry

        'Bind the Ethernet mode cached value to the control. 
        uiIpAddress.IP_Address = config.IP_Address
        uiGatewayAddress.IP_Address = config.GatewayAddress
        uiSubnetMask.IP_Address = config.SubNetMask
        uiPhysicalAddress.MacAddress = config.MAC_Address
        cboIpAddressMethod.SelectedItem = config.IP_AddrMethod
        cboEthernetMode.SelectedItem = config.EthernetMode

        ' A read-only configuration disables Save for that entry.
        uiSave.Enabled = Not config.IsReadOnly
    End Sub
    Private Sub uiSave_Click(sender As System.Object, e As System.EventArgs) Handles uiSave.Click
        If _config Is Nothing Then Return
        With _config
            .IP_Address = uiIpAddress.IP_Address
            .GatewayAddress = uiGatewayAddress.IP_Address
            .SubNetMask = uiSubnetMask.IP_Address
            .MAC_Address = uiPhysicalAddress.MacAddress
            ' The selected enum value is converted through Short before the cast back to the enum.
            .IP_AddrMethod = CType(CShort(cboIpAddressMethod.SelectedValue), Communications.IPAddressMethod)
            .EthernetMode = CType(CShort(cboEthernetMode.SelectedValue), Communications.EthernetMode)
            .MediaType = CType(CShort(cboEthernetMode.SelectedValue), Communications.EthernetMediaType)
        End With
        _controller.UpdateConfiguration(_entry, _config)
    End Sub

    Private Sub uiRefresh_Click(sender As System.Object, e As System.EventArgs) Handles uiRefresh.Click
        _controller.Refresh()
    End Sub

    Private Sub uiConfigList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiConfigList.SelectedIndexChanged
        ' Blank or missing selections are ignored; the description text is the key the controller
        ' uses to find the entry.
        If uiConfigList.SelectedItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(uiConfigList.SelectedItem.ToString()) Then
            _controller.GetEthernetSettings(uiConfigList.SelectedItem.ToString())
        End If
    End Sub
End Class
