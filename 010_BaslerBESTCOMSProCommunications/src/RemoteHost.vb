' Provides two kinds of Modbus host: a dial-up modem host and a direct serial-port host. Each
' builds a Modbus RTU master over its own stream and saves its settings and device list to the
' application database. CreateConnection finds and checks a COM port, opens the link and hands it
' to ModbusSerialMaster.CreateRtu. Disconnect waits half a second, disposes the stream and clears
' the field, so the next CreateConnection starts fresh. Property setters mark the host dirty so it
' is written through InsertNewEntry or UpdateEntry, and a separate factory packs and unpacks a
' 13-byte port configuration record.
Imports System.IO.Ports
Imports System.Net
Imports System.Text
Imports System.Threading

Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Imports Modbus.Device

''' <summary>
''' Dial-up host, identified by phone number, area code and country code. It reaches the device
''' through a ModemConnection held in the modem field from CreateConnection until Disconnect, and is
''' stored in the RemoteHosts and RemoteHostDevices tables keyed by HostIndex.
''' </summary>
Friend Class RemoteHost
    Inherits BaseHost

#Region "Private declarations"

    ''' <summary>
    ''' Set only after a successful dial, and reset to Nothing after a failed dial and in
    ''' Disconnect, so a non-null value means a dialed line is held.
    ''' </summary>
    Private modem As ModemConnection = Nothing
    ''' <summary>
    ''' Holds the timeout even while no modem is open; CreateConnection overwrites it with its
    ''' argument before dialing.
    ''' </summary>
    Private _receiveTimeout As TimeSpan = TimeSpan.FromSeconds(5)

    Private _phoneNum As String
    Private _areaCode As String
    Private _countryCode As String
    Private _description As String
    Private _lastSelectedModbusEntry As String

#End Region ' Private declarations

#Region "Public properties"

    Public Property PhoneNumber As String
        Get
            Return _phoneNum
        End Get
        Set(value As String)
            _phoneNum = value
            ' Any assignment, even of the same value, flags the host for saving.
            DirtyFlag = True
        End Set
    End Property

    Public Property AreaCode As String
        Get
            Return _areaCode
        End Get
        Set(value As String)
            _areaCode = value
            DirtyFlag = True
        End Set
    End Property


    Public Property CountryCode As String
        Get
            Return _countryCode
        End Get
        Set(value As String)
            _countryCode = value
            DirtyFlag = True
        End Set
    End Property

    Public Overrides Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
            DirtyFlag = True
        End Set
    End Property

    Friend Overrides Property LastSelectedModbusEntry As String
        Get
            Return _lastSelectedModbusEntry
        End Get
        Set(value As String)
            DirtyFlag = True
            _lastSelectedModbusEntry = value
        End Set
    End Property

    Public Overrides ReadOnly Property HostType As HostType
        Get
            Return HostType.Remote
        End Get
    End Property


    Friend Overrides Property ReceiveTimeout As TimeSpan
        Get
            Return _receiveTimeout
        End Get
        Set(value As TimeSpan)
            _receiveTimeout = value
            ' The new value reaches the modem only while it is open. Convert.ToInt32 throws
            ' OverflowException for spans longer than Int32.MaxValue milliseconds.
            If modem IsNot Nothing AndAlso modem.IsOpen Then
                modem.ReadTimeout = Convert.ToInt32(_receiveTimeout.TotalMilliseconds)
            End If
        End Set
    End Property
#End Region  ' Public properties

#Region "Friend overrides"

    ''' <summary>
    ''' Create a modem connection.
    ''' </summary>
    ''' <param name="receiveTimout"></param>
    ''' <returns></returns>
    Friend Overrides Function CreateConnection(receiveTimout As Integer) As ModbusMaster
        Dim port = String.Empty
        ' "Not Found" is the marker, shared with GetComPort and the ModemComPort setting, for a
        ' modem port that is not known.
        Dim comPortUsing As String = "Not Found"
        Dim connection As ModbusMaster

        ' Stored first so the ReceiveTimeout getter reports the requested value even when dialing
        ' fails.
        _receiveTimeout = TimeSpan.FromMilliseconds(receiveTimout)

        Try
            Using appDatabase As New AppDatabase

                ' When no port is stored yet, this can run ScanForModem, which opens every serial
                ' port in turn.
                comPortUsing = GetComPort(appDatabase)

                If comPortUsing <> "Not Found" Then
                    EventUtils.AddEventForTesting(String.Format("Create new modem connection using  {0}.", comPortUsing))

                    Dim Found As Boolean = False

                    ' check if comport is valid.
                    For Each serialPort In My.Computer.Ports.SerialPortNames
                        ' A stored port name that is no longer in the system's list is rejected
                        ' here, before any attempt to open it.
                        If serialPort = comPortUsing Then
                            Found = True
                            Exit For
                        End If
                    Next

                    If Found Then
                        ' Create the dialing numer
                        Dim dialingNumber As String = CreateDialingNumber(appDatabase)

                        modem = New ModemConnection(dialingNumber, comPortUsing)
                        modem.BaudRate = 9600
                        ' The read timeout is applied only after a successful dial. The modem
                        ' itself becomes the RTU master's stream, so Modbus frames travel over the
                        ' dialed line.
                        If modem.DoModemConnection Then
                            modem.ReadTimeout = receiveTimout


                            connection = ModbusSerialMaster.CreateRtu(modem)

                        Else
                            ' the modem Connection failed - close the connection to clean up objects.
                            modem.DoModemDisconnection()
                            ' Clearing the field keeps Disconnect and the ReceiveTimeout setter
                            ' from using a disposed modem.
                            modem.Dispose()
                            modem = Nothing
                            connection = Nothing
                        End If
                    Else
                        EventUtils.AddEventForTesting(String.Format("Modem port {0} does not exist.", comPortUsing))
                        connection = Nothing
                    End If
                Else
                    connection = Nothing
                End If
            End Using
        Catch ex As Exception
            ' Any exception, from the database, the port check or dialing, is logged and turned
            ' into a Nothing result; callers must treat Nothing as no connection.
            EventUtils.AddExceptionToEventLog(ex)
            connection = Nothing
        End Try
        Return connection
    End Function

    ''' <summary>
    ''' Removes the host from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Called during initialization</remarks>
    Friend Overrides Function Delete() As Boolean
        ' remove all data from the sqeuel lite database
        Try
            ' Device rows are removed before the host row, both keyed by HostIndex. True is
            ' returned even when a query throws, because the exception is only logged.
            Using appDatabase As New AppDatabase()
                Dim sqlCreate As String
                sqlCreate = "delete from RemoteHostDevices where RemoteHostID = " & HostIndex
                appDatabase.ExecuteQuery(sqlCreate)
                sqlCreate = "delete from RemoteHosts where RemoteHostID = " & HostIndex
                appDatabase.ExecuteQuery(sqlCreate)
            End Using
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Disconnects from the modem. Need to close the phone connection to save the data
    ''' </summary>
    Friend Overrides Sub Disconnect()

        If modem IsNot Nothing Then
            ' Exceptions from disposal are swallowed, and Finally clears the field, so Disconnect
            ' can be called repeatedly without error.
            Try
                ' Sleep for half a second to see if that allows the data to be saved.
                Thread.Sleep(500)
                modem.Dispose()
            Catch ex As Exception

            Finally
                modem = Nothing
            End Try
        End If

        ' Base cleanup runs whether or not a modem was held.
        MyBase.Disconnect()

    End Sub

    Protected Friend Overrides Sub InsertNewEntry(mainDatabase As DataLibrary.AppDatabase)
        Dim nextID = 0
        Dim sqlstr As New StringBuilder
        sqlstr.Append("select max(RemoteHostID) from RemoteHosts")
        Using reader As IDataReader = mainDatabase.ReadData(sqlstr.ToString)
            While reader.Read
                ' A NULL maximum from an empty table gives an empty string, leaving nextID at 0,
                ' so the first host gets ID 1. With IDs 1 and 4 present, the new host gets 5.
                If reader(0).ToString.Length > 0 Then nextID = Convert.ToInt32(reader(0).ToString)
            End While
        End Using

        ' HostIndex is assigned before the insert so that later UpdateEntry and Delete calls
        ' address this row.
        HostIndex = nextID + 1

        sqlstr = New StringBuilder
        ' Only the host row is inserted here; RemoteHostDevices rows are written by UpdateEntry.
        sqlstr.Append("Insert into RemoteHosts (RemoteHostID, PhoneNumber, AreaCode, CountryCode, Description, LastSelectedMobusAddress, NumberModBusDevices, ")
        sqlstr.Append("CreateDate, LastModified)")

        sqlstr.Append(" values (" & HostIndex & ", ")
        sqlstr.Append("'" & SqlText(PhoneNumber) & "', ")
        sqlstr.Append("'" & SqlText(AreaCode) & "', ")
        sqlstr.Append("'" & SqlText(CountryCode) & "', ")
        sqlstr.Append("'" & SqlText(Description) & "', ")

        sqlstr.Append("'" & SqlText(LastSelectedModbusEntry) & "', ")

        ' The device count is written unquoted as a number, and both timestamps come from the
        ' database's GETDATE().
        sqlstr.Append(NumberModBusAddress & ", GETDATE(), GETDATE())")

        mainDatabase.ExecuteQuery(sqlstr.ToString)

    End Sub

    Protected Friend Overrides Sub UpdateEntry(mainDatabase As DataLibrary.AppDatabase)

        Dim sqlStr As New StringBuilder

        sqlStr.Append("Update RemoteHosts set ")
        ' Description is quoted directly rather than through SqlText, so it must not be Nothing
        ' when this runs.
        sqlStr.Append("Description = '" & Description.Replace("'", "''") & "', ")
        sqlStr.Append("PhoneNumber = '" & SqlText(PhoneNumber) & "', ")
        sqlStr.Append("AreaCode = '" & SqlText(AreaCode) & "', ")
        sqlStr.Append("CountryCode = '" & SqlText(CountryCode) & "', ")
        sqlStr.Append("LastModified = GETDATE() ,")
        sqlStr.Append("LastSelectedMobusAddress = '" & SqlText(LastSelectedModbusEntry) & "', ")
        sqlStr.Append("NumberModBusDevices = " & NumberModBusAddress & " ")
        sqlStr.Append("where RemoteHostID = " & HostIndex)
        mainDatabase.ExecuteQuery(sqlStr.ToString)

        ' Delete all remote devices.
        Dim query = "delete from RemoteHostDevices where RemoteHostID = " & HostIndex
        ' The device list is replaced wholesale: every row for this host is deleted, then one row
        ' is inserted per ModBusList entry. Entries dropped from the list disappear, and duplicate
        ' entries give duplicate rows.
        mainDatabase.ExecuteQuery(query)

        ' Add all remote devices
        For Each device As ModBusAddressEntry In ModBusList
            sqlStr = New StringBuilder
            sqlStr.Append("Insert into RemoteHostDevices")
            sqlStr.Append("(RemoteHostID, ModBus_Address, Description, AltPath, CreateDate, LastModified) values (")
            sqlStr.Append($"{HostIndex}, ")
            ' The address is converted to Int32 and the alternate-path bit is interpolated as-is;
            ' both go in unquoted.
            sqlStr.Append($"{Convert.ToInt32(device.Address)}, ")
            sqlStr.Append($"'{device.Description.Replace("'", "''")}', ")
            sqlStr.Append($"{device.SelectedAsAlternatePathBit}, ")
            sqlStr.Append("GETDATE(), GETDATE())")
            mainDatabase.ExecuteQuery(sqlStr.ToString)
        Next
    End Sub


#End Region ' Friend overrides

#Region "Private methods"

    ''' <summary>
    ''' uses the windows' registry to create a dialing number.
    ''' </summary>
    ''' <param name="database"></param>
    ''' <returns></returns>
    Private Function CreateDialingNumber(database As AppDatabase) As String
        Dim localDialNumStr As New StringBuilder

        ' Get the current dialing properties from the registry.
        Try

            Dim entry = DialingProperty.GetCurrentDialProperty
            ' Without a dialing location the number is dialed as entered.
            If entry Is Nothing Then Return PhoneNumber
            localDialNumStr.Append("W") ' Always wait for the answer.

            If entry.HasCallWaiting And Not String.IsNullOrEmpty(entry.CallWaitingNum) Then
                ' Turn off call waiting.
                localDialNumStr.Append(entry.CallWaitingNum)
                localDialNumStr.Append(",")
            End If
            ' Long distance is chosen when the location dials everything as long distance or when
            ' either code differs from the host's. The comparison is exact string equality, so
            ' "01" and "1" count as different.
            If entry.DialAllAsLong Or (entry.CountryCode <> CountryCode) Or (entry.AreaCode <> AreaCode) Then
                ' dial long distance
                If Not String.IsNullOrEmpty(entry.LongOutsideLine) Then
                    localDialNumStr.Append(entry.LongOutsideLine)
                    localDialNumStr.Append(",")
                End If
            Else
                ' Local dialing
                If Not String.IsNullOrEmpty(entry.LocalOutsideLine) Then
                    localDialNumStr.Append(entry.LocalOutsideLine)
                    localDialNumStr.Append(",")
                End If
            End If
            ' Same test as above, repeated so that the codes are appended after the outside-line
            ' prefix.
            If entry.DialAllAsLong Or entry.CountryCode <> CountryCode Or entry.AreaCode <> AreaCode Then
                ' dial long distance
                ' We need to add the long distance prefix.
                If Not String.IsNullOrEmpty(CountryCode) Then
                    localDialNumStr.Append(CountryCode)
                End If
                If Not String.IsNullOrEmpty(AreaCode) Then
                    localDialNumStr.Append(AreaCode)
                End If
            End If
            localDialNumStr.Append(PhoneNumber)
        Catch ex As Exception
            ' On an exception, the partly built string is returned rather than the bare phone
            ' number, because the Return after the Try uses whatever had been appended.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return localDialNumStr.ToString()

    End Function

    ''' <summary>
    ''' Doubles the quotes of a text value written into a query.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        ' Nothing becomes an empty string, so the query gets two quotes instead of failing; "it's"
        ' becomes "it''s".
        Return If(value, String.Empty).Replace("'", "''")
    End Function


