Imports System.ComponentModel
Imports System.IO.Ports
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Public Class UsbConnectionControl
    ''' <summary>Used to provide a list of USBHosts.</summary>
    Private Structure UsbDeviceInfo
        ''' <summary>
        ''' These property names are bound through the FieldName of the tree columns, so renaming
        ''' one empties its column.
        ''' </summary>
        Public Property HostGuid As String
        Public Property DeviceGuid As String
        Public Property ModuleType As String
        Public Property Name As String
        Public Property SerialNumber As String
        Public Property ModBusAddrs As String
    End Structure

    ''' <summary>
    ''' This is the tree's DataSource. It is cleared and refilled in place, so the tree shows
    ''' changes only after RefreshDataSource.
    ''' </summary>
    Private _deviceList As New List(Of UsbDeviceInfo)      'List of USB devices found in the module
    Private _hostList As IList(Of IHost)    'List of host objects
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.UsbConnectionControl")    'Trace logger

    ''' <summary>
    ''' Initializes a new UsbConnectionControl
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        uiDeviceList.DataSource = _deviceList
    End Sub

    ''' <summary>
    ''' Initializes the list of hosts.  This sub should be called after an instance of UsbConnectionControl has been
    ''' created.
    ''' </summary>
    ''' <param name="hostList">List of hosts</param>
    Public Sub Initialize(ByVal hostList As IList(Of IHost))
        ' Initialize must run before Discover or SelectedDevice, which both read _hostList.
        _hostList = hostList
        UpdateDeviceList()
        uiDeviceList.RefreshDataSource()

        If (uiDeviceList.Nodes.Count > 0) Then
            ' Focusing the first row makes it the default SelectedDevice.
            uiDeviceList.SetFocusedNode(uiDeviceList.Nodes.FirstNode) 'Select the node
        End If
    End Sub

    ''' <summary>A convenience method to get the selected USBHost.</summary>
    ''' <remarks>May return Nothing (Nil, null)</remarks>
    Friend ReadOnly Property SelectedDevice As USBHost
        Get
            Dim selectedGuid As String
            If uiDeviceList.FocusedNode Is Nothing Then
                Return Nothing
            End If
            selectedGuid = uiDeviceList.FocusedNode.GetValue(uiDeviceList.Columns("HostGuid")).ToString

            ' Returns Nothing when no USB host in _hostList still carries the focused row's guid.
            Return _hostList.Where(Function(host) host.HostType = HostType.USB AndAlso DirectCast(host, USBHost).HostGuid = selectedGuid) _
                .Select(Function(host) host).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Searches for connected USB devices.
    ''' This sub automatically handles the modal and non-modal situations itself.
    ''' </summary>
    Public Sub Discover()
        Using log.VerboseCall()
            'is this control on a visible form?
            If (Not ParentForm.Visible) Then  'This function is being called form a modal dialog box, so it's safe to do UI thread stuff
                PerformDiscoveryOperation()                                 'Do the discovery inline, not in a separate thread
            Else                                                                                        'Parent form is visible, so we aren't in a modal dialogbox.
                'The main window is displayed and active, so we're free to create modal dialogs
                Using waitFrm = New Basler.BESTCOMSPro.Utilities.WaitView(ParentForm)
                    Dim title As String = ml_string(177, "Searching for USB devices")
                    waitFrm.InitializeStatus(title, title, "*EMPTY*", False, 100, 1, True, _
                                                        New WaitView.WaitViewDelegate(AddressOf PerformDiscovery), Nothing)
                    ' ShowDialog returns only after PerformDiscovery invokes closeDelegate, so the
                    ' refresh below sees the finished list.
                    waitFrm.ShowDialog(ParentForm)
                End Using
            End If
            uiDeviceList.RefreshDataSource()
            If (uiDeviceList.Nodes.Count > 0) Then
                uiDeviceList.SetFocusedNode(uiDeviceList.Nodes.FirstNode) 'Select the node
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Searches for connected USB devices.
    ''' </summary>
    Private Sub uiDiscover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiDiscover.Click
        Discover()
    End Sub

    Private Sub PerformDiscovery(ByVal closeDelegate As WaitView.CloseFormDelegate, ByVal view As IStatusView, ByVal state As Object)
        ' Invoking closeDelegate is what ends ShowDialog in Discover.
        PerformDiscoveryOperation()
        'Close the modal-less view.
        closeDelegate.Invoke()
    End Sub

    ''' <summary>
    ''' Performs the discovery operation
    ''' </summary>
    Private Sub PerformDiscoveryOperation()
        Using log.VerboseCall()
            _deviceList.Clear()
            'Get the bitstreams
            USBHost.GetConnectedDevices(_hostList)

            ' The rows are rebuilt from _hostList after GetConnectedDevices has been given it.
            UpdateDeviceList()
        End Using
    End Sub

    ''' <summary>
    ''' Creates the list of devices.  The host list is interrogated for USB hosts and this control's
    ''' UsbDeviceInfo list is updated.
    ''' </summary>
    Private Sub UpdateDeviceList()
        _deviceList.Clear()

        ' Only USB hosts with Valid set become rows. And does not short-circuit, so Valid is read
        ' on every host.
        _deviceList.AddRange(_hostList.Where(Function(host) host.HostType = HostType.USB And host.Valid) _
                                                                   .Select(Function(host) New UsbDeviceInfo With _
                                                                          {.HostGuid = DirectCast(host, USBHost).HostGuid, _
                                                                           .DeviceGuid = DirectCast(host, USBHost).DeviceGuid, _
                                                                           .ModuleType = DirectCast(host, USBHost).ModuleType, _
                                                                           .Name = DirectCast(host, USBHost).Name, _
                                                                           .SerialNumber = DirectCast(host, USBHost).SerialNumber, _
                                                                           .ModBusAddrs = DirectCast(host, USBHost).ModBusAddresses}))
    End Sub

    ''' <summary>Event fired whenever the selected USB device changes.</summary>
    Friend Event UsbDeviceSelected(ByVal sender As Object, ByVal device As USBHost)
    Private Sub uiDeviceList_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles uiDeviceList.FocusedNodeChanged
        ' When the list empties, no event is raised, so listeners keep the last device they were
        ' given.
        If (e.Node IsNot Nothing) Then
            RaiseEvent UsbDeviceSelected(Me, SelectedDevice)
        End If
    End Sub
End Class
