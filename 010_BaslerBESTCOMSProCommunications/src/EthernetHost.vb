' Keeps the settings of one Ethernet host (IP text, protocol, port, description and last Modbus
' entry), opens a Modbus master to it over TCP or UDP, and stores the host and its Modbus device
' list in the EthernetHosts and EthernetHostDevices tables. Each setter raises DirtyFlag from the
' base class so the host is known to need saving, and InsertNewEntry or UpdateEntry writes it.
' CreateConnection fills _tcpclient or _udpClient according to the protocol. ReceiveTimeout reads
' and changes that live socket, and Dispose closes it. ModBusAddressEntry holds one device address
' row, and its SelectedAsAlternatePathBit supplies the 0 or 1 stored for it.
Imports System.Net
Imports System.Net.Sockets
Imports Basler.BESTCOMSPro.DataLibrary
Imports Modbus.Device
Imports Basler.BESTCOMSPro.Utilities
Imports System.Text

Friend Class EthernetHost
    Inherits BaseHost

    ''' <summary>
    ''' CreateConnection creates only the client that matches _protocol, so ReceiveTimeout and
    ''' Dispose check each one for Nothing before using it.
    ''' </summary>
    Private _tcpclient As TcpClient = Nothing
    Private _udpClient As UdpClient = Nothing

    Private _ipAddressText As String
    Private _description As String
    Private _protocol As EthernetProtocol
    ''' <summary>
    ''' Defaults to 502, the standard Modbus TCP port.
    ''' </summary>
    Private _port As Integer = 502
    Private _lastSelectedModbusEntry As String

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("EthernetHost")



    Public Overrides ReadOnly Property HostType() As HostType
        Get
            Return Basler.BESTCOMSPro.Communications.HostType.Ethernet
        End Get
    End Property

    Public Property IPAddressText() As String
        Get
            Return _ipAddressText
        End Get
        Set(ByVal value As String)
            ' Assigning the same text leaves DirtyFlag unchanged, while the other setters raise it
            ' on every assignment, even with an equal value.
            If Not _ipAddressText = value Then
                _ipAddressText = value
                DirtyFlag = True
            End If
        End Set
    End Property

    Public Overrides Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            DirtyFlag = True
            _description = value
        End Set
    End Property

    Public Property Protocol() As EthernetProtocol
        Get
            Return _protocol
        End Get
        Set(ByVal value As EthernetProtocol)
            _protocol = value
            DirtyFlag = True
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            DirtyFlag = True
            _port = value
        End Set
    End Property


    Friend Overrides Property LastSelectedModbusEntry() As String
        Get
            Return _lastSelectedModbusEntry
        End Get
        Set(ByVal value As String)
            DirtyFlag = True
            _lastSelectedModbusEntry = value
        End Set
    End Property


    ''' <summary>
    ''' Creates a new TCP connection to the device at the specified
    '''   IP address and port.
    ''' </summary>
    ''' <param name="receiveTimeout">The receive time-out, in milliseconds.</param>
    ''' <returns>Returns the instance of the connected ModBus master.</returns>
    ''' <exception cref="Exception" >Thrown if the connection failed.</exception>
    Friend Overrides Function CreateConnection(receiveTimeout As Integer) As ModbusMaster
        EventUtils.AddEventForTesting(String.Format("Creating {0} connection to {1}, port {2}", _protocol, IPAddressText, Port))

        Try
            ' GetIPAddress returns Nothing for text that is not four dot-separated parts, so a
            ' host name leads to an exception in either branch below; the Catch logs that
            ' exception and rethrows it.
            Dim ipAddress As IPAddress = GetIPAddress(IPAddressText)

            Select Case _protocol

                Case EthernetProtocol.TCP
                    _tcpclient = New TcpClient()

                    ' The connect runs asynchronously so that receiveTimeout can bound it instead
                    ' of the socket's own connect time-out. For example, with receiveTimeout 2000
                    ' the wait gives up after 2 seconds and throws TimeoutException.
                    Dim async = _tcpclient.BeginConnect(ipAddress, Port, Nothing, Nothing)
                    If async.AsyncWaitHandle.WaitOne(receiveTimeout, False) Then
                        Try
                            _tcpclient.EndConnect(async)
                        Catch
                            ' Closing before rethrowing releases the socket when EndConnect
                            ' reports a refused or failed connection.
                            _tcpclient.Close()
                            Throw 'rethrows
                        End Try
                    Else
                        _tcpclient.Close()
                        _tcpclient = Nothing
                        Throw New TimeoutException("TimeOut Exception")
                    End If

                    If _tcpclient IsNot Nothing Then
                        ' Both the TcpClient and its underlying Socket get the time-out, the same
                        ' pair that the ReceiveTimeout setter updates.
                        _tcpclient.ReceiveTimeout = receiveTimeout
                        _tcpclient.Client.ReceiveTimeout = receiveTimeout
                        Return ModbusIpMaster.CreateIp(_tcpclient)
                    End If

                Case EthernetProtocol.UDP
                    ' This UdpClient constructor also sets the default remote endpoint, so
                    ' datagrams go to this device and Client.Connected becomes True, which
                    ' ReceiveTimeout checks.
                    _udpClient = New UdpClient(ipAddress.ToString, Port)
                    _udpClient.Client.ReceiveTimeout = receiveTimeout
                    Return ModbusIpMaster.CreateIp(_udpClient)

                Case Else  'connection type not implemented
                    Throw New NotImplementedException(String.Format("Protocol {) is not implemented.", _protocol.ToString))

            End Select

        Catch ex As Exception
            ' Every failure, including the TimeoutException thrown above, is logged and then
            ' passed on to the caller.
            EventUtils.AddExceptionToEventLog(ex, True)
            Throw

        End Try

        Return Nothing

    End Function


    Friend Overrides Function Delete() As Boolean
        Try
            Using mainDatabase As AppDatabase = New AppDatabase()
                ' Device rows are removed first, so no EthernetHostDevices row is left pointing at
                ' a host that no longer exists.
                Dim SqlQuery As String = String.Format("delete from EthernetHostDevices where EthernetHostID = {0}", HostIndex)
                mainDatabase.ExecuteQuery(SqlQuery)

                SqlQuery = String.Format("delete from EthernetHosts where EthernetHostID = {0}", HostIndex)
                mainDatabase.ExecuteQuery(SqlQuery)
            End Using
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller gets True either way.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return True
    End Function

    Protected Friend Overrides Sub InsertNewEntry(mainDatabase As AppDatabase)
        ' Get the next id from the database
        Dim newHostIndex As Integer = 0

        Dim query As StringBuilder = New StringBuilder()
        query.Append("select max(EthernetHostID) from EthernetHosts")
        ' On an empty table max() yields a null whose text is empty, so newHostIndex stays 0 and
        ' the first host gets ID 1. With a current max of 7, the new host gets 8.
        Using Reader As IDataReader = mainDatabase.ReadData(query.ToString())
            Do While Reader.Read()
                If (Reader(0).ToString().Length > 0) Then
                    newHostIndex = System.Convert.ToInt32(Reader(0).ToString())
                End If
            Loop
        End Using

        HostIndex = newHostIndex + 1    'this comes from base class BaseHost

        query = New StringBuilder()
        query.Append("Insert into EthernetHosts (EthernetHostID, IP_Address, Protocol, Description, LastSelectedMobusAddress, NumberModBusDevices, ")
        query.Append("CreateDate, LastModified)")
        query.Append(String.Format(" values ({0}, ", HostIndex))
        ' Single quotes are doubled so the text stays inside its SQL literal, e.g. Bay 'A' is
        ' written as 'Bay ''A'''. The IP, the description and the last entry may be Nothing and
        ' are stored as empty text.
        query.Append(String.Format("'{0}', ", If(IPAddressText, String.Empty).Replace("'", "''")))
        ' The enum is written by name, for example 'TCP' or 'UDP'.
        query.Append(String.Format("'{0}', ", Protocol))
        query.Append(String.Format("'{0}', ", If(Description, String.Empty).Replace("'", "''")))
        query.Append(String.Format("'{0}', ", If(LastSelectedModbusEntry, String.Empty).Replace("'", "''")))
        ' The count from the base class goes into NumberModBusDevices, and both date columns take
        ' the server's current time.
        query.Append(String.Format("{0}, GETDATE(), GETDATE())", NumberModBusAddress))

        mainDatabase.ExecuteQuery(query.ToString())
    End Sub

    Friend Overrides Property ReceiveTimeout() As TimeSpan
        Get
            Select Case _protocol
                Case EthernetProtocol.TCP
                    ' When there is no live connection, the getter reports zero instead of reading
                    ' a closed or absent socket. A protocol other than TCP or UDP also yields
                    ' zero, the default TimeSpan.
                    If _tcpclient IsNot Nothing AndAlso _
                       _tcpclient.Client IsNot Nothing AndAlso _
                           _tcpclient.Connected Then
                        Return TimeSpan.FromMilliseconds(_tcpclient.ReceiveTimeout)
                    Else
                        Return TimeSpan.FromSeconds(0)
                    End If

                Case EthernetProtocol.UDP
                    If _udpClient IsNot Nothing AndAlso _
                       _udpClient.Client IsNot Nothing AndAlso _
                       _udpClient.Client.Connected Then
                        Return TimeSpan.FromMilliseconds(_udpClient.Client.ReceiveTimeout)
                    Else
                        Return TimeSpan.FromSeconds(0)
                    End If
            End Select

        End Get

        Set(ByVal value As TimeSpan)
            Select Case _protocol
                Case EthernetProtocol.TCP
                    ' The change is applied only to a connected client. Otherwise the value is
                    ' dropped and is not kept for the next CreateConnection.
                    If _tcpclient IsNot Nothing AndAlso _
                        _tcpclient.Client IsNot Nothing AndAlso _
                        _tcpclient.Connected Then

                        log.VerboseFormat("Change ReceiveTimeout to {0} milliseconds", value.TotalMilliseconds)

                        'update both variables or the change has no affect
                        _tcpclient.ReceiveTimeout = Convert.ToInt32(value.TotalMilliseconds())
                        ' Convert.ToInt32 rounds TotalMilliseconds to a whole number, so 1500.6 ms
                        ' becomes 1501. A value above Int32.MaxValue milliseconds throws
                        ' OverflowException.
                        _tcpclient.Client.ReceiveTimeout = Convert.ToInt32(value.TotalMilliseconds())
                    End If

                Case EthernetProtocol.UDP
                    If _udpClient IsNot Nothing AndAlso _
                            _udpClient.Client IsNot Nothing AndAlso _
                            _udpClient.Client.Connected Then

                        log.VerboseFormat("Change ReceiveTimeout to {0} milliseconds", value.TotalMilliseconds)

                        ' For UDP only the Socket time-out exists to set.
                        _udpClient.Client.ReceiveTimeout = Convert.ToInt32(value.TotalMilliseconds())
                    End If
            End Select
        End Set
    End Property

    Protected Friend Overrides Sub UpdateEntry(mainDatabase As AppDatabase)
        Dim cmd As StringBuilder = New StringBuilder()
        cmd.Append("Update EthernetHosts set ")
        cmd.Append(String.Format("Description = '{0}', ", If(Description, String.Empty).Replace("'", "''")))
        cmd.Append(String.Format("IP_Address = '{0}', ", If(IPAddressText, String.Empty).Replace("'", "''")))
        cmd.Append(String.Format("Protocol = '{0}', ", Protocol))
        cmd.Append("LastModified = GETDATE() ,")
        cmd.Append(String.Format("LastSelectedMobusAddress = '{0}', ", If(LastSelectedModbusEntry, String.Empty).Replace("'", "''")))
        cmd.Append(String.Format("NumberModBusDevices = {0} ", NumberModBusAddress))
        cmd.Append(String.Format("where EthernetHostID = {0}", HostIndex))

        mainDatabase.ExecuteQuery(cmd.ToString())

        'delete all of the existing devices and re-add them for the update
        Dim SqlQuery As String = String.Format("delete from EthernetHostDevices where EthernetHostID = {0}", HostIndex)
        mainDatabase.ExecuteQuery(SqlQuery)

        ' Each entry in ModBusList becomes one row, so after the delete above the table mirrors
        ' the in-memory list, including any entries that were removed from it.
        For Each entry In ModBusList

            cmd = New StringBuilder()
            cmd.Append("Insert into EthernetHostDevices")
            cmd.Append("(EthernetHostID, ModBus_Address, Description, AltPath, CreateDate, LastModified) values (")
            cmd.Append(String.Format("{0}, ", HostIndex))
            cmd.Append(String.Format("{0}, ", Convert.ToInt32(entry.Address)))
            cmd.Append(String.Format("'{0}', ", entry.Description.Replace("'", "''")))
            ' The alternate-path flag is stored in AltPath as 1 or 0.
            cmd.Append(String.Format("{0}, ", entry.SelectedAsAlternatePathBit))
            cmd.Append("GETDATE(), GETDATE())")

            mainDatabase.ExecuteQuery(cmd.ToString())
        Next
    End Sub




#Region "Private Methods"

    Private Function GetIPAddress(ByVal addr As String) As IPAddress
        Dim ipRetVal As IPAddress = Nothing
        Dim hostVals As String() = addr.Split("."c)

        If hostVals.Length = 4 Then 'ip address
            Dim address(0 To 3) As Byte
            For field As Integer = 0 To 3
                address(field) = Convert.ToByte(hostVals(field))
            Next

            ipRetVal = New IPAddress(address)
        End If

        Return ipRetVal
    End Function

#End Region

#Region "Dispose Methods"

    Private disposedValue As Boolean = False        ' To detect redundant calls


    ' IDisposable
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue stops repeated calls from running the cleanup again. Base cleanup runs
        ' first, and the sockets are closed only when disposing is True.
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)

            If disposing Then
                If _tcpclient IsNot Nothing Then
                    _tcpclient.Close()
                End If

                If _udpClient IsNot Nothing Then
                    _udpClient.Close()
                End If

            End If

        End If
        Me.disposedValue = True
    End Sub


#End Region


End Class

Public Class ModBusAddressEntry
    Private _address As Integer
    Private _description As String
    Private _selectedAsAlternatePath As Boolean = False

    Public Property Address() As Integer
        Get
            Return _address
        End Get
        Set(ByVal value As Integer)
            _address = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if this ModBusAddress entry is selected as an Alternate Path for BESTCOMS connections.
    ''' </summary>
    Public Property SelectedAsAlternatePath() As Boolean
        Get
            Return _selectedAsAlternatePath
        End Get
        Set(ByVal value As Boolean)
            _selectedAsAlternatePath = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the 0 or 1 that UpdateEntry writes into the AltPath column.
    ''' </summary>
    Public ReadOnly Property SelectedAsAlternatePathBit() As Integer
        Get
            If _selectedAsAlternatePath Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim strDisplay As String
        ' In VB a Nothing description compares equal to String.Empty. So address 5 with no
        ' description shows as '5', and with the description Feeder it shows as '5 - Feeder'.
        If Description <> String.Empty Then
            strDisplay = "{0} - {1}"
        Else
            strDisplay = "{0}"
        End If

        Return String.Format(strDisplay, Address, Description)
    End Function
End Class