#End Region ' Private methods

#Region "Public Methods"

    Public Shared Function GetLastParity(database As AppDatabase) As Parity
        Dim lastParity As Parity = Nothing
        ' Enum.IsDefined with a string checks member names, case-sensitively. When the stored text
        ' names no Parity member, None is written back and returned, so a bad setting is repaired
        ' on first read.
        If [Enum].IsDefined(GetType(Parity), database.ReadSetting(AppSettingsEnum.ModemParity)) Then
            lastParity = [Enum].Parse(GetType(Parity), database.ReadSetting(AppSettingsEnum.ModemParity))
        Else
            lastParity = Parity.None
            database.UpdateOrInsertAppSetting(AppSettingsEnum.ModemParity, lastParity.ToString())
        End If
        Return lastParity
    End Function

    Public Shared Function GetLastStopBits(database As AppDatabase) As StopBits
        Dim value As StopBits = Nothing
        ' Same repair pattern as GetLastParity, with StopBits.None as the fallback written back.
        If [Enum].IsDefined(GetType(StopBits), database.ReadSetting(AppSettingsEnum.ModemStopBits)) Then
            value = [Enum].Parse(GetType(StopBits), database.ReadSetting(AppSettingsEnum.ModemStopBits))
        Else
            value = StopBits.None
            database.UpdateOrInsertAppSetting(AppSettingsEnum.ModemStopBits, value.ToString())
        End If
        Return value
    End Function

    Public Shared Function GetLastDataBits(database As AppDatabase) As Integer
        ' Passes 7 as the default for a missing data-bits setting; GetLastBaudRate below passes
        ' 9600 the same way.
        Return database.ReadSetting(AppSettingsEnum.ModemDataBits, 7)
    End Function

    Public Shared Function GetLastBaudRate(database As AppDatabase) As Integer
        Return database.ReadSetting(AppSettingsEnum.ModemBaudRate, 9600)
    End Function

    ''' <summary>
    ''' Probes ports in the order GetPortNames returns them, sending AT at 9600 with DTR and RTS
    ''' raised, and stops at the first port that answers OK. lastComPort is changed only on success,
    ''' so on failure it keeps the caller's value.
    ''' </summary>
    Public Shared Function ScanForModem(ByRef lastComPort As String) As Boolean
        Dim comPortNames As String() = System.IO.Ports.SerialPort.GetPortNames()
        For Each comPort As String In comPortNames
            Using serialPort As New SerialPort(comPort, 9600)
                serialPort.DtrEnable = True
                serialPort.RtsEnable = True
                Try
                    serialPort.Open()
                    If serialPort.IsOpen Then
                        serialPort.Write("AT" & vbCr & vbLf)
                        Dim response As String = serialPort.ReadExisting()
                        Dim timeOut As Integer = 0
                        ' Polls up to 20 times at 50 ms, about one extra second per port. Replies
                        ' are accumulated because OK may arrive split across several reads.
                        While Not response.Contains("OK") And timeOut < 20
                            timeOut += 1
                            Thread.Sleep(50)
                            response += serialPort.ReadExisting()
                        End While
                        If response.Contains("OK") Then
                            lastComPort = comPort
                            Return True
                        End If
                    End If
                Catch ex As Exception
                    ' A port that is busy or fails to open is logged and skipped. Using closes
                    ' every port, including the one that answered before the Return.
                    EventUtils.AddExceptionToEventLog(ex)
                End Try
            End Using
        Next
        Return False
    End Function

    Public Shared Function GetComPort(database As AppDatabase) As String
        Dim comPort As String = database.ReadSetting(AppSettingsEnum.ModemComPort)
        ' Only the "Not Found" marker triggers a scan; a stored port name is returned unchecked. A
        ' successful scan is saved so later calls skip it, and a failed scan returns "Not Found",
        ' which makes CreateConnection give up.
        If comPort = "Not Found" AndAlso ScanForModem(comPort) Then
            database.UpdateOrInsertAppSetting(AppSettingsEnum.ModemComPort, comPort)
        End If
        Return comPort
    End Function

#End Region ' Public methods


End Class

''' <summary>
''' Holder for the 13-byte record handled by ComPortConfigurationFactory. Enum properties take raw
''' byte values, so they may hold numbers that name no member.
''' </summary>
Public Class ComPortConfiguration
    Public Property BaudRate() As BaudRate
    Public Property Parity() As Parity
    Public Property DataBits() As DataBits
    Public Property StopBits() As ValidStopBits
    Public Property FlowControl() As Byte
    Public Property Mode() As CommMode
    Public Property MaxIdl() As Short
    Public Property ControlChars() As Integer
    Public Property Protocol() As ApplicationProtocol
    Public Property IsReadOnly() As Boolean
End Class

Friend NotInheritable Class ComPortConfigurationFactory
    Private Sub New()
    End Sub
    Public Shared Function Parse(dataList As List(Of Byte)) As ComPortConfiguration
        ' Any length other than 13 gives Nothing rather than a partial record.
        If dataList.Count <> 13 Then
            Return Nothing
        End If
        Dim config = New ComPortConfiguration()
        Dim data As Byte() = dataList.ToArray()
        config.BaudRate = CType(data(0), BaudRate)
        config.Parity = CType(data(1), Parity)
        config.DataBits = CType(data(2), DataBits)
        config.StopBits = CType(data(3), ValidStopBits)
        config.FlowControl = data(4)
        config.Mode = CType(data(5), CommMode)
        ' Bytes 6-7 and 8-11 are big-endian; NetworkToHostOrder swaps them on a little-endian
        ' machine. For example, bytes 00 0A at offset 6 read as 0x0A00 and become 10.
        config.MaxIdl = Convert.ToInt16(IPAddress.NetworkToHostOrder(BitConverter.ToInt16(data, 6)))
        config.ControlChars = Convert.ToInt32(IPAddress.NetworkToHostOrder(BitConverter.ToInt32(data, 8)))
        config.Protocol = CType(data(12), ApplicationProtocol)

        Return config
    End Function
    ''' <summary>
    ''' Inverse of Parse, with the same layout: six single bytes, MaxIdl in 2 bytes, ControlChars in
    ''' 4, then Protocol. NetworkToHostOrder swaps the same way HostToNetworkOrder would, so the
    ''' multi-byte fields come out big-endian and Parse(DeParse(x)) reproduces x.
    ''' </summary>
    Public Shared Function DeParse(config As ComPortConfiguration) As List(Of Byte)
        Dim data = New List(Of Byte)()

        With config
            data.Add(CType(.BaudRate, Byte))
            data.Add(CType(.Parity, Byte))
            data.Add(CType(.DataBits, Byte))
            data.Add(CType(.StopBits, Byte))
            data.Add(CByte(.FlowControl))
            data.Add(CType(.Mode, Byte))
            ' get the number order right
            data.AddRange(BitConverter.GetBytes(IPAddress.NetworkToHostOrder(.MaxIdl)))
            data.AddRange(BitConverter.GetBytes(IPAddress.NetworkToHostOrder(.ControlChars)))
            data.Add(CType(.Protocol, Byte))
        End With


        Return data
    End Function
