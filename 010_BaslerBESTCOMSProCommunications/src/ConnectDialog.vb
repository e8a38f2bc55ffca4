' Lets the user pick a connection method (Ethernet, remote, serial or USB), a host and a Modbus
' address, and turns those choices into an IConnectionParms and a ModbusConnection for the caller.
' ShowDialog removes the tabs that are not allowed, fills each tab's controls from the caller's
' host list, restores the last method and host names from AppDatabase, and selects the matching
' tab. Every tab or host change goes through SetModbusAdresses, which resets _currentHost and
' rebuilds the address combo for the active method, and then CheckToEnableOK, which decides
' whether OK is enabled. SaveHost writes UI values back into host objects, and they are persisted
' on OK and on every close. After the dialog returns, the caller reads ConnectionParms and
' Connection, which InitializeConnectionParams builds lazily.
Imports System.ComponentModel
Imports System.IO.Ports
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.PhysicalLayer
Imports Basler.BESTCOMSPro.PhysicalLayer.CommunicationsProtocol
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

Public Class ConnectDialog

#Region " Local Variables "

    ''' <summary>
    ''' Index into the Ethernet host combo that InitializeEthernet selects. It becomes the new
    ''' item's index after an add and resets to 0 after a delete.
    ''' </summary>
    Private _selectedEthernetHost As Integer = 0
    ''' <summary>
    ''' The caller's list object, not a copy. Hosts added or removed here through Add and Remove
    ''' show up in the caller's collection as well.
    ''' </summary>
    Private _hostList As IList(Of IHost)
    ''' <summary>
    ''' Tracks the method of the active tab. SetModbusAdresses branches on it, and
    ''' SaveLastConnectionSettings persists it as an integer.
    ''' </summary>
    Private _currentConnectMethod As ConnectionMethod = ConnectionMethod.None
    ''' <summary>
    ''' The host that belongs to the active tab and its selected name. SetModbusAdresses sets it
    ''' back to Nothing and then assigns it again, so it stays Nothing when no host matches.
    ''' </summary>
    Private _currentHost As IHost
    ''' <summary>
    ''' Built on the first read of the Connection property and disposed in ConnectDialog_Disposed.
    ''' </summary>
    Private _connection As IConnection = Nothing
    ''' <summary>
    ''' Built on demand by InitializeConnectionParams and then reused by the ConnectionParms
    ''' property, the search dialog and the stay-in-boot dialog.
    ''' </summary>
    Private _connectionParms As IConnectionParms = Nothing

    ''' <summary>
    ''' Set from ShowDialog. When True, OK opens the StayInBoot dialog before this form closes.
    ''' </summary>
    Dim _runStayInBoot As Boolean = False
    ''' <summary>
    ''' Keeps a tab switch from running USB discovery more than once for each dialog instance.
    ''' </summary>
    Private _usbDevicesDiscovered As Boolean = False

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Order matters here. Tabs must be removed before any tab is selected, and hosts must be
    ''' loaded before LoadSavedValues can match saved names against the combo items.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As IWin32Window, isRemote As Boolean,
     securityLevel As Integer, connList As ConnectionMethod, IsStayInBoot As Boolean, ByRef hostList As IList(Of IHost)) As DialogResult
        ' Starts disabled, so the dialog cannot be accepted until CheckToEnableOK finds a usable
        ' address.
        uiOK.Enabled = False

        _runStayInBoot = IsStayInBoot

        ParseConnList(connList)

        _hostList = hostList

        InitializeEthernet()
        InitializeRemote()
        InitializeSerial()
        InitializeUSB()

        LoadSavedValues()

        ' A saved method of OpenFile or None has no tab of its own, so Ethernet is used instead.
        If _currentConnectMethod = ConnectionMethod.OpenFile Or _currentConnectMethod = ConnectionMethod.None Then
            _currentConnectMethod = ConnectionMethod.Ethernet
        End If

        Dim index As Integer = 0
        ' Each tab's Tag holds its ConnectionMethod value. If the wanted tab was removed by
        ' ParseConnList, no match is found and the tab selection is left unchanged.
        For Each tab As TabPage In uiConnectionsTab.TabPages
            If CInt(tab.Tag) = _currentConnectMethod Then
                uiConnectionsTab.SelectedIndex = index
                Exit For
            End If
            index += 1
        Next

        ' Called directly because SelectedIndexChanged fires only when the index actually changes.
        ' If the wanted tab is already at index 0, the address list would otherwise never be
        ' built.
        SetModbusAdresses()

        ' Each time the COM port drop-down opens, uiComPort_Refresh re-reads the serial ports
        ' present.
        AddHandler uiComPort.ComboBox.DropDown, AddressOf uiComPort_Refresh

        CheckToEnableOK()

        'port feature only available in admin mode
        If securityLevel < 5 Then
            ' Security levels 5 and above keep the memory-only option and the port panel visible.
            uiMemoryOnly.Visible = False
            uiPortPanel.Visible = False
        End If

        Return MyBase.ShowDialog(owner)
    End Function

    Public ReadOnly Property ConnectionParms As IConnectionParms
        Get
            ' Builds the parameters with address validation switched on. If validation fails, the
            ' user sees a message and Nothing is returned.
            If _connectionParms Is Nothing Then
                If InitializeConnectionParams() Then
                    Return _connectionParms
                Else
                    Return Nothing
                End If
            Else
                Return _connectionParms
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates the ModbusConnection once from ConnectionParms. ConnectDialog_Disposed disposes this
    ''' same object, so a caller that keeps it must stop using it after the form is disposed.
    ''' </summary>
    Public ReadOnly Property Connection As IConnection
        Get
            If _connection Is Nothing Then
                _connection = New ModbusConnection(ConnectionParms)
            End If

            Return _connection
        End Get
    End Property

#End Region

#Region " TAB Selection "

    Private Sub uiConnectionsTab_SelectedIndexChanged(sender As Object, e As EventArgs) _
     Handles uiConnectionsTab.SelectedIndexChanged

        ' The tab Tag is cast back to ConnectionMethod. This is how the dialog learns which method
        ' the user chose.
        _currentConnectMethod = CInt(uiConnectionsTab.SelectedTab.Tag)

        ' Discovery may be slow or may touch hardware, so it waits until the USB tab is first
        ' opened and then runs only once.
        If _currentConnectMethod = ConnectionMethod.USB AndAlso Not _usbDevicesDiscovered Then
            uiUsbConnections.Discover()
            _usbDevicesDiscovered = True
        End If

        SetModbusAdresses()
        CheckToEnableOK()
    End Sub