End Class

''' <summary>
''' Direct serial-port host. Its port settings are held in fields, copied onto a new
''' DisposableSerialPort in CreateConnection, and saved as application settings plus a
''' SerialHostDevices table that keeps one device list with no host key.
''' </summary>
Friend Class SerialHost
    Inherits BaseHost

#Region "Private declarations"

    Private serialPort As DisposableSerialPort = Nothing
    ''' <summary>
    ''' Counts failed CreateConnection attempts that have not been followed by a success; at 0 it
    ''' allows one automatic retry.
    ''' </summary>
    Private attempts As Integer = 0

    Private _parity As System.IO.Ports.Parity
    Private _comPort As String
    Private _stopBits As StopBits
    Private _dataBits As Integer
    Private _buadRate As Integer
    Private _lastSelectedModbusEntry As String
#End Region ' Private declarations

#Region "Public properties"

    Public Property Parity As System.IO.Ports.Parity
        Get
            Return _parity
        End Get
        Set(value As System.IO.Ports.Parity)
            DirtyFlag = True
            _parity = value
        End Set
    End Property

    Public Property ComPort As String
        Get
            Return _comPort
        End Get
        Set(value As String)
            DirtyFlag = True
            _comPort = value
        End Set
    End Property

    Public Property StopBits As StopBits
        Get
            Return _stopBits
        End Get
        Set(value As StopBits)
            DirtyFlag = True
            _stopBits = value
        End Set
    End Property

    Public Property DataBits As Integer
        Get
            Return _dataBits
        End Get
        Set(value As Integer)
            DirtyFlag = True
            _dataBits = value
        End Set
    End Property

    Public Property BaudRate As Integer
        Get
            Return _buadRate
        End Get
        Set(value As Integer)
            DirtyFlag = True
            _buadRate = value
        End Set
    End Property

    Public Overrides Property Description As String
        Get
            ' A serial host does not need a description, since it is the same as a local host.
            Return String.Empty
        End Get
        Set(value As String)
            ' A serial host does not need a description, since it is the same as a local host.
        End Set
    End Property

    Friend Overrides Property LastSelectedModbusEntry As String
        Get
            Return _lastSelectedModbusEntry
        End Get
        Set(value As String)
            DirtyFlag = True
            _lastSelectedModbusEntry = value
        End Set
    End Property

    ''' <summary>
    ''' Only the serial port is released here; MyBase.Disconnect is not called on either path.
    ''' </summary>
    Friend Overrides Sub Disconnect()

        If serialPort IsNot Nothing Then
            Try
                ' Sleep for half a second to see if that allows the data to be saved.
                Thread.Sleep(500)
                serialPort.Dispose()
            Catch ex As Exception

            Finally
                serialPort = Nothing
            End Try
            Return
        End If

    End Sub

    Public Overrides ReadOnly Property HostType As HostType
        Get
            Return HostType.Serial
        End Get
    End Property

    Friend Overrides Property ReceiveTimeout As TimeSpan
        Get
            ' Reports the open port's timeout, or else 5 seconds. The setter does nothing without
            ' a port, so a value set before CreateConnection is not kept; CreateConnection takes
            ' its timeout as an argument instead.
            If serialPort IsNot Nothing Then
                Return TimeSpan.FromMilliseconds(serialPort.ReadTimeout)
            End If
            Return TimeSpan.FromSeconds(5)
        End Get
        Set(value As TimeSpan)
            If serialPort IsNot Nothing Then
                serialPort.ReadTimeout = Convert.ToInt32(value.TotalMilliseconds)
            End If

        End Set
    End Property