#End Region

#Region " Ethernet Control Methods "

    Private Sub uiAddress_SelectedIndexChanged(sender As Object, e As EventArgs) _
     Handles uiAddress.SelectedIndexChanged

        ' Records the chosen entry's text on the host. The next SetModbus*Addresses call
        ' re-selects that entry from it.
        If _currentHost IsNot Nothing Then
            _currentHost.LastSelectedModbusEntry = uiAddress.Text
            CheckToEnableOK()
        End If
    End Sub

#End Region

#Region " OK and Cancel Buttons "

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles uiOK.Click
        ' Saves before DialogResult is set. FormClosing saves the host and settings again, so they
        ' are written twice on OK.
        SaveLastConnectionSettings()

        ' Persists the block-definitions checkbox in user settings. ConnectDialog_Shown reads it
        ' back the next time the dialog opens.
        UserSettings.Get().Core.LoadBlockDefinitionsFromConfigFile = uiUseFileDefs.Checked

        DialogResult = DialogResult.OK

        ' Runs while this form is still open, so the StayInBoot dialog is modal over it and can
        ' use its host and address selection.
        If _runStayInBoot Then
            StayInBoot()
        End If

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region " Ethernet Specific Control Methods "

    Private Sub uiEthernetHostName_SelectedIndexChanged(sender As Object, e As EventArgs) _
     Handles uiEthernetHostName.SelectedIndexChanged

        ' Re-reads the method from the tab Tag because this can fire during ShowDialog, before the
        ' tab-change handler has set _currentConnectMethod.
        _currentConnectMethod = CInt(uiConnectionsTab.SelectedTab.Tag)
        SetModbusAdresses()
        CheckToEnableOK()
    End Sub

    Private Sub uiSearchAddress_Click(sender As Object, e As EventArgs) Handles uiSearchAddress.Click
        If _currentHost IsNot Nothing Then
            ' Writes the current UI values into the host first, so the search uses up-to-date
            ' serial or phone settings.
            SaveHost(_currentHost)

            'Need to create _connectionParms so we can use SearchDialog
            If InitializeConnectionParams(True) Then
                'opens search dialog
                Try
                    ' Validation is suppressed because a search may start with an empty address.
                    ' _connectionParms stays cached afterwards, so the ConnectionParms property
                    ' later returns this object without validating again.
                    Using searchDialogBox = New SearchDialog()
                        searchDialogBox.Initialize(_connectionParms)
                        If searchDialogBox.ShowDialog(Me) = DialogResult.OK Then
                            'clear out the old list of modbus addresses
                            _currentHost.ModBusList.Clear()
                            ' The host's address list is replaced, not merged. NumberModBusAddress
                            ' is kept equal to the list count by counting up while adding.
                            _currentHost.NumberModBusAddress = 0

                            'add new modbus addresses
                            For Each modbusAddressEntry As ModBusAddressEntry In searchDialogBox.ModbusList

                                _currentHost.ModBusList.Add(modbusAddressEntry)
                                _currentHost.NumberModBusAddress += 1
                            Next
                            'saves the list of modbus addresses
                            SaveHost(_currentHost)

                        End If
                    End Using

                Catch ex As Exception
                    ' Failures in the search dialog are logged and traced rather than passed on,
                    ' so the dialog stays usable.
                    EventUtils.AddExceptionToEventLog(ex, True)
                    Trace.TraceError(ex.Message)
                End Try

                ' Runs even after a cancel or an error, so the combo shows the host's stored list.
                SetModbusAdresses()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A numeric entry is normalized with the "#" format, which rounds to a whole number. For
    ''' example, " 12.6 " becomes "13".
    ''' </summary>
    Private Sub uiAddress_Validating(sender As Object, e As CancelEventArgs)
        If IsNumeric(uiAddress.Text.Trim) And _currentHost IsNot Nothing Then
            uiAddress.Text = String.Format("{0:#}", CDbl(uiAddress.Text.Trim))
            _currentHost.LastSelectedModbusEntry = uiAddress.Text
            CheckToEnableOK()
        Else
            ' Otherwise the text must equal the ToString of an entry in the list. If several
            ' entries match, the last one wins. With no match the text is cleared and OK is
            ' disabled.
            Dim itemIndex As Integer = -1
            For i As Integer = 0 To uiAddress.Items.Count - 1
                If CType(uiAddress.Items(i), ModBusAddressEntry).ToString = uiAddress.Text Then
                    itemIndex = i
                End If
            Next
            If itemIndex >= 0 And _currentHost IsNot Nothing Then
                uiAddress.SelectedIndex = itemIndex
                _currentHost.LastSelectedModbusEntry = uiAddress.Text
                CheckToEnableOK()
            Else
                uiAddress.Text = String.Empty
                uiOK.Enabled = False
            End If
        End If
    End Sub

    Private Sub uiDialProp_Click(sender As Object, e As EventArgs) Handles uiDialProp.Click
        ' The dialog is modal and its result is ignored. Any settings it changes are its own
        ' business.
        Using dialPropsDialogBox = New DialingProperties()
            dialPropsDialogBox.initialize()
            dialPropsDialogBox.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. Whichever one fires, the protocol is taken from uiUDP alone and
    ''' saved to the host straight away. Toggling between them can therefore save twice.
    ''' </summary>
    Private Sub uiUDP_CheckedChanged(sender As Object, e As EventArgs) Handles uiTCP.CheckedChanged, uiUDP.CheckedChanged
        If _currentHost IsNot Nothing Then
            ' Only Ethernet hosts carry a protocol. The radios can change while other host types
            ' are current, and the cast would fail for them.
            If _currentHost.HostType = HostType.Ethernet Then
                If uiUDP.Checked = True Then
                    CType(_currentHost, EthernetHost).Protocol = EthernetProtocol.UDP
                    _currentHost.Save()
                Else
                    CType(_currentHost, EthernetHost).Protocol = EthernetProtocol.TCP
                    _currentHost.Save()
                End If
            End If
        End If
    End Sub
#End Region

#Region " Remote Specific Control Methods "

    Private Sub uiRemoteName_SelectedIndexChanged(sender As Object, e As EventArgs) _
     Handles uiRemoteName.SelectedIndexChanged

        ' Loads the phone fields from the remote host whose Description matches the selected name.
        ' If names repeat, the last match fills the fields.
        For Each host As IHost In _hostList
            If host.HostType = HostType.Remote And host.Description = uiRemoteName.SelectedItem.ToString Then
                With CType(host, RemoteHost)
                    uiPhoneNumber.Text = .PhoneNumber
                    uiAreaCode.Text = .AreaCode
                    uiCountryCode.Text = .CountryCode
                End With
            End If
        Next

        SetModbusAdresses()
        CheckToEnableOK()
    End Sub

    Private Sub uiRemoteName_Clicked(sender As Object, e As EventArgs) _
     Handles uiRemoteName.Click

        ' Copies the edited phone fields back into the in-memory host without saving it. SaveHost
        ' does the save later.
        For Each host As IHost In _hostList
            If (host.HostType = HostType.Remote AndAlso host.Description = uiRemoteName.SelectedItem.ToString) Then
                With CType(host, RemoteHost)
                    .PhoneNumber = uiPhoneNumber.Text
                    .AreaCode = uiAreaCode.Text
                    .CountryCode = uiCountryCode.Text
                End With
            End If
        Next
    End Sub

    Private Sub uiRemoteNew_Click(sender As Object, e As EventArgs) Handles uiRemoteNew.Click
        Dim found As Boolean = False
        Dim newName = String.Empty

        ' Stores the current field edits on the previously selected host before the new host takes
        ' over the same text boxes.
        uiRemoteName_Clicked(sender, e)

        Using newHostName = New NewNameDialog()
            newHostName.initialize(MLString.ml_string(49, "New Remote Connection"), MLString.ml_string(50, "Remote Connection Name"))

            If newHostName.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                newName = newHostName.NewName

                ' Remote names must be unique among Remote hosts only. An Ethernet host with the
                ' same name does not count as a clash.
                For Each h As IHost In _hostList
                    If h.HostType = HostType.Remote And h.Description = newName Then
                        found = True
                    End If
                Next

                If found Then
                    CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(51, "Remote name already in use!"), "", _
                     MLString.ml_string(52, "Remote Name Conflict"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
                Else
                    ' The new host starts with whatever phone, area and country codes are typed in
                    ' at this moment.
                    Dim newHost As New RemoteHost()
                    With newHost
                        .AreaCode = uiAreaCode.Text
                        .CountryCode = uiCountryCode.Text
                        .PhoneNumber = uiPhoneNumber.Text : .Description = newName
                        .Save()
                        _hostList.Add(newHost)
                    End With
                    ' Items.Add returns the new item's index. Selecting it fires
                    ' uiRemoteName_SelectedIndexChanged, which reloads the fields and addresses.
                    uiRemoteName.SelectedIndex = uiRemoteName.Items.Add(newHost.Description)
                End If
            End If
        End Using

        SetModbusAdresses()
        CheckToEnableOK()
    End Sub

    Private Sub uiRemoteRemove_Click(sender As Object, e As EventArgs) Handles uiRemoteRemove.Click
        Dim Item As IHost = Nothing

        ' Delete removes the host from storage. Only after that is it taken out of the combo and
        ' the shared host list.
        If uiRemoteName.SelectedItem IsNot Nothing Then
            For Each h As IHost In _hostList
                If h.HostType = HostType.Remote And h.Description = uiRemoteName.SelectedItem.ToString Then
                    Item = CType(h, RemoteHost)
                End If
            Next

            If Item IsNot Nothing Then
                Item.Delete()
                uiRemoteName.Items.Remove(uiRemoteName.SelectedItem)
                _hostList.Remove(Item)
                uiAreaCode.Text = String.Empty
                uiCountryCode.Text = String.Empty
                uiPhoneNumber.Text = String.Empty

                ' Selecting index 0 refills the phone fields from the next remote host. If none is
                ' left, the fields stay blank.
                If uiRemoteName.Items.Count > 0 Then
                    uiRemoteName.SelectedIndex = 0
                End If

            End If
        End If

        SetModbusAdresses()
        CheckToEnableOK()
    End Sub

    ''' <summary>
    ''' Selecting fires before the tab changes, so _currentConnectMethod still names the tab being
    ''' left. Its host is found again and its UI values are saved before the controls switch over.
    ''' </summary>
    Private Sub uiConnectionsTab_Selecting(sender As Object, e As TabControlCancelEventArgs) _
     Handles uiConnectionsTab.Selecting

        SetModbusAdresses()
        SaveHost(_currentHost)
    End Sub

    Private Sub uiRemoteComSet_Click(sender As Object, e As EventArgs) Handles uiRemoteComSet.Click
        ' The dialog is modal and its result is not used here.
        Using remoteCommSettingsDlgBox = New RemoteComSettings()
            remoteCommSettingsDlgBox.ShowDialog(Me)
        End Using
    End Sub

    Private Sub uiPhoneNumber_EditValueChanged(sender As Object, e As EventArgs) Handles uiPhoneNumber.EditValueChanged
        'if number is removed disable the ok button
        CheckToEnableOK()
    End Sub

    ''' <summary>
    ''' Every keystroke updates the host's last selected entry, including free-typed numbers. A
    ''' typed address is therefore remembered when the host has no address list.
    ''' </summary>
    Private Sub uiAddress_TextChanged(sender As Object, e As EventArgs) Handles uiAddress.TextChanged
        If _currentHost IsNot Nothing Then
            _currentHost.LastSelectedModbusEntry = uiAddress.Text
        End If

        CheckToEnableOK()
    End Sub

#End Region

#Region " Misc Methods and functions "


    ''' <summary>
    ''' Sends the deivce into boot mode
    ''' </summary>
    Private Sub StayInBoot()
        ' Saves the host and builds parameters with address validation suppressed. The StayInBoot
        ' dialog then gets the current method, host and any address already set.
        If _currentHost IsNot Nothing Then
            SaveHost(_currentHost)

            'Need to create _connectionParms so that we can use StayInBoot
            If (InitializeConnectionParams(True)) Then
                Using stayBootDialogBox = New StayInBoot()
                    stayBootDialogBox.Initialize(_connectionParms)
                    stayBootDialogBox.ShowDialog(Me)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' A different USB device brings its own Modbus addresses, so the list is rebuilt.
    ''' </summary>
    Private Sub uiUsbConnections_UsbDeviceSelected(sender As Object, device As USBHost) Handles uiUsbConnections.UsbDeviceSelected
        SetModbusAdresses()
    End Sub

#End Region

    Private Sub uiMoreEtherenetHosts_Click(sender As Object, e As EventArgs) Handles uiMoreEtherenetHosts.Click
        ' The point is relative to the button, so the menu opens at its lower-right corner.
        uiEditHostsMenu.Show(uiMoreEtherenetHosts, New Point(uiMoreEtherenetHosts.Width, uiMoreEtherenetHosts.Height))
    End Sub

    Private Sub uiMnuEditEthernetHost_Click(sender As Object, e As EventArgs) Handles uiMnuEditEthernetHost.Click

        ' Finds the Ethernet host by its combo text. The IP dialog starts with that host's current
        ' name and address.
        For Each host As IHost In _hostList
            If host.HostType = HostType.Ethernet Then
                If host.Description = uiEthernetHostName.SelectedItem.ToString Then
                    Dim newHost As EthernetHost = CType(host, EthernetHost)

                    Using dialog = New IPAddressView(host.Description, newHost.IPAddressText)
                        dialog.ShowDialog(Me)
                        If dialog.DialogResult = DialogResult.OK Then
                            newHost.Description = dialog.HostName
                            newHost.IPAddressText = dialog.IPAddressText

                            ' A failed save is only logged. The in-memory host and the combo still
                            ' show the new values.
                            If host.Save() = False Then
                                EventUtils.AddEventToEventLog(MLString.ml_string(53, "Unable to save ethernet address."))
                            End If

                            'Rename item in combobox
                            Dim Index As Integer = uiEthernetHostName.ComboBox.SelectedIndex()
                            ' Replaces the combo text at the same index so the position is kept.
                            ' Hosts are listed by Description, so the name must follow the edit.
                            uiEthernetHostName.ComboBox.Items(Index) = dialog.HostName
                        End If
                    End Using

                End If
            End If
        Next
    End Sub

    Private Sub uiMnuAddEtherentHost_Click(sender As Object, e As EventArgs) _
     Handles uiMnuAddEtherentHost.Click

        Using dialog = New IPAddressView()
            Dim found As Boolean = False
            ' The new host's protocol comes from whichever radio is checked now.
            Dim protocol As EthernetProtocol = EthernetProtocol.TCP

            If uiUDP.Checked Then
                protocol = EthernetProtocol.UDP
            End If

            dialog.ShowDialog(Me)

            If dialog.DialogResult = DialogResult.OK Then

                Dim IpName As String = dialog.HostName

                ' Names must be unique among Ethernet hosts. A clash shows a message and adds
                ' nothing.
                For Each i As IHost In _hostList
                    If i.HostType = HostType.Ethernet And i.Description = IpName Then
                        found = True
                    End If
                Next

                If found = True Then
                    CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(54, "Host name already in use!"), "",
                     MLString.ml_string(55, "Host Name Conflict"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)

                    Exit Sub
                End If

                Dim newHost As New EthernetHost With {
                    .Description = dialog.HostName,
                    .IPAddressText = dialog.IPAddressText,
                    .NumberModBusAddress = 0,
                    .Protocol = protocol
                }

                If newHost.Save Then
                    _hostList.Add(newHost)
                    ' InitializeEthernet lists Ethernet hosts in list order, and the new host was
                    ' appended last. With three hosts at indices 0 to 2 the count is 3, which is
                    ' the new host's index.
                    _selectedEthernetHost = uiEthernetHostName.Items.Count
                    InitializeEthernet()
                Else
                    EventUtils.AddEventToEventLog(MLString.ml_string(53, "Unable to save ethernet address."))
                End If
            End If
        End Using
    End Sub

    Private Sub uiMnuDeleteEthernetHost_Click(sender As Object, e As EventArgs) _
     Handles uiMnuDeleteEthernetHost.Click

        For Each i As IHost In _hostList
            If i.HostType = HostType.Ethernet Then
                If i.Description = uiEthernetHostName.SelectedItem.ToString Then
                    'Ask for confirmation before deleting anything.
                    Dim delMsg As String = String.Format(My.Resources.REMOVE_IPADDRESS_PROMPT, i.Description)
                    Dim result As DialogResult = CustomMessageBoxController.ShowMessage(Me, delMsg, "", _
                     "BESTCOMS™Pro Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True)
                    If result = Windows.Forms.DialogResult.Yes Then
                        ' The item is removed from the list being enumerated. Exit Sub right
                        ' afterwards stops the For Each before the enumerator advances again.
                        _hostList.Remove(i)

                        _selectedEthernetHost = 0

                        ' Host, address text and address list are cleared only when the stored
                        ' copy was actually deleted.
                        If i.Delete() Then
                            _currentHost = Nothing
                            uiAddress.Text = String.Empty
                            uiAddress.Items.Clear()
                            CheckToEnableOK()
                        Else
                            EventUtils.AddEventToEventLog(MLString.ml_string(56, "Unable to remove ethernet address."))
                        End If

                        ' Rebuilds the combo from the shortened list and selects the first host,
                        ' since _selectedEthernetHost was reset to 0.
                        InitializeEthernet()
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Next
    End Sub

#Region "Com Port drop down fresh"

    Private Sub uiComPort_Refresh(sender As System.Object, e As System.EventArgs)

        ' Remembers the selected port name, because Clear loses the selection.
        Dim sPort As String = If(uiComPort.SelectedItem IsNot Nothing, uiComPort.SelectedItem.ToString, String.Empty)

        uiComPort.Items.Clear()

        Dim ports() As String = IO.Ports.SerialPort.GetPortNames()

        For Each s In ports
            uiComPort.Items.Add(s)
        Next

        ' Selects the port again by name, or falls back to index 0. If the list is now COM1 and
        ' COM3 and COM3 was selected, index 1 is chosen. If COM3 has gone, index 0 is chosen.
        If uiComPort.Items.Count > 0 Then
            Dim spotIndex As Integer = 0

            For i As Integer = 0 To uiComPort.Items.Count - 1
                If uiComPort.Items.Item(i).ToString = sPort Then
                    spotIndex = i
                End If
            Next
            uiComPort.SelectedIndex = spotIndex
        End If

    End Sub

#End Region

    Private Sub ConnectDialog_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Only the cached references are dropped here. The connection is also disposed, because it
        ' may hold an open port or socket.
        If _connectionParms IsNot Nothing Then
            _connectionParms = Nothing
        End If
        If _connection IsNot Nothing Then
            _connection.Dispose()
            _connection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, including Cancel and the window's close box, so the host and last-used
    ''' settings are saved even when the dialog is not accepted.
    ''' </summary>
    Private Sub ConnectDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _currentHost IsNot Nothing Then
            SaveHost(_currentHost)
            SaveLastConnectionSettings()
        End If
    End Sub

    ''' <summary>
    ''' Discovery runs here whether or not the tab-change handler already ran it. This covers a USB
    ''' tab that was already selected, where SelectedIndexChanged never fired.
    ''' </summary>
    Private Sub ConnectDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        'Come here when connect dialog is showing, that way - user preference is retreived
        If _currentConnectMethod = ConnectionMethod.USB Then
            uiUsbConnections.Discover()
            _usbDevicesDiscovered = True
        End If

        'This setting must be changed here otherwise community drop down gets messed up
        uiUseFileDefs.Checked = UserSettings.Get().Core.LoadBlockDefinitionsFromConfigFile
    End Sub

    ''' <summary>
    ''' OK needs a usable address and, for Remote hosts, a numeric phone number. Search depends only
    ''' on the phone check. With no current host, OK is disabled and Search stays enabled.
    ''' </summary>
    Private Sub CheckToEnableOK()
        Dim foundModbusAddress As Boolean = False
        Dim foundPhoneNumber As Boolean = True 'Assume that the phone number is good so originally validates

        If _currentHost IsNot Nothing Then
            'we need a phone number if it's a remote hosts
            If _currentHost.HostType = HostType.Remote And Not IsNumeric(uiPhoneNumber.Text) Then
                foundPhoneNumber = False
            End If

            ' Any numeric text counts as an address here, for example "247". Range checks to 1
            ' through 255 happen later in InitializeConnectionParams.
            If IsNumeric(uiAddress.Text) Then
                foundModbusAddress = True
            Else
                Dim itemIndex As Integer = -1
                For i As Integer = 0 To uiAddress.Items.Count - 1
                    If CType(uiAddress.Items(i), ModBusAddressEntry).ToString = uiAddress.Text Then
                        itemIndex = i
                    End If
                Next
                If itemIndex >= 0 Then
                    ' Text that matches an entry selects that entry and records it as the host's
                    ' last choice, which is a side effect of this check.
                    uiAddress.SelectedIndex = itemIndex
                    _currentHost.LastSelectedModbusEntry = uiAddress.Text
                    foundModbusAddress = True
                End If
            End If
        End If

        uiOK.Enabled = foundModbusAddress And foundPhoneNumber
        uiSearchAddress.Enabled = foundPhoneNumber
    End Sub

    Private Sub SaveLastConnectionSettings()
        ' Saves the current host and then records the method and the selected Ethernet and remote
        ' names. LoadSavedValues restores them the next time the dialog opens.
        SaveHost(_currentHost)

        Using app As New AppDatabase()
            app.UpdateOrInsertAppSetting(AppSettingsEnum.LastConnectionMethod, CInt(_currentConnectMethod).ToString)

            If uiEthernetHostName.SelectedItem IsNot Nothing Then
                app.UpdateOrInsertAppSetting(AppSettingsEnum.LastEthernetHostName, uiEthernetHostName.SelectedItem.ToString)
            End If

            If uiRemoteName.SelectedItem IsNot Nothing Then
                app.UpdateOrInsertAppSetting(AppSettingsEnum.LastRemoteHostName, uiRemoteName.SelectedItem.ToString)
            End If
        End Using
    End Sub

    Private Sub SetModbusAdresses()
        ' Clears OK and _currentHost before branching. Each branch has to set both again, and a
        ' branch that finds no host leaves OK disabled.
        uiOK.Enabled = False
        _currentHost = Nothing
        ' Visible is reset on every call, so only the USB branch ends with Search hidden.
        uiSearchAddress.Visible = True  'it's always True except when we have USB usb

        Select Case _currentConnectMethod
            Case ConnectionMethod.None
                uiAddress.Items.Clear()
            Case ConnectionMethod.OpenFile
                uiAddress.Items.Clear()
            Case ConnectionMethod.Ethernet
                SetEthernetModbusAddresses()
            Case ConnectionMethod.Serial
                SetSerialModbusAddresses()
            Case ConnectionMethod.Remote
                SetRemoteModbusAddresses()
            Case ConnectionMethod.USB

                SetUSBModbusAddresses()
                'We always set Address to 255 so we know that the device will always have the SearcDlg disabled from the UI.
                uiSearchAddress.Visible = False

            ' ConnectionMethod values are combined as flags. These combined values fall through
            ' without building a list, which leaves the host Nothing.
            Case ConnectionMethod.OpenFile Or ConnectionMethod.Ethernet
                'Should never come here
            Case ConnectionMethod.OpenFile Or ConnectionMethod.Serial
                'Should never come here
            Case ConnectionMethod.Ethernet Or ConnectionMethod.Serial
                'Should never come here
            Case ConnectionMethod.OpenFile Or ConnectionMethod.Ethernet Or ConnectionMethod.Serial
                'Should never come here
        End Select
    End Sub

    Private Sub SetEthernetModbusAddresses()
        If _hostList IsNot Nothing Then
            ' The text is cleared while _currentHost is still Nothing. That way the TextChanged
            ' handler cannot overwrite the host's stored last entry.
            uiAddress.Items.Clear()
            uiAddress.Text = String.Empty

            For Each h As IHost In _hostList
                If (h.HostType = HostType.Ethernet) Then
                    If h.Description = uiEthernetHostName.SelectedItem.ToString Then
                        ' The host is assigned before the radios change. The CheckedChanged
                        ' handler then writes the same protocol back to this host and saves it.
                        _currentHost = h
                        If CType(h, EthernetHost).Protocol = EthernetProtocol.UDP Then
                            uiUDP.Checked = True
                            uiTCP.Checked = False
                        Else
                            uiUDP.Checked = False
                            uiTCP.Checked = True
                        End If

                        Dim ItemIndex As Integer = 0
                        Dim SelectedItemIndex As Integer = 0

                        ' Finds the index of the entry whose text equals the stored last choice,
                        ' or uses 0 if none does. For entries A, B, C with B stored, index 1 is
                        ' chosen.
                        For Each m As ModBusAddressEntry In _currentHost.ModBusList
                            uiAddress.Items.Add(m)
                            If m.ToString = h.LastSelectedModbusEntry Then
                                SelectedItemIndex = ItemIndex
                            End If
                            ItemIndex += 1
                        Next

                        ' Any non-empty list takes this branch, because the index is 0 or the
                        ' index of an entry just added. Selecting it fires
                        ' uiAddress_SelectedIndexChanged.
                        If uiAddress.Items.Count > SelectedItemIndex Then
                            uiAddress.SelectedIndex = SelectedItemIndex
                            uiOK.Enabled = True
                        ElseIf uiAddress.Items.Count > 0 Then
                            uiAddress.SelectedIndex = SelectedItemIndex
                            uiOK.Enabled = True
                        Else
                            ' A host without a list falls back to a stored numeric entry shown as
                            ' free text. Otherwise the box stays empty and OK stays off.
                            If IsNumeric(h.LastSelectedModbusEntry) Then
                                uiAddress.Text = h.LastSelectedModbusEntry
                                uiOK.Enabled = True
                            End If
                        End If

                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub SetSerialModbusAddresses()
        If _hostList IsNot Nothing Then
            uiAddress.Items.Clear()
            uiAddress.Text = String.Empty

            ' Every Serial host is visited without stopping, so _currentHost ends up as the last
            ' Serial host in the list.
            For Each h As IHost In _hostList
                If (h.HostType = HostType.Serial) Then
                    _currentHost = h
                    Dim ItemIndex As Integer = 0
                    Dim SelectedItemIndex As Integer = 0

                    For Each m As ModBusAddressEntry In _currentHost.ModBusList
                        uiAddress.Items.Add(m)
                        If m.ToString = h.LastSelectedModbusEntry Then
                            SelectedItemIndex = ItemIndex
                        End If
                        ItemIndex += 1
                    Next

                    If uiAddress.Items.Count > SelectedItemIndex Then
                        uiAddress.SelectedIndex = SelectedItemIndex
                        uiOK.Enabled = True
                    ElseIf uiAddress.Items.Count > 0 Then
                        uiAddress.SelectedIndex = SelectedItemIndex
                        uiOK.Enabled = True
                    Else
                        If IsNumeric(h.LastSelectedModbusEntry) Then
                            uiAddress.Text = h.LastSelectedModbusEntry
                            uiOK.Enabled = True
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub SetUSBModbusAddresses()
        If _hostList IsNot Nothing Then
            uiAddress.Items.Clear()
            uiAddress.Text = String.Empty

            If (uiUsbConnections.SelectedDevice IsNot Nothing) Then
                ' The USB host is matched to the selected device by HostGuid, not by name. With no
                ' match, _currentHost stays Nothing and OK stays disabled.
                _currentHost = (From host As IHost In Me._hostList
                     Where host.HostType = HostType.USB AndAlso DirectCast(host, USBHost).HostGuid = uiUsbConnections.SelectedDevice.HostGuid
                     Select host).FirstOrDefault()

                If _currentHost IsNot Nothing Then
                    If (Not String.IsNullOrWhiteSpace(uiUsbConnections.SelectedDevice.ModBusAddresses)) Then
                        ' The device reports its addresses as comma-separated text. For example,
                        ' "1,247" gives two entries, 1 and 247, both described by the device's
                        ' module type.
                        For Each address In uiUsbConnections.SelectedDevice.ModBusAddresses.Split(","c)
                            uiAddress.Items.Add(New ModBusAddressEntry() With {
                                .Address = CInt(address),
                                .Description = uiUsbConnections.SelectedDevice.ModuleType,
                                .SelectedAsAlternatePath = False
                            })
                        Next
                    End If

                    If uiAddress.Items.Count > 0 Then
                        uiAddress.SelectedIndex = 0
                        uiOK.Enabled = True
                    Else
                        ' A device that reports no addresses still gets an address, 255, so OK can
                        ' be enabled.
                        uiAddress.Text = 255.ToString()
                        uiOK.Enabled = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub SetRemoteModbusAddresses()
        If _hostList IsNot Nothing Then
            'Does not matching where we are coming from.
            'Therefore - Reset references.
            _currentHost = Nothing

            uiAddress.Items.Clear()
            uiAddress.Text = String.Empty

            For Each h As IHost In _hostList
                If (h.HostType = HostType.Remote) Then
                    ' The host is matched by Description against the selected remote name. The
                    ' address list is then built the same way as for Ethernet hosts.
                    If h.Description = uiRemoteName.SelectedItem.ToString Then
                        _currentHost = h
                        Dim ItemIndex As Integer = 0
                        Dim SelectedItemIndex As Integer = 0

                        For Each m As ModBusAddressEntry In _currentHost.ModBusList
                            uiAddress.Items.Add(m)
                            If m.ToString = h.LastSelectedModbusEntry Then
                                SelectedItemIndex = ItemIndex
                            End If
                            ItemIndex += 1
                        Next

                        If uiAddress.Items.Count > SelectedItemIndex Then
                            uiAddress.SelectedIndex = SelectedItemIndex
                            uiOK.Enabled = True
                        ElseIf uiAddress.Items.Count > 0 Then
                            uiAddress.SelectedIndex = SelectedItemIndex
                            uiOK.Enabled = True
                        Else
                            If IsNumeric(h.LastSelectedModbusEntry) Then
                                uiAddress.Text = h.LastSelectedModbusEntry
                                uiOK.Enabled = True
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub InitializeEthernet()
        uiEthernetHostName.Items.Clear()

        ' Host names are added in host-list order. That order is what _selectedEthernetHost
        ' indexes into.
        For Each h As IHost In _hostList
            If h.HostType = HostType.Ethernet Then
                uiEthernetHostName.Items.Add(h.Description)
            End If
        Next

        ' Selects only an index that exists. For example, with 2 hosts, index 2 fails 2 >= 3 and
        ' nothing is selected. Setting the index fires uiEthernetHostName_SelectedIndexChanged.
        If uiEthernetHostName.Items.Count >= _selectedEthernetHost + 1 Then
            uiEthernetHostName.SelectedIndex = _selectedEthernetHost
        End If

        ' The port is a shared application setting, not a per-host one. 502 is the standard Modbus
        ' TCP port and is used when none is saved.
        uiPort.Text = AppDatabase.ReadSettingShared(AppSettingsEnum.Port, 502.ToString)
    End Sub

    Private Sub InitializeSerial()
        Dim p As SerialHost = Nothing

        ' The last Serial host in the list supplies the defaults for every serial setting. With
        ' none, each combo falls back to its first item.
        For Each s As IHost In _hostList
            If s.HostType = HostType.Serial Then
                p = CType(s, SerialHost)
            End If
        Next

        ' Sorted is set before items are added, so ports are listed alphabetically and spotIndex
        ' refers to the sorted positions.
        uiComPort.ComboBox.Sorted = True

        For Each s As String In My.Computer.Ports.SerialPortNames
            uiComPort.Items.Add(s)
        Next

        If uiComPort.Items.Count > 0 Then
            Dim spotIndex As Integer = 0

            If p IsNot Nothing Then
                For i As Integer = 0 To uiComPort.Items.Count - 1
                    If uiComPort.Items.Item(i).ToString = p.ComPort Then
                        spotIndex = i
                    End If
                Next
            End If

            uiComPort.SelectedIndex = spotIndex
        End If

        ' A fixed set of baud rates. A host rate not in this set selects 9600 at index 0.
        uiBaudRate.Items.Add(9600)
        uiBaudRate.Items.Add(19200)
        uiBaudRate.Items.Add(38400)
        uiBaudRate.Items.Add(57600)
        uiBaudRate.Items.Add(115200)

        If uiBaudRate.Items.Count > 0 Then
            Dim spotIndex As Integer = 0
            If p IsNot Nothing Then
                For i As Integer = 0 To uiBaudRate.Items.Count - 1
                    ' Items are Integers, so both sides are compared as text. A host rate of 19200
                    ' matches "19200" at index 1.
                    If uiBaudRate.Items.Item(i).ToString = p.BaudRate.ToString Then
                        spotIndex = i
                    End If
                Next
            End If
            uiBaudRate.SelectedIndex = spotIndex
        End If

        uiDataBits.Items.Add(7)
        uiDataBits.Items.Add(8)

        If uiDataBits.Items.Count > 0 Then
            Dim spotIndex As Integer = 0
            If p IsNot Nothing Then
                For i As Integer = 0 To uiDataBits.Items.Count - 1
                    If uiDataBits.Items.Item(i).ToString = p.DataBits.ToString Then
                        spotIndex = i
                    End If
                Next
            End If
            uiDataBits.SelectedIndex = spotIndex
        End If

        ' Parity and StopBits items are the enum member names. They are compared with the host's
        ' value as text and parsed back with Enum.Parse later.
        For Each s As String In System.Enum.GetNames(GetType(Parity))
            uiParity.Items.Add(s)
        Next

        If uiParity.Items.Count > 0 Then
            If uiParity.Items.Count > 0 Then
                Dim spotIndex As Integer = 0
                If p IsNot Nothing Then
                    For i As Integer = 0 To uiParity.Items.Count - 1
                        If uiParity.Items.Item(i).ToString = p.Parity.ToString Then
                            spotIndex = i
                        End If
                    Next
                End If
                uiParity.SelectedIndex = spotIndex
            End If
        End If

        For Each s As String In System.Enum.GetNames(GetType(StopBits))
            uiStopBits.Items.Add(s)
        Next

        If uiStopBits.Items.Count > 0 Then
            If uiStopBits.Items.Count > 0 Then
                Dim spotIndex As Integer = 0
                If p IsNot Nothing Then
                    For i As Integer = 0 To uiStopBits.Items.Count - 1
                        If uiStopBits.Items.Item(i).ToString = p.StopBits.ToString Then
                            spotIndex = i
                        End If
                    Next
                End If
                uiStopBits.SelectedIndex = spotIndex
            End If
        End If

    End Sub

    Private Sub InitializeRemote()
        uiRemoteName.Items.Clear()

        For Each h As IHost In _hostList
            If h.HostType = HostType.Remote Then
                uiRemoteName.Items.Add(h.Description)
            End If
        Next

        ' Selecting the first remote host fires uiRemoteName_SelectedIndexChanged, which fills the
        ' phone fields and rebuilds the addresses.
        If uiRemoteName.Items.Count > 0 Then
            uiRemoteName.SelectedIndex = 0
        End If
    End Sub

    Private Sub InitializeUSB()
        ' The USB control gets the shared host list. SetUSBModbusAddresses later finds hosts in
        ' that list by HostGuid.
        uiUsbConnections.Initialize(Me._hostList)
    End Sub

    ''' <summary>
    ''' Creates the cached parameters object if needed and fills it from the active tab. It returns
    ''' False only when address validation is on and no valid address is found. With validation
    ''' suppressed, an invalid address keeps whatever ModBusAddress the object already holds.
    ''' </summary>
    Private Function InitializeConnectionParams(Optional ByVal suppressAddressValidation As Boolean = False) As Boolean
        If _connectionParms Is Nothing Then
            _connectionParms = New ConnectionParameters()
        End If

        If uiConnectionsTab.SelectedTab.Tag IsNot Nothing Then
            _connectionParms.ConnectionMethod = CInt(uiConnectionsTab.SelectedTab.Tag)
        End If

        ' An entry picked from the list is used first, and its ToString becomes the module
        ' description.
        Dim se As ModBusAddressEntry = TryCast(uiAddress.SelectedItem, ModBusAddressEntry)

        If se IsNot Nothing Then
            _connectionParms.ModBusAddress = se.Address
            _connectionParms.ModBusModuleDescription = se.ToString
        ElseIf IsNumeric(uiAddress.Text) AndAlso Math.Abs(CDbl(uiAddress.Text)) < 256 AndAlso (CInt(uiAddress.Text) > 0 And CInt(uiAddress.Text) <= 255) Then
            _connectionParms.ModBusAddress = CInt(uiAddress.Text)
            _connectionParms.ModBusModuleDescription = uiAddress.Text
        ElseIf Not suppressAddressValidation Then
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(57, "Please enter a valid address between 1 and 255."),
             "", MLString.ml_string(58, "Invalid Address"), MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)

            Return False
        End If

        _connectionParms.ConnectionCommand = ConnectionCommand.Connect

        Select Case _connectionParms.ConnectionMethod
            Case ConnectionMethod.Ethernet
                For Each s As IHost In _hostList
                    ' Matching is by Description, and TryCast skips any non-Ethernet host that
                    ' shares the name. Valid is set only when an Ethernet host matches.
                    If s.Description = uiEthernetHostName.SelectedItem.ToString Then
                        Dim p As EthernetHost = TryCast(s, EthernetHost)
                        If p Is Nothing Then Continue For
                        p.Port = Convert.ToInt32(uiPort.EditValue)
                        _connectionParms.EthernetConnection.Host = p.IPAddressText
                        _connectionParms.EthernetConnection.IPAddress = p.IPAddressText
                        _connectionParms.EthernetConnection.HostName = s.Description
                        _connectionParms.Valid = True
                        Exit For
                    End If
                Next

                ' The port is applied even when no host matched, and it is saved as the shared
                ' port that InitializeEthernet loads next time.
                _connectionParms.EthernetConnection.Port = Convert.ToInt32(uiPort.EditValue)
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.Port, uiPort.Text)

                If uiTCP.Checked Then
                    _connectionParms.EthernetConnection.EthernetProtocol = EthernetProtocol.TCP
                Else
                    _connectionParms.EthernetConnection.EthernetProtocol = EthernetProtocol.UDP
                End If

            Case ConnectionMethod.Serial
                _connectionParms.SerialConnection.ComPort = If(uiComPort.SelectedItem IsNot Nothing, uiComPort.SelectedItem.ToString, String.Empty)
                ' Settings come straight from the selected combo items. They rely on
                ' InitializeSerial having selected an item in each combo.
                _connectionParms.SerialConnection.BaudRate = Convert.ToInt32(uiBaudRate.SelectedItem.ToString)
                _connectionParms.SerialConnection.DataBits = Convert.ToInt32(uiDataBits.SelectedItem.ToString)
                _connectionParms.SerialConnection.Parity = CType(System.Enum.Parse(GetType(Parity), uiParity.SelectedItem.ToString), Parity)
                _connectionParms.SerialConnection.StopBits = CType(System.Enum.Parse(GetType(StopBits), uiStopBits.SelectedItem.ToString), StopBits)
                _connectionParms.Valid = True
            Case ConnectionMethod.Remote
                _connectionParms.Valid = True
            Case ConnectionMethod.USB
                _connectionParms.Valid = True
        End Select

        _connectionParms.ModbusRetries = UserSettings.Get().Core.Communications.CommunicationRetries

        Dim timeout As Double
        ' Timeout is stored in seconds as text. "2.5" gives 2.5 s, and a missing or unparsable
        ' value gives 5 s.
        If Not Double.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.CommReadTimeout, "5"), timeout) Then
            timeout = 5
        End If
        _connectionParms.ReceiveTimeout = TimeSpan.FromSeconds(timeout)

        _connectionParms.IsBridgeConnect = False
        ' The host chosen for the active tab goes along with the parameters. It is Nothing when no
        ' host matched.
        _connectionParms.ConnectionHost = _currentHost
        _connectionParms.ViewMemoryOnly = uiMemoryOnly.Checked

        Return True
    End Function

    ''' <summary>
    ''' Copies UI values into the host according to its type and then saves it. Nothing is done when
    ''' the host is Nothing.
    ''' </summary>
    Private Sub SaveHost(host As IHost)
        If host IsNot Nothing Then
            Select Case host.HostType
                Case HostType.Remote
                    With CType(host, RemoteHost)
                        .PhoneNumber = uiPhoneNumber.Text
                        .AreaCode = uiAreaCode.Text
                        .CountryCode = uiCountryCode.Text
                    End With
                Case HostType.Serial
                    With CType(host, SerialHost)
                        ' The COM port is copied only when one is selected, so an empty port list
                        ' keeps the host's previous port.
                        If uiComPort.SelectedIndex >= 0 Then
                            .ComPort = uiComPort.SelectedItem.ToString
                        End If
                        .Parity = CType(System.Enum.Parse(GetType(Parity), uiParity.SelectedItem.ToString), Parity)
                        .StopBits = CType(System.Enum.Parse(GetType(StopBits), uiStopBits.SelectedItem.ToString), StopBits)
                        .DataBits = CInt(uiDataBits.SelectedItem.ToString)
                        .BaudRate = CInt(uiBaudRate.SelectedItem.ToString)
                    End With
                ' Ethernet fields are saved elsewhere, by the protocol radio handler and the edit
                ' dialog, so only Save runs here.
                Case HostType.Ethernet
                    'Do Nothing
            End Select

            host.Save()
        End If
    End Sub

    Private Sub LoadSavedValues()
        Using db As New AppDatabase()
            Try
                ' A saved name is restored only if it is still in the combo. Names of deleted
                ' hosts are ignored.
                If uiEthernetHostName.Items.Contains(db.ReadSetting(AppSettingsEnum.LastEthernetHostName)) Then
                    uiEthernetHostName.SelectedItem = db.ReadSetting(AppSettingsEnum.LastEthernetHostName)
                End If
                If uiRemoteName.Items.Contains(db.ReadSetting(AppSettingsEnum.LastRemoteHostName)) Then
                    uiRemoteName.SelectedItem = db.ReadSetting(AppSettingsEnum.LastRemoteHostName)
                End If

                ' Reads the last method with a default of 1. ShowDialog then turns OpenFile or
                ' None into Ethernet.
                _currentConnectMethod = db.ReadSetting(AppSettingsEnum.LastConnectionMethod, 1)
            Catch ex As Exception
                ' Any settings failure is logged and the defaults from initialization are kept, so
                ' the dialog still opens.
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End Using
    End Sub

    Private Sub ParseConnList(connList As ConnectionMethod)
        ' connList is a flag set, and each method whose bit is missing loses its tab. For example,
        ' Ethernet Or Serial removes the Remote and USB tabs.
        If (connList And ConnectionMethod.Ethernet) <> ConnectionMethod.Ethernet Then
            uiConnectionsTab.TabPages.Remove(uiEthernetTab)
        End If

        If (connList And ConnectionMethod.Remote) <> ConnectionMethod.Remote Then
            uiConnectionsTab.TabPages.Remove(uiRemoteTab)
        End If

        If (connList And ConnectionMethod.Serial) <> ConnectionMethod.Serial Then
            uiConnectionsTab.TabPages.Remove(uiComTab)
        End If

        If (connList And ConnectionMethod.USB) <> ConnectionMethod.USB Then
            uiConnectionsTab.TabPages.Remove(uiUSBTab)
        End If
    End Sub

End Class