#End Region  ' Public properties

#Region "Friend overrides"

    Friend Overrides Function CreateConnection(receiveTimeout As Integer) As Modbus.Device.ModbusMaster
        ' Checks the port name against the system's list, replaces any earlier port, applies the
        ' stored settings and opens it. On success, an RTU master is built over the open port.
        EventUtils.AddEventForTesting(String.Format("Create new serial connection for {0}", ComPort))
        Try
            Dim Found As Boolean = False

            ' check if comport is valid.
            For Each port In My.Computer.Ports.SerialPortNames
                If port = ComPort Then
                    Found = True
                    Exit For
                End If
            Next

            If Found Then
                If serialPort IsNot Nothing Then
                    ' Releases a port left from an earlier call so that the same COM port can be
                    ' opened again.
                    serialPort.Dispose()
                End If
                serialPort = New DisposableSerialPort(ComPort)
                serialPort.BaudRate = BaudRate
                serialPort.DataBits = DataBits
                serialPort.StopBits = StopBits
                serialPort.Parity = Parity
                serialPort.ReadTimeout = receiveTimeout
                ' An out-of-range setting, such as DataBits 9, throws when it is assigned above,
                ' and an open failure throws here; both land in the Catch, which disposes the port
                ' and clears it.
                serialPort.Open()
            Else
                EventUtils.AddEventForTesting(String.Format("Serial port {0} does not exist.", ComPort))
            End If



        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex)
            If serialPort IsNot Nothing Then
                serialPort.Dispose()
            End If
            serialPort = Nothing
        End Try
        ' When no port is held and attempts is 0, the method calls itself once with attempts at 1.
        ' If that call also fails, Nothing is returned and attempts stays at 1, so later calls get
        ' no retry until a success resets it to 0.
        If serialPort IsNot Nothing Then
            attempts = 0
            Return Modbus.Device.ModbusSerialMaster.CreateRtu(serialPort)
        ElseIf attempts < 1 Then
            attempts += 1
            Return CreateConnection(receiveTimeout)
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' We can only delete the information contained within the database. The host name is also the computer
    ''' name, which we cannot delete.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Called during initialization.</remarks>
    Friend Overrides Function Delete() As Boolean
        Dim querystr As String
        ' Clears every SerialHostDevices row, since that table has no host key; the settings
        ' written by UpdateEntry are left in place. Unlike RemoteHost.Delete, exceptions propagate
        ' from here.
        Using appDatabase As New AppDatabase
            ' Delete all data out of the SerialHostDevices table.
            querystr = "Delete From SerialHostDevices"
            appDatabase.ExecuteQuery(querystr)
        End Using
        Return True
    End Function


    Protected Friend Overrides Sub InsertNewEntry(mainDatabase As DataLibrary.AppDatabase)
        ' Serial settings are single-valued application settings, so inserting and updating are
        ' the same operation.
        Me.UpdateEntry(mainDatabase)
    End Sub

    Protected Friend Overrides Sub UpdateEntry(mainDatabase As DataLibrary.AppDatabase)

        ' Enum settings are saved by member name, so Parity.Even is stored as "Even".
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.BaudRate, BaudRate.ToString)
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.Parity, Parity.ToString)
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.StopBits, StopBits.ToString)
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.LastUsedComPort, ComPort)
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.DataBits, DataBits.ToString)
        mainDatabase.UpdateOrInsertAppSetting(AppSettingsEnum.LastSelectedModBusAddress, LastSelectedModbusEntry.ToString)

        ' As in RemoteHost, the device list is replaced wholesale: all rows are deleted, then one
        ' row is inserted per ModBusList entry.
        mainDatabase.ExecuteQuery("Delete From SerialHostDevices")
        ' Write out all ModbusAddress Entries
        For Each device As ModBusAddressEntry In ModBusList
            Dim querystr = New StringBuilder
            querystr.Append("Insert into SerialHostDevices")
            querystr.Append("(ModBus_Address, Description, AltPath, CreateDate, LastModified) values (")
            querystr.Append($"{Convert.ToInt32(device.Address)}, ")
            querystr.Append($"'{device.Description.Replace("'", "''")}', ")
            querystr.Append($"{device.SelectedAsAlternatePathBit}, ")
            querystr.Append("GETDATE(), GETDATE())")
            mainDatabase.ExecuteQuery(querystr.ToString)
        Next

    End Sub

    ''' <summary>
    ''' Makes Dispose run base disposal and port cleanup once. It is set even when disposing is
    ''' False, so a later explicit Dispose does nothing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)
            If disposing Then
                If serialPort IsNot Nothing Then
                    ' The field is not cleared here; disposedValue alone keeps a second Dispose
                    ' call from closing the port again.
                    serialPort.Close()
                    serialPort.Dispose()
                End If

            End If
        End If
        Me.disposedValue = True

    End Sub

#End Region ' Friend overrides

End Class
