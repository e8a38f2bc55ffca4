Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX
Imports Basler.ConfigSettings
Imports System.Net.Sockets
Imports Modbus
Imports Modbus.Message
Imports Modbus.Utility
Imports System.IO.Ports
Imports Basler.BESTCOMSPro.PhysicalLayer
Imports System.Windows.Forms

Public Class ModbusConnection
    Implements IConnection
    Implements IDisposable
    Implements IDatabaseObserver


#Region "Bridge Reading Tables"

    'Initializing addresses as they can vary from one device to the next
    Private _dgmSendAddress As UInt32 = 0
    Private _dgmReceiveAddress As UInt32 = 0
    Private _dpmSendAddress As UInt32 = 0

    ''' <summary>
    ''' Only decides whether WaitForControlStatus reports the DGM or DPM status for an error
    ''' value both buffers share.
    ''' </summary>
    Private Enum BridgeTable
        DGM_SBF = 0
        DGM_RBF = 1
        DPM_SBF = 2
    End Enum

    ''' <summary>
    ''' Sent as a single byte in the command field.
    ''' </summary>
    Private Enum Commands As Short
        StartWrite = 1
        EndWrite = 2
        StartRead = 3
        LastWriteStatus = 4
    End Enum

    ''' <summary>
    ''' Written as the second 16-bit field of new-protocol messages: COMMAND_PAGE for start, end
    ''' and status commands, DATA_PAGE for data requests and data blocks.
    ''' </summary>
    Private Const COMMAND_PAGE As Int16 = 14
    Private Const DATA_PAGE As Int16 = 13

#End Region

#Region "DGM Tool Write Constants and Variables"

    ' Direct Get Memory Constants
    Private Const DGM_CONTROL_ADDRESS As Int32 = 8
    ''' <summary>
    ''' Length in bytes of a DGM request. Its control word takes the last two bytes, at
    ''' DGM_CONTROL_ADDRESS.
    ''' </summary>
    Private Const DGM_REQUEST_SIZE As Int32 = 10

    'DGM Response constants
    'The DGM Response will be a minumum and maximum of 72 bytes.
    'The 8 bytes of the response after the full DGM tool response will be the control word. 
    Private Const DGM_RESPONSE_CONTROL_SIZE As Int32 = 8
    ''' <summary>
    ''' Bytes read from the DGM receive buffer per poll: an 8-byte header plus room for the data
    ''' words.
    ''' </summary>
    Private Const DGM_RESPONSE_FIXED_SIZE As Int32 = 72

    'DGM Control word constants
    Private Const DGM_CONTROL_WRITE As Int32 = 255
    Private Const DGM_CONTROL_RECIEVED As Int32 = 0

    'DGM Status constants
    Private Const DGM_STATUS_NOREPLY As Int32 = 0
    ''' <summary>
    ''' Reply status for a finished transfer; a status of 0 (DGM_STATUS_NOREPLY) means keep
    ''' polling.
    ''' </summary>
    Private Const DGM_STATUS_FINISH As Int32 = 65280

    'DGM Response constants
    Private Const DGM_MAX_DATA_SIZE As Int32 = 26
    ''' <summary>
    ''' These timeouts are in seconds and are compared with TimeSpan.TotalSeconds.
    ''' </summary>
    Private Const DGM_SEND_TIMEOUT As Int32 = 5
    Private Const DGM_REPLY_TIMEOUT As Int32 = 5

    'DGM Error constants
    Private Const DGM_ERROR_1 As Int32 = 65281
    Private Const DGM_ERROR_2 As Int32 = 65282
    Private Const DGM_ERROR_3 As Int32 = 65283
    Private Const DGM_ERROR_NOT_RECIEVED As Int32 = 65284

#End Region

#Region "DPM Tool Write Constants and Variables"

    ''' <summary>
    ''' Length in bytes of every message written to the DPM send buffer; the control word takes
    ''' the last two bytes at DPM_CONTROL_ADDRESS. WriteLogonCommand reuses this value as a
    ''' register count.
    ''' </summary>
    Private Const DPM_FIXED_SIZE As Int32 = 64

    'DPM Control word constants
    Private Const DPM_CONTROL_WRITE As Int32 = 15
    Private Const DPM_CONTROL_SUCCESS As Int32 = 0
    Private Const DPM_CONTROL_ADDRESS As Int32 = 62

    'DPM Response constants
    Private Const DPM_TIMEOUT As Int32 = 5
    ''' <summary>
    ''' Words per DPM block: 8 header bytes plus 52 data bytes fit below the control word at
    ''' offset 62.
    ''' </summary>
    Private Const DPM_MAX_DATA_SIZE As Int32 = 26

    'DPM Error constants
    Private Const DPM_ERROR_1 As Int32 = 65281
    Private Const DPM_ERROR_2 As Int32 = 65282
    Private Const DPM_ERROR_3 As Int32 = 65283
    Private Const DPM_ERROR_4 As Int32 = 65284
    Private Const DPM_ERROR_5 As Int32 = 65285
    Private Const DPM_ERROR_6 As Int32 = 65286


    Private Const SHOW_BRIDGE_MSGS As Integer = 100
#End Region


#Region " Member Variables "

    Private Const MAX_RECONNECT_ATTEMPTS As Integer = 6
    ''' <summary>
    ''' Bytes per single Modbus memory request, read or write. The requests take CByte, so this
    ''' must stay below 256.
    ''' </summary>
    Private Const MAX_READ_SIZE As Integer = 240
    Private Const RECEIVE_TIMEOUT As Integer = 5000
    Private _connParms As IConnectionParms
    Private _modbusAddress As Integer
    Private _receiveTimeout As Integer
    Private _productInfo As ProductInfoTable = Nothing
    Private _tableOfTables As TableOfTables = Nothing
    Private _bridgeTables As TableOfTables = Nothing
    Private _ramPasswordTable As PasswordsTable = Nothing
    Private _connectionHost As IHost
    Private _currentMaster As IDeviceConnection
    ''' <summary>
    ''' One retry counter shared by the public entry points and the bridge helpers they call.
    ''' Most entry points reset it to 0 and the helpers raise it. Setting it to Int32.MaxValue -
    ''' 1 or Int32.MaxValue is the marker that ends every retry loop at once.
    ''' </summary>
    Private _reconnectCount As Integer = 0
    ''' <summary>
    ''' Created only for remote hosts; its Elapsed handler sends a table-of-tables request to
    ''' keep the link open. Assigning Interval on a running System.Timers.Timer restarts its
    ''' countdown. The Interval assignments after each transfer therefore push the next
    ''' keep-alive out, so it fires only after REMOTE_KEEPALIVE_TIME (5000 ms) without traffic.
    ''' </summary>
    Private _remoteKeepAliveTimer As System.Timers.Timer
    Private _modbusRetries As Integer
    Private _bridgeWriteEnableAddress As UInt32 = 0
    ''' <summary>
    ''' Index into _connectionHost.ModBusList of the alternate path in use; -1 before any has
    ''' been tried.
    ''' </summary>
    Private _currentAltBridge As Integer = -1
    ''' <summary>
    ''' Set once the user has been offered the alternate-path dialog, so it is offered only once
    ''' per instance.
    ''' </summary>
    Private _searchedOnce As Boolean = False
    Private _reconnectAttempts As Integer = MAX_RECONNECT_ATTEMPTS
    ''' <summary>
    ''' The standard Modbus TCP port.
    ''' </summary>
    Friend Const DEFAULT_PORT As Integer = 502
    Private Const REMOTE_KEEPALIVE_TIME As Integer = 5000 'ms
    Private _connState As ConnectionState = ConnectionState.NotConnected
    Private _retries As Integer = 0
    Private _newMasters As Integer = 0
    Public ReadOnly Property ConnectionState() As ConnectionState Implements IConnection.ConnectionState
        Get
            Return _connState
        End Get
    End Property

    Private _timeFormat As String = String.Empty
    ''' <summary>
    ''' Shared by every ModbusConnection, so instances aimed at the same port or host reuse one
    ''' connection. GetMaster adds entries, DisposeMaster removes them, and each connection's
    ''' ConnectionCount tracks how many instances hold it.
    ''' </summary>
    Private Shared _connectionList As New List(Of KeyValuePair(Of IConnectionParms, IDeviceConnection))

    ''' <summary>
    ''' Handed to the shared connection in GetMaster, which updates it as well.
    ''' </summary>
    Private _metrics As New CommMetrics

    ''' <summary>
    ''' Set once GetControllerAddresses has run, even if no table was found.
    ''' </summary>
    Private _controllerAddressInitialized As Boolean = False
    Private _address1 As Byte = 0
    Private _address2 As Byte = 0

    ' timeouts for modem actions
    Private Const ModemReadMemoryWaitDelay As Integer = 7000
    Private Const ModemWriteMemoryWaitDelay As Integer = 7000
    Private Const ModemTableAddressWaitDelay As Integer = 7000
    Private Const udpReadMemoryWaitDelay As Integer = 2000
    Private Const udpWriteMemoryWaitDelay As Integer = 2000
    Private Const udpTableAddressWaitDelay As Integer = 2000
    Private Const tcpReadMemoryWaitDelay As Integer = 2000
    Private Const tcpWriteMemoryWaitDelay As Integer = 2000
    Private Const tcpTableAddressWaitDelay As Integer = 2000
    Private Const ReadMemoryWaitDelay As Integer = 2000
    Private Const WriteMemoryWaitDelay As Integer = 2000
    Private Const TableAddressWaitDelay As Integer = 2000
    Private Const SizeOfUShort As Integer = 2

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.ModbusConnection")

    Private Const PRODUCT_INFO As String = "PRODUCT INFO"
    Private Const DGM_TOOL_SBF As String = "DGM TOOL SBF"
    Private Const DGM_TOOL_RBF As String = "DGM TOOL RBF"
    Private Const DPM_TOOL_SBF As String = "DPM TOOL SBF"
    Private Const PW_RAM As String = "PASSWORD RAM"

#End Region


#Region "Bridge Read Functions"

    ''' <summary>
    ''' Indicates if Bridge Read and Write buffers have been setup and retrieved from TableOfTables
    ''' and performs the set up if it has not yet been done.
    ''' </summary>
    ''' <returns>True if the contents of the Bridge Read/Write buffers variables
    ''' have been retrieved successfully; false if they have not</returns>
    ''' <remarks></remarks>
    Private Function GetBridgeTableAdresses() As Boolean
        'If they have not been retrieved yet, retrieve them
        If Me._dgmReceiveAddress = 0 Or Me._dgmSendAddress = 0 Or Me._dpmSendAddress = 0 _
         Or Me._bridgeWriteEnableAddress = 0 Then
            'Set up the Read/Write buffer variables
            Dim entry As TableEntry
            'DGM Receive
            entry = HostTableOfTables.GetEntry(DGM_TOOL_RBF)
            ' Zero marks an address that has not been loaded, so the lookup repeats while any
            ' of the four is 0. BridgeConnectSupported and GetNextAltPath reset them to 0 to
            ' force a reload. HostTableOfTables may first read the table of tables from the
            ' device. A table without one of these entries returns False, and the addresses
            ' found before it are kept.
            If entry Is Nothing Then
                Return False
            End If
            _dgmReceiveAddress = entry.StartAddress

            'DGM Send
            entry = HostTableOfTables.GetEntry(DGM_TOOL_SBF)
            If entry Is Nothing Then
                Return False
            End If
            _dgmSendAddress = entry.StartAddress

            'DPM Send
            entry = HostTableOfTables.GetEntry(DPM_TOOL_SBF)
            If entry Is Nothing Then
                Return False
            End If
            _dpmSendAddress = entry.StartAddress

            'Initialize the add-on for the write enable word
            _bridgeWriteEnableAddress = (BridgeTableAddress + &H4)
        End If

        'If they have been retrieved return true
        Return True
    End Function

    ''' <summary>
    ''' This reads the requested number of bytes of data
    ''' from the Device via a Bridge Port
    ''' </summary>
    ''' <param name="startAddress">UInt32 representing the start address to read</param>
    ''' <param name="count">Integer representing the number of bytes to read</param>
    ''' <param name="disableAlternatePaths">Flag indicating alternate paths are not allowed</param>
    ''' <param name="forceLegacyMode">Flag indicating to always to legacy mode reads</param>
    ''' <returns>DeviceReadData object</returns>
    ''' <remarks>Called from functions in the DeviceProtocol</remarks>
    Friend Function ReadBridge(ByVal startAddress As UInt32, ByVal count As Integer, Optional ByVal disableAlternatePaths As Boolean = False, Optional ByVal forceLegacyMode As Boolean = False) As DeviceReadData
        ' Bridge-only read. Each outer pass fetches the whole range in one ReadMemoryBridge
        ' call, and failed passes repeat until _reconnectCount reaches _reconnectAttempts. If
        ' the byte count still falls short and alternate paths are allowed, the read starts
        ' over on the next alternate path. Each recursion moves to a later ModBusList entry.
        Using log.VerboseCall()

            Dim dataList As New List(Of Byte)
            Dim status As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

            If IsBridgeConnect() = False Then
                Throw New System.Exception("Operation not permitted for non-Bridge connections")
            End If

            Dim byteLength As Integer = 0
            Dim isLittleEndian As Boolean
            Dim retVal As DeviceReadData

            Try

                Dim isFirstTime As Boolean = True

                ''Make sure we have a tcp connection first
                Dim master As IDeviceConnection = GetMaster()

                If master IsNot Nothing AndAlso Me.Enabled AndAlso master.IsConnectionEnabled Then

                    Me._reconnectCount = 0

                    'Loop if we did not get all the bytes requested. 
                    'Need extra loops because some servers may not respond with all the requested data in the first loop.
                    Do

                        Dim sv_addr As UInt32 = startAddress
                        'Initialize the list
                        dataList.Clear()

                        If Not isFirstTime Then
                            _retries += 1
                            _reconnectCount += 1

                        End If

                        If EventUtils.DebugCommunications Then
                            log.DebugFormat("ReadBridge: startAddr=0x{0:X}, byteCount={1}.  isLittleEndian: {2}.  waiting for lock", sv_addr, count, isLittleEndian)
                        End If

                        Do While byteLength < count AndAlso _reconnectCount < _reconnectAttempts
                            SyncLock master

                                If Not IsBridgeConnect() Then
                                    'Bridge stale, go back to wait till bridge is restored & retry
                                    Continue Do
                                End If
                                status = ReadMemoryBridge(master, startAddress, count, dataList, forceLegacyMode)
                                If status = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                                    byteLength += count
                                    If _bridgeTables Is Nothing Then
                                        Continue Do
                                    Else
                                        ' The byte order of the result comes from the bridged
                                        ' device's table, not from master.
                                        isLittleEndian = _bridgeTables.IsLittleEndian
                                    End If

                                Else
                                    Exit Do
                                End If

                            End SyncLock
                        Loop

                        isFirstTime = False

                    Loop While status <> ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso _reconnectCount < _reconnectAttempts

                    If _remoteKeepAliveTimer IsNot Nothing Then
                        _remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
                    End If

                    ' Relies on GetNextAltPath's side effects: it switches
                    ' _connParms.ModBusAddress and clears the cached bridge addresses, so the
                    ' recursive call targets the new path.
                    If dataList.Count <> count And _connParms.IsBridgeConnect And Not disableAlternatePaths Then
                        'We did not get the requested number of bytes
                        If GetNextAltPath() Then
                            'Let's try the alternate port
                            Return ReadBridge(startAddress, count, disableAlternatePaths, forceLegacyMode)
                        End If
                    End If
                Else
                    If master Is Nothing Then
                        log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. master Is Nothing = True", startAddress)
                    Else
                        If Me.Enabled = False Then
                            log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. Connection Enabled = False", startAddress)
                        End If
                    End If
                End If

                If count > 0 AndAlso dataList.Count <> count Then
                    log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. Expected {1} bytes. Received {2}", startAddress, count, dataList.Count)
                End If

            Finally
                ' Built in Finally so a DeviceReadData is assembled even when an exception
                ' passes through. With no Catch, that exception still leaves the method.
                retVal = New DeviceReadData(dataList, startAddress, isLittleEndian, status)
            End Try

            Return retVal
        End Using
    End Function

    'Modbus Function 16 -- Write Read Registers
    'To read data from the device with the Bridge Port.
    Private Function ReadMemoryBridge(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal numBytes As Integer, _
                                      ByVal dataPtr As List(Of Byte), Optional ByVal forceLegacyMode As Boolean = False) As ConnectStatus

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("ReadMemoryBridge: startAddr=0x{0:X}, byteCount={1}", address, numBytes)
        End If

        ' Without the buffer addresses no bridge message can be placed, so the read fails
        ' before anything is sent.
        If Not GetBridgeTableAdresses() Then
            Return ConnectStatus.CONNECT_DGM_ERROR_1
        End If

        ' Both bridge protocols are handed a range widened to whole 4-byte groups, and the
        ' reply is trimmed back afterwards. Example: address 0x1003 and 6 bytes. The start
        ' drops by 3 to 0x1000 and the count grows to 9, then to 12 so the range ends on
        ' 0x100C. The trimming below then returns exactly the 6 bytes asked for.
        Dim readAddress As UInt32 = address
        Dim readCount As Integer = numBytes

        'Read address must fall on 4-byte boundary
        If (address Mod 4) > 0 Then
            readAddress = readAddress - System.Convert.ToUInt32(address Mod 4)
            'Extend the read range to account for lower-addressed bytes that were not requested
            readCount += (address Mod 4)
            If EventUtils.DebugBridgeCommunications Then
                log.Debug("Modify read address and count as requested address was not on 4-byte boundary")
            End If
        End If

        'Read count must end on a 4-byte boundary
        If (readAddress + readCount) Mod 4 > 0 Then
            ' Rounds the end up to the next multiple of 4. In the example, 0x1000 + 9 ends 1
            ' byte past a boundary, so 3 bytes are added, giving 12.
            readCount += (4 - (readAddress + readCount) Mod 4)
        End If

        If EventUtils.DebugBridgeCommunications Then
            log.VerboseFormat("startAddr=0x{0:X}, byteCount={1}.  forceLegacyMode: {2}", readAddress, readCount, forceLegacyMode)

            log.VerboseFormat("_bridgeTables Is Nothing: {0}", _bridgeTables Is Nothing)
            If _bridgeTables IsNot Nothing Then
                log.VerboseFormat("IsLittleEndian: {0}.  IsLegacyBridgeConnection: {1}", _bridgeTables.IsLittleEndian, CType(_bridgeTables, BridgeTableOfTables).IsLegacyBridgeConnection)
            End If
        End If
        Dim lstatus As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS

        '_bridgeTables will be nothing if the _modbusAddress is for a serial device that can cannot connect to it
        '_bridgeTables will be nothing if it has not been successfully initialized yet
        'If _bridgeTables is nothing, no bridge to transfer data from so do a legacy read.  
        If forceLegacyMode OrElse _bridgeTables Is Nothing OrElse CType(_bridgeTables, BridgeTableOfTables).IsLegacyBridgeConnection Then
            ' The new protocol needs a loaded bridge table. Legacy mode is used when forced,
            ' when the bridged table has not been read yet, or when that table reports a
            ' legacy bridge.
            lstatus = ReadMemoryBridgeLegacy(master, readAddress, readCount, dataPtr)
        Else
            Try
                lstatus = ReadMemoryBridgeNew(master, readAddress, readCount, dataPtr)
            Catch ex As TimeoutException
                log.Error(ex)
                lstatus = ConnectStatus.CONNECT_DGM_TIMEOUT
            End Try
        End If

        'ReadMemoryBridge() may read more data than requested (e.g., 1 byte requested will result in reading 4 bytes).
        'but we are required to return only the requested data. If we read more than the originally requested value
        'we must remove the extra bytes.
        If dataPtr IsNot Nothing AndAlso dataPtr.Count > 1 Then
            ' Leading padding is dropped first and readCount shrinks to match, so the trailing
            ' trim below measures from the requested start. In the 0x1003 example, 3 bytes go
            ' here and readCount becomes 9.
            If (address Mod 4) > 0 Then
                dataPtr.RemoveRange(0, address Mod 4)
                If EventUtils.DebugBridgeCommunications Then
                    log.Debug("Remove initial bytes of the reply buffer as requested address was not on 4-byte boundary")
                End If
                readCount -= (address Mod 4)
            End If

            ' Removes the readCount - numBytes padding bytes from the end (3 in the example).
            ' Both trims are skipped when the read returned one byte or none, so a failed read
            ' passes through untouched.
            If readCount > numBytes AndAlso dataPtr.Count > numBytes Then
                dataPtr.RemoveRange((dataPtr.Count - (readCount - numBytes)), (readCount - numBytes))
                If EventUtils.DebugBridgeCommunications Then
                    log.Debug("Remove trailing bytes of the reply buffer as requested count did not end on 4-byte boundary")
                End If
            End If
        End If

        Return lstatus
    End Function

    Private Function WriteMemoryBridge(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal deviceData As DeviceWriteData) As Boolean
        Dim ret As Boolean = False
        _retries = 0
        Dim dataList As List(Of Byte) = deviceData.GetBytes(If(_bridgeTables IsNot Nothing, _bridgeTables.IsLittleEndian(), master.IsLittleEndian)).ToList()

        If Not (EventUtils.DebugCommunications) AndAlso EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("WriteMemoryBridge: startAddr=0x{0:X}, byteCount={1}", address, dataList.Count)
        End If

        GetBridgeTableAdresses()
        If (_bridgeTables Is Nothing OrElse CType(_bridgeTables, BridgeTableOfTables).IsLegacyBridgeConnection) Then
            'Write DGM control word to enable writes.
            Dim WriteEnable As New List(Of Byte)
            ' The legacy path brackets the data with the two-byte enable word at
            ' BridgeTableAddress + 4: first 255,255, then the data through the DPM buffer,
            ' then 0,0. Each step retries while _reconnectCount <= _reconnectAttempts,
            ' starting from the 0 set by WriteMemory. With 3 attempts a step can be sent up to
            ' 5 times, and a failed step skips every later step.
            WriteEnable.Add(DGM_CONTROL_WRITE)
            WriteEnable.Add(DGM_CONTROL_WRITE)
            ret = (WriteMemoryBridge_Legacy(master, _bridgeWriteEnableAddress, 2, WriteEnable) = ConnectStatus.CONNECT_STATUS_SUCCESS)
            While (ret = False And _reconnectCount <= _reconnectAttempts)
                _reconnectCount += 1
                _retries += 1

                ' If can't enable writes, try a couple times...

                ret = (WriteMemoryBridge_Legacy(master, _bridgeWriteEnableAddress, 2, WriteEnable) = ConnectStatus.CONNECT_STATUS_SUCCESS)
            End While

            'Send data from our tool out through the bridge
            If ret = True Then
                _reconnectCount = 0
                ret = (WriteMemoryBridge_Legacy(master, address, dataList.Count, dataList) = ConnectStatus.CONNECT_STATUS_SUCCESS)
                While (ret = False And _reconnectCount <= _reconnectAttempts)
                    _reconnectCount += 1
                    _retries += 1
                    ret = (WriteMemoryBridge_Legacy(master, address, dataList.Count, dataList) = ConnectStatus.CONNECT_STATUS_SUCCESS)
                End While
            End If

            'Disable the write when data is complete.
            If ret = True Then
                WriteEnable = Nothing
                WriteEnable = New List(Of Byte)

                WriteEnable.Add(0)
                WriteEnable.Add(0)

                _reconnectCount = 0
                ret = (WriteMemoryBridge_Legacy(master, _bridgeWriteEnableAddress, 2, WriteEnable) = ConnectStatus.CONNECT_STATUS_SUCCESS)
                While (ret = False And _reconnectCount <= _reconnectAttempts)
                    _reconnectCount += 1
                    _retries += 1
                    ret = (WriteMemoryBridge_Legacy(master, _bridgeWriteEnableAddress, 2, WriteEnable) = ConnectStatus.CONNECT_STATUS_SUCCESS)
                End While
            End If

            'Deallocate arrays when we are done with them
            WriteEnable = Nothing
        Else
            ret = (WriteMemoryBridge(master, address, dataList.Count, dataList) = ConnectStatus.CONNECT_STATUS_SUCCESS)
        End If

        Return ret
    End Function

    'Direct Get Memory (DGM) for BESTCOMS Tool -- Read
    'Send DGM  -- send read request to the device and bridge # of what we want to read from
    Private Sub FormatDGM(ByVal address As UInt32, ByVal buffer As List(Of Byte), ByVal size As UInt32)

        ' build DGM 
        buffer.Add(0)
        ' The request is 10 bytes in all, which is DGM_REQUEST_SIZE: a zero byte, the bridge
        ' number, then the high and low 16 bits of the address, the word count and
        ' DGM_CONTROL_WRITE, two bytes each. The control word lands at offset 8
        ' (DGM_CONTROL_ADDRESS), where ReadMemoryBridgeLegacy polls for the bridge to clear
        ' it. Address 0x12345 is split into 0x0001 and 0x2345.
        buffer.Add(CByte(_connParms.BridgeNumber))
        Dim address2 As UInt32 = CUInt(address \ 65536)
        Dim address1 As UInt32 = CUInt(address - address2 * 65536)
        buffer.Add(BinaryUtils.UInt32ToByteArray(address2, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address2, False)(0))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address1, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address1, False)(0))
        buffer.Add(BinaryUtils.UInt32ToByteArray(size, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(size, False)(0))
        buffer.Add(BinaryUtils.UInt32ToByteArray(DGM_CONTROL_WRITE, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(DGM_CONTROL_WRITE, False)(0))

    End Sub

    'Direct Put Memory (DPM) for BESTCOMS Tool -- write 
    'Send DPM -- write data to bridge not to be read by anything
    Private Sub FormatDPM(ByVal address As UInt32, ByVal buffer As List(Of Byte), ByVal data As List(Of Byte), ByVal size As UInt32, ByVal numBytes As Integer, ByRef numWords As Integer)
        Dim address2 As UInt32 = CUInt(address \ 65536)
        Dim address1 As UInt32 = CUInt(address - address2 * 65536)
        buffer.Add(0)
        buffer.Add(CByte(_connParms.BridgeNumber))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address2, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address2, False)(0))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address1, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(address1, False)(0))
        buffer.Add(BinaryUtils.UInt32ToByteArray(size, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(size, False)(0))

        ' numWords is the caller's count of words still to send, so numBytes - numWords * 2 is
        ' the offset of the next unsent byte. With numBytes 6 and numWords 3, the pairs taken
        ' are (0,1), (2,3) and (4,5). The ByRef decrement is what ends the caller's loop.
        For i As Integer = 4 To size + 4 - 1
            buffer.Add(data(numBytes - (numWords * 2)))
            buffer.Add(data(numBytes - (numWords * 2 - 1)))
            numWords -= 1

        Next

        ' The 8 header bytes plus at most 26 data words (52 bytes) reach byte 60. Zeros fill
        ' the block up to offset 62, where the control word goes, giving a fixed 64-byte
        ' (DPM_FIXED_SIZE) block.
        While (buffer.Count < (DPM_CONTROL_ADDRESS))
            buffer.Add(0)

        End While
        buffer.Add(BinaryUtils.UInt32ToByteArray(DPM_CONTROL_WRITE, False)(1))
        buffer.Add(BinaryUtils.UInt32ToByteArray(DPM_CONTROL_WRITE, False)(0))
    End Sub

    'Send Direct Get Memory (DGM) for BESTCOMS Tool
    'Receive Direct Get Memory (DGM) for BESTCOMs Tool
    'Parse DGM and DPM header information
    'Only returned if the message is for the tool, if not error.
    Private Sub ParseReply(ByVal buffer As List(Of Byte), ByRef status As UInt16, ByRef bridgeNum As UInt16, ByRef address As UInt32, ByRef num As UInt16)
        'Read the status word in the message
        status = BinaryUtils.ByteArrayToUInt16(New Byte() {buffer(1), buffer(0)})

        'Read the bridge number in the message
        bridgeNum = buffer(2)

        'Read the write start address in the message
        address = CUInt(buffer(3) * 65536) + BinaryUtils.ByteArrayToUInt16(New Byte() {buffer(5), buffer(4)})

        'Read the number of bytes of data in the message
        num = BinaryUtils.ByteArrayToUInt16(New Byte() {buffer(7), buffer(6)})

    End Sub

    'Modbus Function 16 -- Write Read Registers  -- To read data from the device with the Bridge Port.
    Private Function ReadMemoryBridgeLegacy(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal numBytes As Integer, _
                                            ByVal dataPtr As List(Of Byte)) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS

        Try
            'Send the message repeatedly with different start addresses and numbers of bytes to read 
            'until we have all of the requested data
            Dim readAddress As UInt32 = address
            Dim readCount As Integer = numBytes
            If EventUtils.DebugBridgeCommunications Then
                log.DebugFormat("ReadMemoryBridgeLegacy:  startAddr: 0x{0:X}.  byteCount: {1}", address, numBytes)
            End If

            'Num words is the size of the message we are going to read from the bridge in 16 bit words. 
            Dim numWords As Integer = (readCount + 1) \ 2

            ' ReadMemoryBridge passes whole 4-byte groups, so numWords = (readCount + 1) \ 2
            ' is exact here: 12 bytes are 6 words.
            While ret = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso numWords > 0
                ' valid data read, listen for next message!

                'Size is the number of bytes we are going to read from the bridge. 
                Dim size As UInt32 = CUInt(If(numWords > DGM_MAX_DATA_SIZE, DGM_MAX_DATA_SIZE, numWords))
                ' A request must stay inside one 64 KB bank. With readAddress 0xFFF0 and 26
                ' words, the end 0x10024 lies in bank 1, so size is cut to (0x10000 - 0xFFF0)
                ' \ 2 = 8 words. The next pass then starts at 0x10000.
                Dim addressBank1 As UInt16 = CUShort(readAddress \ 65536)
                Dim addressBank2 As UInt16 = CUShort((readAddress + (size * SizeOfUShort)) \ 65536)

                'Size is the number of bytes left in Bank1
                'If the number of bytes we want to read from the bridge crosses the bank boundary
                'only attempt to read the bytes within bank1 during this loop
                If addressBank2 > addressBank1 Then
                    size = CUInt(((addressBank2 * 65536) - readAddress) \ 2)
                End If

                'Format DGM  tells the bridge what we want to read
                Dim writeDataList As New List(Of Byte)
                FormatDGM(readAddress, writeDataList, size)

                'Write the request to the bridge to read the data
                'We need to read "size" words - thus we need 2*size bytes
                If EventUtils.DebugBridgeCommunications Then
                    log.DebugFormat("     Write DGM: readAddr=0x{0:X}, count={1}", readAddress, 2 * size)
                End If
                If (WriteMemory(master, _dgmSendAddress, writeDataList.Count, writeDataList) = False) Then
                    If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                        WriteMemory(master, _dgmSendAddress, writeDataList.Count, writeDataList)
                    Else
                        ' Setting the shared counter to Int32.MaxValue - 1 stops the retry
                        ' loops of all callers, which compare _reconnectCount with
                        ' _reconnectAttempts. Using one below the maximum leaves room for the
                        ' single increment some callers apply before testing; VB integer
                        ' arithmetic would otherwise overflow and throw.
                        _reconnectCount = Int32.MaxValue - 1
                        Return ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
                    End If
                End If
                writeDataList = Nothing

                'We wrote the DGM buffer to the bridge with the number of words of data
                'we want to read from the device. The bridge will write a control word 
                'of 0 after reading the data from the device.
                Dim loop2 As Integer = 0
                Dim startTime As Date = Now

                'Placed all the read control word for Direct Get Tool in the loop because 
                'we no longer use the control word as a flag for that buffer being read. 
                'When we set the direct get read control word to 0, it means the connection was successfully done
                'when reading the return message from bridge and contains all the data that we want in the return buffer.
                'Also placed direct get error statuses here.
                Dim DGMreadBuffer As New List(Of Byte)
                ' The wait has two stages. First the control word at _dgmSendAddress + 8 is
                ' polled until the bridge clears it to 0, within DGM_SEND_TIMEOUT. Then the
                ' 72-byte receive buffer is polled until its status word is non-zero, within
                ' DGM_REPLY_TIMEOUT. Every poll is a separate Modbus read, issued back to
                ' back.
                While (ret = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso loop2 = 0)

                    'Read the control word
                    Dim readControlWordBuffer As New List(Of Byte)
                    'address -8 and legth of 2 because control word is the last 2 byte of 4-byte write group
                    ReadMemory(master, (_dgmSendAddress + DGM_CONTROL_ADDRESS), 2, readControlWordBuffer)

                    'Convert array of bytes to UInt16
                    Dim controlWord As UInt16 = BinaryUtils.ByteArrayToUInt16(readControlWordBuffer.ToArray())
                    If EventUtils.DebugBridgeCommunications Then
                        log.DebugFormat("     Read DGM control word: addr=0x{0:X}, value={1:X}", _dgmSendAddress + DGM_CONTROL_ADDRESS, controlWord)
                    End If
                    readControlWordBuffer = Nothing

                    'Direct Get Tools is read from the bridge when the DGM control word is equal to 0
                    If controlWord = DGM_CONTROL_RECIEVED Then
                        'Bridge successfully moved data from device to tool; now read the data

                        loop2 = 1

                        Dim DGMcontrolWord As UInt16 = 0
                        Dim actualBridgeNum As UInt16
                        Dim actualAddress As UInt32
                        Dim numRead As UInt16

                        'Here we will be reading 72 bytes, even though the direct get buffer is 26 bytes.
                        'This will cause the first 8 bytes of the direct get buffer to still be the control word
                        'for the write we did to the bridge to start. But the next 8 bytes of the buffer will
                        'be the control word for the read from the bridge. The command word address will still be
                        'in the first 4 bytes, and the size and number of data bytes will be in the next 4 bytes. 
                        Dim startTime2 As Date = Now
                        While (DGMcontrolWord = 0) And (ret = ConnectStatus.CONNECT_STATUS_SUCCESS)
                            DGMreadBuffer.Clear() 'Clear list so we do not read in old data!
                            ' CInt rounds to the nearest whole number, so with a limit of 5
                            ' this fires only after about 5.5 s have passed. The first-stage
                            ' check below compares raw seconds instead.
                            If CInt((Now - startTime2).TotalSeconds) > (DGM_REPLY_TIMEOUT) Then
                                ret = ConnectStatus.CONNECT_DGM_TIMEOUT
                                Exit While
                            End If
                            ReadMemory(master, _dgmReceiveAddress, DGM_RESPONSE_FIXED_SIZE, DGMreadBuffer)
                            'Parse to determine if an error occurred or success
                            ParseReply(DGMreadBuffer, DGMcontrolWord, actualBridgeNum, actualAddress, numRead)
                            If EventUtils.DebugBridgeCommunications Then
                                log.DebugFormat("       ParseReply: status=0x{0:X}, bridge={1}, address={2:x}, byteCount={3}", DGMcontrolWord, actualBridgeNum, actualAddress, 2 * numRead)
                            End If
                        End While

                        'If the control word was DGM_CONTROL_FINISH, the reading of the data was done correctly!
                        If (ret = ConnectStatus.CONNECT_STATUS_SUCCESS) Then
                            If (DGMcontrolWord = DGM_STATUS_FINISH) Then
                                'If the bridge number read and the actual address read from the tool equaled the bridge number passed in
                                'and the address we expected to read in, the tool read the correct data from the bridge!
                                If (_connParms.BridgeNumber = actualBridgeNum) And (actualAddress = readAddress) Then
                                    'Only collect data into dataPtr if the number read in is not 0!
                                    'And that means that we read every requested word and we are finished reading.

                                    If (numRead <> 0) Then
                                        ' The reply header takes bytes 0 to 7 (status, bridge
                                        ' number, page byte, low address word, word count), so
                                        ' data starts at offset 8. numRead is in words, so 26
                                        ' words copy bytes 8 to 59 of the 72-byte buffer.
                                        For j As Integer = 8 To (numRead * 2) + 8 - 1 Step 2
                                            dataPtr.Add(DGMreadBuffer(j))
                                            dataPtr.Add(DGMreadBuffer(j + 1))
                                            numWords -= 1
                                        Next

                                        'Increment to next start address
                                        readAddress += (numRead * SizeOfUShort)
                                    Else

                                        'Error, nothing actually read
                                        ret = ConnectStatus.CONNECT_DGM_NO_REPLY_DATA
                                    End If
                                Else
                                    'Error, information does not match
                                    ret = ConnectStatus.CONNECT_INVALID_DGM_REPLY
                                End If
                            Else
                                'DgmControlWord != DGM_CONTROL_FINISH) && (DgmControlWord != DGM_CONTROL_NOREPLY
                                'Places holding space for other possible direct get memory control words.
                                ret = ConnectStatus.CONNECT_INVALID_DGM_REPLY
                            End If
                        End If
                    ElseIf controlWord = DGM_ERROR_1 Then
                        'First possible error that can be returned by direct get tool.
                        ret = ConnectStatus.CONNECT_DGM_ERROR_1
                        Exit While

                    ElseIf controlWord = DGM_ERROR_2 Then
                        'Second possible error that can be returned by direct get tool.
                        ret = ConnectStatus.CONNECT_DGM_ERROR_2
                        Exit While

                    ElseIf controlWord = DGM_ERROR_3 Then
                        'Third possible error that can be returned by direct get tool.
                        ret = ConnectStatus.CONNECT_DGM_ERROR_3
                        Exit While

                    ElseIf controlWord = DGM_ERROR_NOT_RECIEVED Then 'Fourth possible error.
                        'Control word sent by both direct get and direct put tool to acknowledge
                        'that they were not recieved.
                        ret = ConnectStatus.CONNECT_DGM_ERROR_NOT_RECIEVED
                        Exit While

                    Else
                        'Possible timeout: if we waited too long for the control word,
                        'we will timeout our connection.
                        If (Now - startTime).TotalSeconds > (DGM_SEND_TIMEOUT) Then
                            ret = ConnectStatus.CONNECT_DGM_TIMEOUT
                            ' Thrown rather than returned so that the Catch below clears
                            ' dataPtr and reports CONNECT_DGM_TIMEOUT. dataPtr is cleared on
                            ' every exception, so a partly read range is never returned.
                            Throw New TimeoutException()
                        End If

                    End If
                End While
                DGMreadBuffer = Nothing
            End While

        Catch ex As TimeoutException
            log.Error(ex)
            dataPtr.Clear()
            ret = ConnectStatus.CONNECT_DGM_TIMEOUT

        Catch ex As Exception
            ' A short or empty receive buffer makes ParseReply index past the end of the list.
            ' The resulting ArgumentOutOfRangeException lands here as
            ' CONNECT_INVALID_DGM_REPLY.
            log.Error(ex)
            dataPtr.Clear()
            ret = ConnectStatus.CONNECT_INVALID_DGM_REPLY

        End Try

        Return ret

    End Function

    'Modbus Function 16 -- Write Read Registers  -- To send commands and data to device with the Bridge Port.
    Private Function WriteMemoryBridge_Legacy(ByVal master As IDeviceConnection, ByVal address As UInt32, _
                                       ByVal numBytes As Integer, ByVal dataList As List(Of Byte)) As ConnectStatus
        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("WriteMemoryBridge: startAddr=0x{0:X}, byteCount={1}", address, numBytes)
        End If
        Dim status As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS
        Dim writeAddress As UInt32
        Try
            'Send the message repeatedly with different start addresses and numbers of bytes to write 
            'until we have all of the data we want to write to the bridge
            writeAddress = address

            'Num words is the size of the message we are going to read from the bridge in 16 bit words. 
            Dim numWords As Integer = (numBytes + 1) \ 2
            While status = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso numWords > 0
                'Size is the number of bytes we are going to write to the bridge. 
                Dim size As UInt32 = CUInt(If(numWords > DPM_MAX_DATA_SIZE, DPM_MAX_DATA_SIZE, numWords))
                Dim addressBank1 As UInt16 = CUShort(writeAddress \ 65536)
                Dim addressBank2 As UInt16 = CUShort((writeAddress + (size * SizeOfUShort)) \ 65536)

                'Size is the number of bytes left in Bank1
                'If the number of bytes we want to write to the bridge crosses the bank boundary
                'only attempt to write the bytes within bank1 during this loop
                If addressBank2 > addressBank1 Then
                    size = CUInt(((addressBank2 * 65536) - writeAddress) \ 2)
                End If

                'FormatDPM tells bridge to write data to the device it is communicating with
                Dim writeDataList As New List(Of Byte)
                ' FormatDPM lowers numWords ByRef by the words it packed, which is what ends
                ' this loop. writeAddress is advanced separately below.
                FormatDPM(writeAddress, writeDataList, dataList, size, numBytes, numWords)

                writeAddress += (size * SizeOfUShort)

                'Write the data we want to the bridge using the FormatDGM function
                'to put together our message in writeDataList
                'ReadyToWrite(Add 7) is because we need to have a control word before we
                'ever write to the bridge
                If (WriteMemory(master, _dpmSendAddress, DPM_FIXED_SIZE, writeDataList) = False) Then
                    If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                        WriteMemory(master, _dpmSendAddress, DPM_FIXED_SIZE, writeDataList)
                    Else
                        _reconnectCount = Int32.MaxValue - 1
                        Return ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
                    End If
                End If
                writeDataList = Nothing

                Dim startTime As Date = Now
                Dim responseReceived As Boolean
                While (status = ConnectStatus.CONNECT_STATUS_SUCCESS)
                    Dim readControlWordBuffer As New List(Of Byte)
                    ReadMemory(master, Convert.ToUInt32(_dpmSendAddress + DPM_CONTROL_ADDRESS), 2, readControlWordBuffer)
                    Dim controlWord As UInt16 = BinaryUtils.ByteArrayToUInt16(readControlWordBuffer.ToArray())
                    readControlWordBuffer = Nothing
                    If status <> ConnectStatus.CONNECT_STATUS_SUCCESS Then
                        Exit While
                    End If

                    responseReceived = False
                    Select Case controlWord
                        Case DPM_CONTROL_SUCCESS
                            'Success, determine if there are more requests.
                            responseReceived = True

                        ' DGM_ERROR_1 and DPM_ERROR_1 share the value 65281, so this case also
                        ' catches the first DPM error and reports it with the DGM status code.
                        Case DGM_ERROR_1
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DGM_ERROR_1

                        Case DPM_ERROR_2
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DPM_ERROR_2

                        Case DPM_ERROR_3
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DPM_ERROR_3

                        Case DPM_ERROR_4
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DPM_ERROR_4

                        Case DPM_ERROR_5
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DPM_ERROR_5

                        Case DPM_ERROR_6
                            responseReceived = True
                            status = ConnectStatus.CONNECT_DPM_ERROR_6

                        ' Unknown control words keep the poll going until DPM_TIMEOUT seconds
                        ' have passed since the block was written.
                        Case Else
                            If (Now - startTime).TotalSeconds > DPM_TIMEOUT Then
                                status = ConnectStatus.CONNECT_DPM_TIMEOUT
                                responseReceived = True
                            End If
                    End Select

                    If EventUtils.DebugBridgeCommunications Then
                        log.DebugFormat("      WriteMemoryBridge: return value = {0}, status response = {1}", controlWord, status)
                    End If

                    If responseReceived Then
                        Exit While
                    End If
                End While
            End While
        Catch ex As Exception
            log.Error(ex)
            status = ConnectStatus.CONNECT_DPM_ERROR_1
        End Try
        Return status
    End Function

    'Modbus Function 16 -- Write Read Registers  -- To read data from the device with the Bridge Port.
    Private Function ReadMemoryBridgeNew(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal numBytes As Integer, _
                                         ByVal dataPtr As List(Of Byte)) As ConnectStatus

        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("ReadMemoryBridgeNew:  startAddr: 0x{0:X}.  byteCount: {1}", address, numBytes)
        End If

        ' &HFFFF is not a page any address here maps to via address \ 65536, so the first pass
        ' always sends the start-read command.
        Dim CurrentPage As UInt16 = &HFFFF
        Dim numWords As Integer = (numBytes + 1) \ 2
        Dim readAddr As UInt32 = address

        ''Read the requested data from the bridge
        While (ret = ConnectStatus.CONNECT_STATUS_SUCCESS) AndAlso (numWords > 0)

            'Initialize the page
            Dim NewPage As UInt16 = CUShort(readAddr \ 65536)

            'If we haven't read from this page yet, initialize things
            If CurrentPage <> NewPage Then
                ret = InitializePageRead(master, NewPage)
            End If

            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                ''Request as much data as possible in 1 request 
                ''just so we don't have to deal with handling retries due to 
                ''unreceived messages for all of our packets during the reply
                Dim ReadSize As Integer = System.Math.Min(numWords, DGM_MAX_DATA_SIZE)
                ' CurrentPage briefly holds the page where this chunk would end. Example:
                ' readAddr 0x1FFF8 with 26 words would end at 0x2002C in page 2, so ReadSize
                ' becomes (0x20000 - 0x1FFF8) \ 2 = 4 words.
                CurrentPage = CUShort((readAddr + (ReadSize * SizeOfUShort)) \ 65536)

                If CurrentPage <> NewPage Then
                    ReadSize = CInt((CurrentPage * 65536 - readAddr) \ 2)
                End If

                ' Restored to the page that was actually initialised. The next pass at 0x20000
                ' then sees a new page and sends start-read again.
                CurrentPage = NewPage

                ' RequestData sends only the low 16 bits of readAddr, and the page comes from
                ' the last start-read command. That is why no chunk may cross a page.
                Dim ReadData As Tuple(Of ConnectStatus, IEnumerable(Of Byte)) = RequestData(master, readAddr, ReadSize)

                If ReadData.Item1 <> ConnectStatus.CONNECT_STATUS_SUCCESS Then
                    ret = ReadData.Item1
                    Exit While

                Else
                    ' Progress is counted from the bytes actually returned, not from ReadSize.
                    dataPtr.AddRange(ReadData.Item2)
                    numWords -= (ReadData.Item2.Count \ 2)
                    readAddr += ReadData.Item2.Count
                End If
            End If
        End While

        Return ret
    End Function

    ''' <summary>
    ''' Three steps in fixed order. First write the start-read command to the DPM buffer. Then
    ''' wait for its control word to clear. Then ask through the DGM buffer for the command's
    ''' result and check it echoes the page. A failure at any step skips the rest.
    ''' </summary>
    Private Function InitializePageRead(ByVal master As IDeviceConnection, page As UInt16) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        ret = SendStartReadCommand(master, page)

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            'Wait for 'Ready to read value' which indicates that we've received a copy of our command
            ret = WaitForControlStatus(master, Me._dpmSendAddress + DPM_CONTROL_ADDRESS, BridgeTable.DPM_SBF)
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            ' if we received our initialization the bridge will return the device error code (0 for success)
            ret = Me.ReadStartReadCommandStatus(master, page)
        End If

        Return ret
    End Function

    Private Function SendStartReadCommand(ByVal master As IDeviceConnection, ByVal page As UInt16) As ConnectStatus

        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        ' Build and write the 'start read' command
        Dim msgData As DeviceWriteData = New DeviceWriteData()
        ' Bridge number
        msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
        ' Command page
        msgData.AddInt16(COMMAND_PAGE)
        ' Command
        msgData.AddByte(Commands.StartRead)
        ' Table
        msgData.AddByte(0)
        ' Size
        msgData.AddInt16(1)
        'Size must be 1 word
        ' Data
        msgData.AddUInt16(page)
        ' Padding, 52 bytes
        msgData.AddByteArray(Enumerable.Repeat(Of Byte)(0, 52))
        ' The layout adds up to 64 bytes: 8 header bytes (bridge, command page, command,
        ' table, size), 2 bytes of page, 52 of padding, and the control word at offset 62.
        ' Offset 62 is where WaitForControlStatus polls.
        msgData.AddUInt16(DPM_CONTROL_WRITE)
        Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))

        Dim byteCount As Integer = writeBytes.Count

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("Send Start Read Command: readPage=0x{0:X}", page)
        End If

        If (WriteMemory(master, _dpmSendAddress, byteCount, writeBytes) = False) Then
            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                If (WriteMemory(master, _dpmSendAddress, byteCount, writeBytes)) Then
                    ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                End If
            Else
                _reconnectCount = Int32.MaxValue - 1
                Return ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
            End If
        Else 'write successful
            ret = ConnectStatus.CONNECT_STATUS_SUCCESS
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Polls a 2-byte control word until the bridge writes 0, with no pause between reads.
    ''' Error words end the loop with a status. Any other value is polled again until
    ''' DPM_TIMEOUT (5 s) passes, and then a TimeoutException is thrown rather than a status
    ''' returned. On the write path, WriteMemoryBridge's Catch turns that exception into
    ''' CONNECT_DPM_ERROR_1. On the read path, ReadMemoryBridge turns it into
    ''' CONNECT_DGM_TIMEOUT.
    ''' </summary>
    Private Function WaitForControlStatus(ByVal master As IDeviceConnection, ByVal address As UInt32, _
                                          ByVal tableCommand As BridgeTable) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS
        Dim startTime As Date = Now
        While ret = ConnectStatus.CONNECT_STATUS_SUCCESS
            Dim readControlWordBuffer As New List(Of Byte)
            ReadMemory(master, address, 2, readControlWordBuffer)
            Dim controlWord As UInt16 = BinaryUtils.ByteArrayToUInt16(readControlWordBuffer.ToArray())
            If EventUtils.DebugBridgeCommunications Then
                log.DebugFormat("     Read DGM control word: addr=0x{0:X}, value={1:X}", address, controlWord)
            End If

            readControlWordBuffer = Nothing
            'Direct Get Tool is read from the bridge when the DGM control word is equal to 0
            Select Case controlWord
                Case 0
                    Exit While
                Case DGM_ERROR_1
                    ret = ConnectStatus.CONNECT_DGM_ERROR_1
                Case DPM_ERROR_2
                    ret = ConnectStatus.CONNECT_DPM_ERROR_2
                Case DPM_ERROR_3
                    ret = ConnectStatus.CONNECT_DPM_ERROR_3
                ' 65284 is the not-received value for both buffers; tableCommand decides
                ' whether the DGM or DPM status is reported.
                Case DGM_ERROR_NOT_RECIEVED
                    If tableCommand = BridgeTable.DGM_SBF Then
                        ret = ConnectStatus.CONNECT_DGM_ERROR_NOT_RECIEVED
                    Else
                        ret = ConnectStatus.CONNECT_DPM_ERROR_4
                    End If
                Case DPM_ERROR_5
                    ret = ConnectStatus.CONNECT_DPM_ERROR_5
                Case DPM_ERROR_6
                    ret = ConnectStatus.CONNECT_DPM_ERROR_6

                Case Else

                    If (Now - startTime).TotalSeconds > DPM_TIMEOUT Then
                        If tableCommand = BridgeTable.DGM_SBF Then
                            ret = ConnectStatus.CONNECT_DGM_TIMEOUT
                        Else
                            ret = ConnectStatus.CONNECT_DPM_TIMEOUT
                        End If
                        Throw New TimeoutException
                    Else
                        Continue While
                    End If
            End Select
        End While

        Return ret
    End Function

    Private Function ReadStartReadCommandStatus(ByVal master As IDeviceConnection, ByVal page As UInt16) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        'Build and write the 'start read' command status request
        Dim msgData As DeviceWriteData = New DeviceWriteData()
        ' Bridge number
        msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
        ' Command page
        msgData.AddInt16(COMMAND_PAGE)
        ' Command
        msgData.AddByte(Commands.StartRead)
        ' Table
        msgData.AddByte(0)
        ' Size
        msgData.AddInt16(1)
        'Size must be 1 word
        ' Data
        msgData.AddUInt16(DGM_CONTROL_WRITE)
        ' These 10 bytes put DGM_CONTROL_WRITE at offset 8, the DGM_CONTROL_ADDRESS polled
        ' below. The page is not sent; it is only used to check the reply.
        Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))
        Dim byteCount = writeBytes.Count

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("Request Start Read Command Status: readPage=0x{0:X}", page)
        End If

        If (WriteMemory(master, _dgmSendAddress, byteCount, writeBytes) = False) Then
            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                If (WriteMemory(master, _dgmSendAddress, byteCount, writeBytes)) Then
                    ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                End If
            Else
                _reconnectCount = Int32.MaxValue - 1
                Return ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
            End If
        Else 'write successful
            ret = ConnectStatus.CONNECT_STATUS_SUCCESS
        End If


        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            'Wait for 'Ready to read value' which indicates that we've recevied a copy of our command
            ret = WaitForControlStatus(master, Me._dgmSendAddress + DGM_CONTROL_ADDRESS, BridgeTable.DGM_SBF)
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            Dim ReturnData As Tuple(Of ConnectStatus, DGM_ReplyBuffer) = ReadReplyBuffer(master)
            ret = ReturnData.Item1

            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                If ReturnData.Item2.Valid = False Then
                    ret = ConnectStatus.CONNECT_STATUS_ERROR

                ElseIf ReturnData.Item2.WordCount <> 1 OrElse ReturnData.Item2.Data.ReadUInt16(0) <> page Then
                    ' The reply must carry exactly one word equal to the requested page. Valid
                    ' already requires DGM_STATUS_FINISH and our bridge number, but does not
                    ' check the address.
                    ret = ConnectStatus.CONNECT_STATUS_ERROR
                End If

            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Polls the 72-byte DGM receive buffer until its status word turns non-zero, a read fails,
    ''' or DGM_REPLY_TIMEOUT passes. Any non-zero status ends the poll, errors included, and
    ''' Valid tells them apart. Item2 is Nothing only when the very first read failed, so
    ''' callers check Item1 before Item2.
    ''' </summary>
    Private Function ReadReplyBuffer(ByVal master As IDeviceConnection) As Tuple(Of ConnectStatus, DGM_ReplyBuffer)
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS
        Dim DGMcontrolWord As UInt16 = 0
        Dim buffer As New List(Of Byte)

        Dim dgmReplyBuffer As DGM_ReplyBuffer = Nothing
        Dim startTime2 As Date = Now

        While (DGMcontrolWord = 0) And (ret = ConnectStatus.CONNECT_STATUS_SUCCESS)
            'Clear list so we do not read in old data!
            buffer.Clear()

            'Check for timeout
            If CInt((Now - startTime2).TotalSeconds) > (DGM_REPLY_TIMEOUT) Then
                ret = ConnectStatus.CONNECT_DGM_TIMEOUT
                Exit While
            End If

            ret = ReadMemory(master, _dgmReceiveAddress, DGM_RESPONSE_FIXED_SIZE, buffer)

            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                'Parse to determine if an error occurred or success
                dgmReplyBuffer = New DGM_ReplyBuffer(buffer, _connParms.BridgeNumber, DGM_ReplyBuffer.INVALID_ADDRESS, master.IsLittleEndian)
                DGMcontrolWord = dgmReplyBuffer.Status
            End If
        End While

        Return New Tuple(Of ConnectStatus, DGM_ReplyBuffer)(ret, dgmReplyBuffer)
    End Function

    ''' <summary>
    ''' Item2 holds the request bytes unless Item1 is success; only on success is the list
    ''' replaced by the reply data. Callers must test Item1 before using Item2.
    ''' </summary>
    Private Function RequestData(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal count As Integer) As Tuple(Of ConnectStatus, IEnumerable(Of Byte))
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        ' Build and write the 'request data' command
        Dim msgData As New DeviceWriteData()
        ' Bridge number
        msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
        ' Data page
        msgData.AddInt16(DATA_PAGE)
        ' Address
        msgData.AddUInt16(CUShort(address And UInt16.MaxValue))
        ' Word count
        msgData.AddInt16(CShort(count))
        ' Control word
        msgData.AddUInt16(DGM_CONTROL_WRITE)
        ' The request is 10 bytes: bridge number, DATA_PAGE, the low 16 bits of the address,
        ' the word count, and DGM_CONTROL_WRITE at offset 8. Address 0x1FFF8 is sent as
        ' 0xFFF8; the page was chosen by the start-read command.
        Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))
        Dim byteCount As Integer = writeBytes.Count

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("Request Data: address: 0x{0:X}.  wordCount: {1}", address, count)
        End If

        If (WriteMemory(master, _dgmSendAddress, byteCount, writeBytes) = False) Then
            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                If WriteMemory(master, _dgmSendAddress, byteCount, writeBytes) Then
                    ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                End If
            Else
                ' RequestData does not return here, so the locked status travels back inside
                ' the tuple and the steps below are skipped.
                _reconnectCount = Int32.MaxValue - 1
                ret = ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
            End If
        Else 'write successful
            ret = ConnectStatus.CONNECT_STATUS_SUCCESS
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            'Wait for 'Ready to read value' which indicates that we've recevied a copy of our command
            ret = WaitForControlStatus(master, Me._dgmSendAddress + DGM_CONTROL_ADDRESS, BridgeTable.DGM_SBF)
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            Dim ReturnVal As Tuple(Of ConnectStatus, DGM_ReplyBuffer) = ReadReplyBuffer(master)
            ret = ReturnVal.Item1
            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso ReturnVal.Item2.Valid = False Then
                ret = ConnectStatus.CONNECT_STATUS_ERROR
            End If

            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                writeBytes.Clear()
                writeBytes.AddRange(ReturnVal.Item2.Data.Subset(0, (ReturnVal.Item2.WordCount * 2)).Buffer)
            End If
        End If

        Return New Tuple(Of ConnectStatus, IEnumerable(Of Byte))(ret, writeBytes)

    End Function

    Private Function WriteMemoryBridge(ByVal master As IDeviceConnection, ByVal address As UInt32, _
                                        ByVal numBytes As Integer, ByVal dataList As List(Of Byte)) As ConnectStatus
        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("WriteMemoryBridge_New: startAddr=0x{0:X}, byteCount={1}", address, numBytes)
        End If

        Dim status As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS
        Dim writeAddress As UInt32

        Try
            Dim totalBytesToWrite As Integer = numBytes
            Dim curListIndex As Integer = 0
            writeAddress = address

            While status = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso totalBytesToWrite > 0

                ' A chunk is at most 32768 bytes and never crosses a 64 KB page. Example:
                ' writeAddress 0x1FFF0 with 100 bytes left gives a 16-byte chunk up to
                ' 0x20000, then 84 bytes from there.
                Dim writeSize = System.Math.Min(totalBytesToWrite, 32768)
                ' UInt16.MaxValue + 1 is evaluated as Integer, giving 65536, so the division
                ' does not overflow a UShort.
                Dim currentPage As UInt16 = CUShort(writeAddress \ (UInt16.MaxValue + 1))
                Dim nextPage As UInt16 = CUShort((writeAddress + writeSize) \ (UInt16.MaxValue + 1))

                If (nextPage > currentPage) Then
                    writeSize = CInt(nextPage * (UInt16.MaxValue + 1) - writeAddress)
                End If

                status = WritePage(master, writeAddress, dataList.GetRange(curListIndex, writeSize))
                If status <> ConnectStatus.CONNECT_STATUS_SUCCESS Then
                    Exit While
                End If

                curListIndex += writeSize
                writeAddress += CUInt(writeSize)
                totalBytesToWrite -= writeSize
            End While

        Catch ex As Exception
            log.Error(ex)
            status = ConnectStatus.CONNECT_DPM_ERROR_1
        End Try

        Return status
    End Function

    ''' <summary>
    ''' Runs one write session in fixed order. StartWrite carries the absolute address and total
    ''' word count. Then come data blocks of up to 26 words, each acknowledged through the DPM
    ''' control word. Then EndWrite, and finally a last-write-status request whose single word
    ''' must be 0.
    ''' </summary>
    Private Function WritePage(ByVal master As IDeviceConnection, ByVal address As UInt32, ByVal bytes As IEnumerable(Of Byte)) As ConnectStatus
        Dim writeAddress As UInt32 = address
        'Number of words of data we are writing to the bridge
        Dim wordCount = (bytes.Count() + 1) \ 2
        Dim bytesWritten As Integer = 0

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("WritePage: startAddr=0x{0:X}, wordCount={1}", address, wordCount)
        End If

        ' Only this command and EndWrite carry the absolute address; the data blocks below
        ' carry offsets from it.
        Dim ret As ConnectStatus = SendWriteCommand(master, Commands.StartWrite, address, wordCount)

        While ret = ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso wordCount > 0
            'Size is the number of data being written to the bridge data buffer. It can be no larger than DPM_MAX_DATA_SIZE.
            'Check to see if the remainder is less than the DPM_MAX_DATA_SIZE in which case this is the last loop. 
            Dim Size As Integer = Math.Min(wordCount, DPM_MAX_DATA_SIZE)
            ' Each block is 64 bytes: 8 header bytes, 2 * Size data bytes, 64 - (10 +
            ' byteCount) zeros, and the control word. For 26 words that is 8 + 52 + 2 + 2 =
            ' 64. The address field carries bytesWritten, the offset from the start of this
            ' write rather than an absolute address, and the count field is in words.
            Dim byteCount As Integer = 2 * Size

            'Create the our tool's write data buffer
            Dim msgData As New DeviceWriteData()
            ' Bridge number
            msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
            ' Data page
            msgData.AddInt16(DATA_PAGE)
            ' Address
            msgData.AddUInt16(CUShort(bytesWritten))
            ' Byte count
            msgData.AddInt16(CShort(Size))
            ' Data
            msgData.AddByteArray(bytes.GetRange(bytesWritten, byteCount))
            ' Padding
            msgData.AddByteArray(Enumerable.Repeat(Of Byte)(0, DPM_FIXED_SIZE - (DGM_REQUEST_SIZE + byteCount)))
            ' Control word
            msgData.AddUInt16(DPM_CONTROL_WRITE)
            Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))
            Dim numBytesToWrite As Integer = writeBytes.Count

            If EventUtils.DebugBridgeCommunications Then
                log.DebugFormat("Send Write Data: address=0x{0:X}", address)
            End If

            If (WriteMemory(master, _dpmSendAddress, numBytesToWrite, writeBytes) = False) Then
                If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                    If (WriteMemory(master, _dpmSendAddress, numBytesToWrite, writeBytes)) Then
                        ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                    End If
                Else
                    _reconnectCount = Int32.MaxValue - 1
                    ret = ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
                End If
            Else 'write successful
                ret = ConnectStatus.CONNECT_STATUS_SUCCESS
            End If


            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                'Wait for 'Ready to read value' which indicates that we've recevied a copy of our command
                'Ready to write command.'
                ret = WaitForControlStatus(master, Me._dpmSendAddress + DPM_CONTROL_ADDRESS, BridgeTable.DPM_SBF)
            End If

            If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                'Increment the current bytes written to the bridge
                bytesWritten += byteCount
                writeAddress += byteCount
                wordCount -= Size
            End If
        End While

        'Send the End Write command
        'Size of write action added here because now it is done writing and we can finally tell
        'what the write action address is and the size of the data that the direct put tool wrote. 
        ret = SendWriteCommand(master, Commands.EndWrite, address, (bytes.Count() + 1) \ 2)

        'Get the Last Write Status
        Dim returnVal = GetWriteStatus(master)
        ' The write's outcome is taken from this status reply alone; the End Write result and
        ' the block loop's result are overwritten here.
        ret = returnVal.Item1

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            If returnVal.Item2.Valid = False Then
                ret = ConnectStatus.CONNECT_STATUS_ERROR
            ElseIf returnVal.Item2.WordCount <> 1 OrElse returnVal.Item2.Data.ReadUInt16(0) <> 0 Then
                ret = ConnectStatus.CONNECT_STATUS_ERROR
            End If
        End If

        Return ret
    End Function

    Private Function SendWriteCommand(ByVal master As IDeviceConnection, ByVal command As Commands, ByVal address As UInt32, ByVal wordCount As Integer) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        ' Build and write the 'Start/End Write' command
        Dim msgData As New DeviceWriteData()
        ' Bridge number
        msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
        ' Command page
        msgData.AddInt16(COMMAND_PAGE)
        ' Command
        msgData.AddByte(CByte(command))
        ' Table
        msgData.AddByte(0)
        ' Size
        msgData.AddInt16(3)
        ' Data @ 0 (Address)
        msgData.AddUInt32(address)
        ' Data @ 4 (Data word count)
        msgData.AddUInt16(CUShort(wordCount))
        ' Padding
        msgData.AddByteArray(Enumerable.Repeat(Of Byte)(0, DPM_FIXED_SIZE - 16))
        ' Control word
        msgData.AddUInt16(CType(DPM_CONTROL_WRITE, UInt16))
        ' The message is 64 bytes: an 8-byte header with size 3 words, 6 data bytes (4-byte
        ' address, 2-byte word count), 48 zeros (DPM_FIXED_SIZE - 16), and the control word at
        ' offset 62.
        Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))
        Dim byteCount As Integer = writeBytes.Count

        If EventUtils.DebugBridgeCommunications Then
            log.DebugFormat("Send Start Write Command: startAddress: 0x{0:X}.  wordCount: {1}", address, wordCount)
        End If

        If (WriteMemory(master, _dpmSendAddress, byteCount, writeBytes) = False) Then
            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                If WriteMemory(master, _dpmSendAddress, byteCount, writeBytes) Then
                    ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                End If
            Else
                _reconnectCount = Int32.MaxValue - 1
                ret = ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
            End If
        Else 'write successful
            ret = ConnectStatus.CONNECT_STATUS_SUCCESS
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            'Wait for 'Ready to read value' which indicates that we've recevied a copy of our command
            'Ready to write command.'
            ret = WaitForControlStatus(master, Me._dpmSendAddress + DPM_CONTROL_ADDRESS, BridgeTable.DPM_SBF)
        End If

        Return ret

    End Function

    'Request Last Write Status for BESTCOMS Tool
    'Send Direct Get Memory(DGM) request for BESTCOMS Tool to read the status of the last write.
    Private Function GetWriteStatus(ByVal master As IDeviceConnection) As Tuple(Of ConnectStatus, DGM_ReplyBuffer)
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR

        'Build the 'get write status' command
        Dim msgData As New DeviceWriteData()
        ' Bridge number
        msgData.AddInt16(CShort(Me._connParms.BridgeNumber))
        ' Command page
        msgData.AddInt16(COMMAND_PAGE)
        ' Command
        msgData.AddByte(Commands.LastWriteStatus)
        ' Table
        msgData.AddByte(0)
        ' Size
        msgData.AddInt16(1)
        'Size must be 1 word
        ' Control word
        msgData.AddUInt16(DGM_CONTROL_WRITE)
        Dim writeBytes As New List(Of Byte)(msgData.GetBytes(master.IsLittleEndian))
        Dim byteCount As Integer = writeBytes.Count

        If EventUtils.DebugBridgeCommunications Then
            log.Debug("Request Write Status:")
        End If

        If (WriteMemory(master, _dgmSendAddress, byteCount, writeBytes) = False) Then
            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                If (WriteMemory(master, _dgmSendAddress, byteCount, writeBytes)) Then
                    ret = ConnectStatus.CONNECT_STATUS_SUCCESS
                End If
            Else
                _reconnectCount = Int32.MaxValue - 1
                ret = ConnectStatus.CONNECT_STATUS_DEVICE_LOCKED
            End If
        Else 'write successful
            ret = ConnectStatus.CONNECT_STATUS_SUCCESS
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            'Wait for 'Ready to read value' which indicates that we've recevied a copy of our command
            ret = WaitForControlStatus(master, Me._dgmSendAddress + DGM_CONTROL_ADDRESS, BridgeTable.DGM_SBF)
        End If

        If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
            Return ReadReplyBuffer(master)

        Else
            Return New Tuple(Of ConnectStatus, DGM_ReplyBuffer)(ret, Nothing)
        End If

    End Function
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Leaves the host unset, so GetMaster returns Nothing for an instance built this way.
    ''' </summary>
    Private Sub New()
        Me.Valid = False
        'Changed here to initiate this variable to false in the constructor
        'Previously would check if the Disposed variable had a value, which was false value                
        disposedValue = False
    End Sub

    ''' <summary>
    ''' With parms Nothing, the instance stays disabled and invalid and subscribes to nothing.
    ''' Valid is True only when a host is given. The receive timeout comes from parms here, and
    ''' NotifyAppSettingsChange later replaces it with the application-wide setting.
    ''' </summary>
    Public Sub New(ByVal parms As IConnectionParms)
        Me.Valid = False
        'Changed here to initiate this variable to false in the constructor
        'Previously would check if the Disposed variable had a value, which was false value
        disposedValue = False

        If parms IsNot Nothing Then
            Me.Enabled = True

            Me._connectionHost = parms.ConnectionHost
            Me._connParms = parms
            Me._modbusAddress = parms.ModBusAddress
            Me._receiveTimeout = System.Convert.ToInt32(parms.ReceiveTimeout.TotalMilliseconds)
            Me._modbusRetries = parms.ModbusRetries
            ' The retry budget comes from user settings, not from parms, and
            ' NotifyAppSettingsChange refreshes it.
            Me._reconnectAttempts = UserSettings.Get().Core.Communications.CommunicationRetries
            Me.Valid = Not (_connectionHost Is Nothing)

            If _connectionHost IsNot Nothing AndAlso _connectionHost.HostType = HostType.Remote Then
                Me._remoteKeepAliveTimer = New System.Timers.Timer(REMOTE_KEEPALIVE_TIME)
                Me._remoteKeepAliveTimer.AutoReset = True
                AddHandler _remoteKeepAliveTimer.Elapsed, AddressOf RemoteKeepAlive_Tick
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

            _timeFormat = DateTimeUtils.GetGeneralFormatWithMsec()

            AppDatabase.SubscribeToAppSettingsChanges(Me)
        End If
    End Sub

    ''' <summary>
    ''' Serial and remote links switch only this connection, and Ethernet switches every shared
    ''' connection to the same IP whatever its protocol. For USB only this instance's Enabled
    ''' flag changes.
    ''' </summary>
    Public Sub ToggleCommunications(ByVal enable As Boolean) Implements IConnection.ToggleCommunications

        Me.Enabled = enable

        If _connectionHost IsNot Nothing AndAlso _connParms IsNot Nothing Then

            Dim master As IDeviceConnection
            Select Case _connParms.ConnectionMethod
                Case ConnectionMethod.Serial, ConnectionMethod.Remote
                    master = GetMaster()
                    If master IsNot Nothing Then
                        master.IsConnectionEnabled = enable
                    End If
                Case ConnectionMethod.Ethernet
                    For Each Kvp As KeyValuePair(Of IConnectionParms, IDeviceConnection) In _connectionList
                        If Kvp.Key.ConnectionMethod = ConnectionMethod.Ethernet AndAlso _
                        DirectCast(_connectionHost, EthernetHost).IPAddressText = DirectCast(Kvp.Key.ConnectionHost, EthernetHost).IPAddressText Then
                            Kvp.Value.IsConnectionEnabled = enable
                        End If
                    Next
                Case ConnectionMethod.USB
            End Select
        End If
    End Sub

#End Region

#Region "Public Methods"

    Public Function WriteMemory(ByVal startAddress As UInt32, ByVal deviceData As DeviceWriteData, _
                                Optional ByVal verify As Boolean = True, _
                                Optional ByVal disableAlternatePaths As Boolean = False) As Boolean _
                                Implements IConnection.WriteMemory
        Dim master As IDeviceConnection = GetMaster()
        Dim result As Boolean = False

        If master IsNot Nothing AndAlso Me.Enabled AndAlso master.IsConnectionEnabled Then
            SyncLock master
                ' The bytes follow the connection's byte order, and VerifyWrite compares raw
                ' bytes, so the read-back needs no conversion.
                Dim dataList As List(Of Byte) = deviceData.GetBytes(master.IsLittleEndian).ToList()

                If EventUtils.DebugCommunications Then
                    log.DebugFormat("WriteMemory: startAddr=0x{0:X}, byteCount={1}", startAddress, dataList.Count)
                    log.VerboseFormat("WriteMemory: {0}", String.Join(",", dataList.Select(Function(val) val.ToString("X"))))
                End If

                _reconnectCount = 0
                If IsBridgeConnect() Then
                    result = WriteMemoryBridge(master, startAddress, deviceData)
                Else
                    result = False
                    ' Plain failures are not retried in this loop. Each failure either resets
                    ' the count to 0 after a successful logon (-1 plus the increment below),
                    ' so the write is sent again, or pushes the count to Int32.MaxValue so the
                    ' loop ends.
                    Do
                        result = WriteMemory(master, startAddress, dataList.Count, dataList)
                        If result = False Then
                            If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                                _reconnectCount = -1    'Retry once after the logon
                            Else
                                _reconnectCount = Int32.MaxValue - 1
                            End If
                            _retries += 1
                            _reconnectCount += 1
                        End If
                    Loop Until (result = True OrElse _reconnectCount > _reconnectAttempts)
                End If

                If result = True Then
                    'Only verify the data for now...but if you don't verify,
                    'then there will be no error check
                    If verify AndAlso Not (IsBridgeConnect()) Then
                        result = VerifyWrite(startAddress, dataList)
                    End If
                End If
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

            ' GetNextAltPath comes last behind AndAlso because it changes the target address
            ' and may show dialogs. It runs only after a failed write on a bridge connection
            ' when alternate paths are allowed.
            If Not disableAlternatePaths And result = False And _connParms.IsBridgeConnect AndAlso GetNextAltPath() Then
                'Let's try the alternate port
                result = WriteMemory(startAddress, deviceData, verify, disableAlternatePaths)
            End If
        End If

        Return result
    End Function

    Public Overridable Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer) As DeviceReadData _
                                           Implements IConnection.ReadDevice
        Return ReadDevice(startAddress, count, False, False, Nothing)
    End Function

    Public Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer, ByVal progressCallback As IConnection.ReadDeviceProgressDelegate) As DeviceReadData _
                               Implements IConnection.ReadDevice
        Return ReadDevice(startAddress, count, False, False, progressCallback)
    End Function

    ''' <summary>
    ''' readHostMemory forces plain Modbus reads of the directly attached device, even on a
    ''' bridge connection. BridgeTableAddress relies on this to read the host's product-info
    ''' table. Host-memory reads never switch to an alternate path.
    ''' </summary>
    Public Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer, ByVal readHostMemory As Boolean, _
                              Optional ByVal disableAlternatePaths As Boolean = False, Optional ByVal progressCallback As IConnection.ReadDeviceProgressDelegate = Nothing) As DeviceReadData _
                              Implements IConnection.ReadDevice
        Dim dataList As New List(Of Byte)
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR
        Dim byteLength As Integer = 0
        Dim isLittleEndian As Boolean
        Dim retVal As DeviceReadData
        ' _retries counts only the retries of this call, which is what the Retries property
        ' reports.
        _retries = 0

        Try
            Dim isFirstTime As Boolean = True
            ' Each inner pass asks ReadMemory for at most 7200 bytes, and ReadMemory splits
            ' that into 240-byte requests. 10000 bytes become a 7200-byte pass of 30 requests
            ' and a 2800-byte pass of 12 (11 of 240 and one of 160).
            Dim bytesPerPacket As Integer = 7200

            'Make sure we have a tcp connection first
            Dim master As IDeviceConnection = GetMaster()

            If master IsNot Nothing AndAlso Me.Enabled AndAlso master.IsConnectionEnabled Then

                ' The result's byte order defaults to the connection's; a bridged read
                ' replaces it with the bridged device's order.
                isLittleEndian = master.IsLittleEndian
                _reconnectCount = 0

                'Loop if we did not get all the bytes requested. 
                'Need extra loops because some servers may not respond with all the requested data in the first loop.
                Do
                    Dim bytesToRead As Integer = count
                    Dim loadAddress As UInt32 = startAddress
                    'Initialize the list
                    dataList.Clear()

                    If Not (isFirstTime) Then
                        _retries += 1
                        _reconnectCount += 1
                    End If

                    If EventUtils.DebugCommunications Then
                        log.DebugFormat("ReadDevice: startAddr=0x{0:X}, byteCount={1}.  isLittleEndian: {2}.  waiting for lock", loadAddress, count, isLittleEndian)
                    End If

                    Do While byteLength < count AndAlso _reconnectCount < _reconnectAttempts
                        SyncLock master
                            ' A bridge read takes the whole range in one call. A direct read
                            ' advances loadAddress and byteLength by what each pass returned,
                            ' so the next pass asks only for the remainder.
                            If IsBridgeConnect() And readHostMemory = False Then
                                ret = ReadMemoryBridge(master, startAddress, count, dataList, False)
                                If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                                    byteLength += count
                                    If _bridgeTables Is Nothing Then
                                        Continue Do
                                    Else
                                        isLittleEndian = _bridgeTables.IsLittleEndian

                                    End If
                                Else
                                    Exit Do
                                End If
                            Else
                                'Read the data from the device over and over until we have ALL
                                'of the data -- or we timeout for some reason.
                                bytesToRead = count - byteLength
                                bytesToRead = Math.Min(bytesToRead, bytesPerPacket)

                                Dim localBytes As New List(Of Byte)
                                'Read memory to datalist (that one has count-few bytes)!
                                ret = ReadMemory(master, loadAddress, bytesToRead, localBytes, False, progressCallback)

                                If ret = ConnectStatus.CONNECT_STATUS_SUCCESS Then
                                    dataList.AddRange(localBytes)
                                    byteLength += localBytes.Count
                                    loadAddress += localBytes.Count
                                Else
                                    Exit Do
                                End If
                                localBytes.Clear()
                            End If
                        End SyncLock
                    Loop

                    isFirstTime = False
                Loop While ret <> ConnectStatus.CONNECT_STATUS_SUCCESS AndAlso _reconnectCount < _reconnectAttempts

                If Me._remoteKeepAliveTimer IsNot Nothing Then
                    Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
                End If

                ' A short result on a bridged read of the far device moves to the next
                ' alternate path and starts the read over there.
                If dataList.Count <> count And _connParms.IsBridgeConnect And Not disableAlternatePaths And Not readHostMemory Then
                    'We did not get the requested number of bytes
                    If GetNextAltPath() Then
                        'Let's try the alternate port
                        Return ReadDevice(startAddress, count, readHostMemory, disableAlternatePaths, Nothing)
                    End If
                End If
            Else
                If master Is Nothing Then
                    log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. master Is Nothing = True", startAddress)
                Else
                    If Me.Enabled = False Then
                        log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. Connection Enabled = False", startAddress)
                    End If
                End If
            End If

            If count > 0 AndAlso dataList.Count <> count Then
                log.ErrorFormat("ReadDevice Error.  Address 0x{0:X}. Expected {1} bytes. Received {2}", startAddress, count, dataList.Count)
            End If
        Finally
            retVal = New DeviceReadData(dataList, startAddress, isLittleEndian, ret)
        End Try

        Return retVal
    End Function

    Public Function ReadHoldingRegister(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of UInt16) Implements IConnection.ReadHoldingRegister
        Dim cntrlID As ControllerSelection = GetControllerID(_modbusAddress)
        Return ReadHoldingRegister(startAddress, numberOfPoints, cntrlID)
    End Function

    Public Function ReadHoldingRegister(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                                        ByVal controllerID As ControllerSelection) As IEnumerable(Of UInt16) Implements IConnection.ReadHoldingRegister
        Dim dataList As New List(Of UInt16)
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                If EventUtils.DebugCommunications Then
                    log.DebugFormat("ReadHoldingRegister: startAddr=0x{0:X}, Count={1} for {2}", startAddress, numberOfPoints, controllerID)
                End If

                _reconnectCount = 0
                ReadHoldingRegister(master, startAddress, numberOfPoints, dataList, controllerID)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        If numberOfPoints > 0 AndAlso dataList.Count <> numberOfPoints Then
            log.ErrorFormat("Read Holding Register Error.  Address 0x{0:X}. Expected {1} registers. Received {2}", startAddress, numberOfPoints, dataList.Count)
        End If

        Return dataList
    End Function

    Public Function WriteHoldingRegister(ByVal startAddress As UInt16, ByVal dataList As IEnumerable(Of UInt16)) As Boolean Implements IConnection.WriteHoldingRegister
        Dim retVal As Boolean = False
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                _reconnectCount = 0
                Do
                    retVal = WriteHoldingRegister(master, startAddress, dataList)
                    If retVal = False Then
                        If master.IsLogonRequired AndAlso DoDeviceLogon(master) Then
                            _reconnectCount = -1 'Retry once after the logon
                        Else
                            ' No increment follows here, so Int32.MaxValue itself can be used.
                            ' After a successful logon, -1 only keeps the loop going for
                            ' another write.
                            _reconnectCount = Int32.MaxValue
                        End If
                    End If
                Loop Until (retVal = True OrElse _reconnectCount > _reconnectAttempts)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End If

        Return retVal
    End Function

    Public Function ReadInputRegisters(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of UInt16) Implements IConnection.ReadInputRegisters
        Dim cntrlId As ControllerSelection = GetControllerID(_modbusAddress)
        Return ReadInputRegisters(startAddress, numberOfPoints, cntrlId)
    End Function

    Public Function ReadInputRegisters(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                                       ByVal controllerID As ControllerSelection) As IEnumerable(Of UInt16) Implements IConnection.ReadInputRegisters

        Dim dataList As New List(Of UInt16)
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                If EventUtils.DebugCommunications Then
                    log.DebugFormat("ReadInputRegisters: startAddr=0x{0:X}, Count={1}", startAddress, numberOfPoints)
                End If

                _reconnectCount = 0
                ReadInputRegisters(master, startAddress, numberOfPoints, dataList, controllerID)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        If numberOfPoints > 0 AndAlso dataList.Count <> numberOfPoints Then
            log.ErrorFormat("Read Input Register Error.  Address 0x{0:X}. Expected {1} registers. Received {2}", startAddress, numberOfPoints, dataList.Count)
        End If

        Return dataList

    End Function

    Public Function ReadCoils(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As IEnumerable(Of Boolean) Implements IConnection.ReadCoils
        Dim cntrlID As ControllerSelection = GetControllerID(_modbusAddress)
        Return ReadCoils(startAddress, numberOfPoints, cntrlID)
    End Function

    Public Function ReadCoils(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                              ByVal controllerID As ControllerSelection) As IEnumerable(Of Boolean) Implements IConnection.ReadCoils
        Dim dataList As New List(Of Boolean)
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                If EventUtils.DebugCommunications Then
                    log.DebugFormat("ReadCoils: startAddr=0x{0:X}, Count={1}", startAddress, numberOfPoints)
                End If

                _reconnectCount = 0
                ReadCoils(master, startAddress, numberOfPoints, dataList, controllerID)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        If numberOfPoints > 0 AndAlso dataList.Count <> numberOfPoints Then
            log.ErrorFormat("Read Coils Error.  Address 0x{0:X}. Expected {1} registers. Received {2}", startAddress, numberOfPoints, dataList.Count)
        End If

        Return dataList

    End Function

    Public Function StayInBootCommand() As Boolean
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                Return (SendBootCommand(master))
            End SyncLock
        Else
            Return False
        End If
    End Function

    Public Function Connect() As Boolean Implements IConnection.Connect
        Using log.VerboseCall()
            Dim ret As Boolean = True
            ' Set first because GetMaster creates a connection only while Valid is True.
            Me.Valid = True 'We got this far, so we can say that the connection is valid

            If _connectionHost.HostType = HostType.Remote Then
                'Make sure we have a tcp/ip connection first
                Dim master As IDeviceConnection = GetMaster()
                If master IsNot Nothing Then _remoteKeepAliveTimer.Enabled = True
            End If

            If _connParms.IsBridgeConnect Then
                'Since the device being bridge connected to may be serial and we do not know it's bridge
                'address up front, just try reading the bridge address - if we can't read it, assume we cannot make a bridge
                'Don't return false b/c the user may want to look at other
                'Tables in BESTCOMS like Device Status that doesn't need a bridge connection to not be valid,
                'just certain tables.  If DvcIsValid returns false, cannot see any of the tables at all.  So we only
                'want to check the table that fails in the reading when a bridged device can't be connected to correctly
                'So set it to true so the other tables can be seen.
                If ReadDevice(BridgeTableAddress, 4).Count <> 4 Then
                    ret = False
                End If
            Else
                Try
                    ret = False
                    Dim master As IDeviceConnection = GetMaster()
                    ' Success means the device answered the table-of-tables request; any
                    ' exception counts as failure.
                    If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled AndAlso Not ReadTableOfTablesRequest(master) Is Nothing Then
                        ret = True
                    End If

                Catch ex As Exception
                    log.Error(ex)
                    ret = False
                End Try
            End If

            Me.Valid = ret

            Return ret
        End Using

    End Function

    ''' <summary>
    ''' Reference-counted: only the last instance using the shared connection disposes it and
    ''' marks the state NotConnected.
    ''' </summary>
    Public Sub Disconnect() Implements IConnection.Disconnect
        Using log.VerboseCall()
            If _currentMaster IsNot Nothing Then

                SyncLock _currentMaster
                    log.VerboseFormat("ModbusConnection::Disconnect {0}", _currentMaster.Name)
                    _currentMaster.ConnectionCount -= 1

                    If _currentMaster.ConnectionCount < 1 Then
                        DisposeMaster(_currentMaster)
                        _currentMaster = Nothing
                        _connState = ConnectionState.NotConnected
                    End If
                End SyncLock
            End If
            If _remoteKeepAliveTimer IsNot Nothing Then _remoteKeepAliveTimer.Enabled = False
        End Using
    End Sub

    Public Function GetDeviceTable(ByVal tableName As String) As IDeviceTable Implements IConnection.GetDeviceTable
        If IsBridgeConnect() Then
            Return DeviceTableFactory.GetConcreteTable(Me.BridgeTableOfTables, tableName)
        Else
            Return DeviceTableFactory.GetConcreteTable(Me.TableOfTables, tableName)
        End If
    End Function

    Public Function GetTableOfTablesInfo() As TableOfTablesInfo Implements IConnection.GetTableOfTablesInfo
        Dim totInfo As New TableOfTablesInfo
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            Try
                _retries = 0
                totInfo = GetTableOfTables(master)
            Catch ex As SocketException
                log.Error(ex)
                Throw New SystemException(MLString.ml_string(74, "Socket Exception"), ex)
            End Try

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        Return totInfo
    End Function

    ''' <summary>
    ''' Clears the cached buffer addresses so the lookup runs again against the current table of
    ''' tables. Returns True only if all four came back non-zero.
    ''' </summary>
    Public Function BridgeConnectSupported() As Boolean Implements IConnection.BridgeConnectSupported
        'Reset Variables to 0 to begin again
        Me._dgmReceiveAddress = 0
        Me._dgmSendAddress = 0
        Me._dpmSendAddress = 0
        Me._bridgeWriteEnableAddress = 0

        GetBridgeTableAdresses()

        'check if bridge address has been assigned a valid address
        If Not (Me._dgmReceiveAddress = 0 Or Me._dgmSendAddress = 0 Or Me._dpmSendAddress = 0 Or Me._bridgeWriteEnableAddress = 0) Then
            Return True
        Else
            'If parameters have not changed at some point they have not assigned a valid address
            Return False
        End If

    End Function

    Public Function ReadSlaveInfo(ByVal slaveCommand As Byte) As List(Of Byte) Implements IConnection.ReadSlaveInfo
        Dim dataList As New List(Of Byte)()
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                _reconnectCount = 0
                Me.ReadSlaveInfo(master, slaveCommand, dataList)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        Return dataList
    End Function

    Public Function GetEthernetConfiguration(ByVal slaveCommand As Byte) As EthernetConfiguration Implements IConnection.GetEthernetConfiguration
        Dim dataList As New List(Of Byte)()
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing Then
            SyncLock master
                _reconnectCount = 0
                Me.ReadSlaveInfo(master, slaveCommand, dataList)
            End SyncLock

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        Return EthernetConfigurationFactory.Parse(dataList)
    End Function

    Public Function SetEthernetConfiguration(ByVal slaveCommand As Byte, ByVal config As EthernetConfiguration) As Boolean Implements IConnection.SetEthernetConfiguration
        Dim retval As Boolean = False

        Dim dataList As List(Of Byte) = EthernetConfigurationFactory.DeParse(config)

        If dataList.Count > 0 Then
            Dim master As IDeviceConnection = GetMaster()
            If master IsNot Nothing Then
                SyncLock master
                    ' The write is repeated once, and only when the failure marked the
                    ' connection as needing logon and the user then logged on. The same
                    ' pattern appears in the other Set methods and FileOperationsCommand.
                    retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                    'handle a device requiring a logon
                    If master.IsLogonRequired Then
                        If Me.DoDeviceLogon(master) Then
                            retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                        End If
                    End If
                End SyncLock
            End If

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End If

        Return retval
    End Function

    Public Function GetComPortConfiguration(ByVal slaveCommand As Byte) As ComPortConfiguration Implements IConnection.GetComPortConfiguration
        Dim dataList As New List(Of Byte)()
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing Then
            SyncLock master
                _reconnectCount = 0
                Me.ReadSlaveInfo(master, slaveCommand, dataList)
            End SyncLock
            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        Return ComPortConfigurationFactory.Parse(dataList)
    End Function

    Public Function SetComPortConfiguration(ByVal slaveCommand As Byte, ByVal config As ComPortConfiguration) As Boolean Implements IConnection.SetComPortConfiguration
        Dim retval As Boolean = False

        Dim dataList As List(Of Byte) = ComPortConfigurationFactory.DeParse(config)

        If dataList.Count > 0 Then
            Dim master As IDeviceConnection = GetMaster()
            If master IsNot Nothing Then
                SyncLock master
                    retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                    'handle a device requiring a logon
                    If master.IsLogonRequired Then
                        If Me.DoDeviceLogon(master) Then
                            retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                        End If
                    End If
                End SyncLock
            End If

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End If

        Return retval
    End Function

    Public Function GetSlaveAddressConfiguration(ByVal slaveCommand As Byte) As SlaveAddressConfiguration Implements IConnection.GetSlaveAddressConfiguration
        Dim dataList As New List(Of Byte)()
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing Then
            SyncLock master
                _reconnectCount = 0
                ReadSlaveInfo(master, slaveCommand, dataList)
            End SyncLock
            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If
        End If

        Return SlaveAddressFactory.Parse(dataList)
    End Function

    Public Function SetSlaveAddressConfiguration(ByVal slaveCommand As Byte, ByVal config As SlaveAddressConfiguration) As Boolean Implements IConnection.SetSlaveAddressConfiguration
        Dim retval As Boolean = False

        Dim dataList As List(Of Byte) = SlaveAddressFactory.DeParse(config)

        If dataList.Count > 0 Then
            Dim master As IDeviceConnection = GetMaster()
            If master IsNot Nothing Then
                SyncLock master
                    retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                    'handle a device requiring a logon
                    If master.IsLogonRequired Then
                        If Me.DoDeviceLogon(master) Then
                            retval = Me.WriteSlaveInfo(master, slaveCommand, dataList)
                        End If
                    End If

                    If retval Then
                        'update Host side components
                        For Each modBusAddress As ModBusAddressEntry In _connectionHost.ModBusList
                            ' ElseIf updates each entry at most once, so a chain of changes
                            ' does not cascade. Example: slave 1 moves from 10 to 11 and slave
                            ' 2 from 11 to 12. An entry at 10 becomes 11 and one at 11 becomes
                            ' 12, rather than both ending at 12.
                            If modBusAddress.Address = config.SlaveAddress1.currentAddress Then
                                modBusAddress.Address = config.SlaveAddress1.newAddress
                            ElseIf modBusAddress.Address = config.SlaveAddress2.currentAddress Then
                                modBusAddress.Address = config.SlaveAddress2.newAddress
                            End If
                        Next

                        If Me._modbusAddress = config.SlaveAddress1.currentAddress Then
                            Me._modbusAddress = config.SlaveAddress1.newAddress
                        ElseIf Me._modbusAddress = config.SlaveAddress2.currentAddress Then
                            Me._modbusAddress = config.SlaveAddress2.newAddress
                        End If

                        ' Persists the new addresses so the host keeps reaching the devices
                        ' after this change.
                        _connectionHost.Save()

                    End If

                End SyncLock
            End If

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End If

        Return retval
    End Function

    Public Function FileOperationsCommand(ByVal command As FileOperationCommands, ByVal payload As IFileOperationsPayload) As IFileOperationsPayload Implements IConnection.FileOperationsCommand
        Dim dateformat As String = DateTimeUtils.GetGeneralFormatWithMsec()
        Dim dataList As New List(Of Byte)()

        If payload.Valid Then 'If the command was invalid there is no point in trying to send it

            Dim master As IDeviceConnection = GetMaster()

            If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
                SyncLock master
                    Me.SendFileOperationCommand(master, command, payload, dataList)
                    'handle a device requiring a logon
                    If master.IsLogonRequired Then
                        If Me.DoDeviceLogon(master) Then
                            Me.SendFileOperationCommand(master, command, payload, dataList)
                        End If
                    End If
                End SyncLock
            End If

            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End If

        ' An invalid payload or a failed send parses an empty list.
        Return StatusResponsePayload.Parse(dataList)
    End Function

#End Region

#Region "Private Read Functions"

    Private Sub ReadTableProductInfo()

        Try
            Dim prodInfoEntry As TableEntry = Nothing

            ' On a bridge connection, TableOfTables loads the bridged table, so the
            ' product-info entry comes from the bridged device.
            If Me.TableOfTables IsNot Nothing Then
                If IsBridgeConnect() Then
                    If Me.BridgeTableOfTables IsNot Nothing Then
                        prodInfoEntry = Me.BridgeTableOfTables.GetEntry(PRODUCT_INFO)
                    End If
                Else
                    prodInfoEntry = Me.TableOfTables.GetEntry(PRODUCT_INFO)
                End If

                If prodInfoEntry IsNot Nothing Then
                    _productInfo = New ProductInfoTable()
                    _productInfo.Initialize(Me)
                    _productInfo.Load(prodInfoEntry.StartAddress, prodInfoEntry.ByteCount)
                End If
            End If
        Catch ex As Exception
            log.Error(ex)
            _productInfo = Nothing
            ' Cleared before rethrowing so the next access of ProductInfoTable tries again.
            Throw
        Finally
            If Me._remoteKeepAliveTimer IsNot Nothing Then
                Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads the data device table for "MAIN STATES" and set the Controller1 and 2 addresses 
    ''' </summary>
    ''' <remarks>If the table is not in this database then the addresses will be default to 0</remarks>
    Private Sub GetControllerAddresses()
        ' Runs only once: the flag below is set even when the table is absent, which leaves
        ' both addresses at 0.
        Dim table As IDeviceTable = GetDeviceTable("MAIN STATES")

        If table IsNot Nothing AndAlso TypeOf (table) Is StateTable Then
            table.Load()
            _address1 = DirectCast(table, StateTable).Controller1Address
            _address2 = DirectCast(table, StateTable).Controller2Address
        End If

        _controllerAddressInitialized = True
    End Sub

    Private Function GetControllerAddress(ByVal controllerID As ControllerSelection) As Byte
        ' ControllerSelection.Default, and any value not listed, keeps this connection's own
        ' Modbus address.
        Dim retval As Byte = _modbusAddress
        If _controllerAddressInitialized = False Then
            'Get the addresses (only once)
            GetControllerAddresses()
        End If

        Select Case controllerID
            Case ControllerSelection.Controller1
                retval = _address1
            Case ControllerSelection.Controller2
                retval = _address2
        End Select

        Return retval
    End Function

    Private Function GetControllerID(ByVal addr As Byte) As ControllerSelection
        Dim retVal As ControllerSelection = ControllerSelection.Default
        If _controllerAddressInitialized = False Then
            'Get the addresses (only once)
            GetControllerAddresses()
        End If

        ' Controller1 wins when both controller addresses are equal.
        If addr.Equals(_address1) Then
            retVal = ControllerSelection.Controller1
        ElseIf addr.Equals(_address2) Then
            retVal = ControllerSelection.Controller2
        End If

        Return retVal
    End Function

    Private Function VerifyWrite(ByVal startAddress As UInt32, ByVal writtenData As IEnumerable(Of Byte)) As Boolean

        ' Empty data verifies as True without a read, and a short read-back counts as a
        ' mismatch.
        If writtenData.Count > 0 Then
            If EventUtils.DebugCommunications Then
                log.DebugFormat("VerifyWrite: startAddr=0x{0:X}, byteCount={1}", startAddress, writtenData.Count)
            End If

            Dim verificationData = New List(Of Byte)
            ReadMemory(GetMaster(), startAddress, writtenData.Count, verificationData)

            If verificationData.Count = writtenData.Count Then
                For i As Integer = 0 To writtenData.Count - 1
                    If writtenData(i) <> verificationData(i) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If

            Return True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Steps _currentAltBridge forward through _connectionHost.ModBusList to the next entry
    ''' marked as an alternate path. It then points this connection at that entry's Modbus
    ''' address and clears everything cached for the old path. If the very first search finds
    ''' nothing, the user is asked once whether to set up alternate paths. After OK, the search
    ''' restarts from the top, and _searchedOnce prevents asking again. It can show modal
    ''' dialogs from inside a transfer.
    ''' </summary>
    Private Function GetNextAltPath() As Boolean
        Dim retVal As Boolean = False
        Dim lastOk As Integer = _currentAltBridge
        _currentAltBridge += 1

        While _currentAltBridge < _connectionHost.ModBusList.Count
            If _connectionHost.ModBusList(_currentAltBridge).SelectedAsAlternatePath = True Then
                retVal = True

                'Set variables to 0 so when the next Alternate Path is selected
                'the program will not be trying to read and/or send data to port used by the old alternate path number
                Me._dgmReceiveAddress = 0
                Me._dgmSendAddress = 0
                Me._dpmSendAddress = 0
                Me._bridgeWriteEnableAddress = 0
                ' The zeroed retries reach the transport at the next GetMaster call.
                Me._modbusRetries = 0

                _productInfo = Nothing
                _tableOfTables = Nothing
                Me._reconnectCount = 0
                _retries = 0
                ' Writes into the parms object itself, so everything holding _connParms sees
                ' the new address.
                _connParms.ModBusAddress = _connectionHost.ModBusList(_currentAltBridge).Address
                Me._modbusAddress = _connParms.ModBusAddress
                Exit While
            End If
            _currentAltBridge += 1
        End While

        ' lastOk = -1 means no alternate path had been tried before this call.
        If _searchedOnce = False AndAlso Not (retVal) AndAlso (lastOk = -1) Then
            Dim msg As String = MLString.ml_string(75, "No successful bridge connection could be made. Do you want to specify an alternate path?")
            Dim res As Windows.Forms.DialogResult = CustomMessageBoxController.ShowMessage(Me.Owner, msg, "", MLString.ml_string(76, "Connection Unsuccessful"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, False, True)

            If res = Windows.Forms.DialogResult.Yes Then
                Using pathsDialog As New AlternatePaths()
                    If pathsDialog.ShowDialog(_connParms) = Windows.Forms.DialogResult.OK Then
                        _currentAltBridge = -1
                        _searchedOnce = True
                        Return GetNextAltPath()
                    End If
                End Using
            End If
        End If

        Return retVal
    End Function

    'ReadMemory Functions
    Private Sub RemoteKeepAlive_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Any failure is logged and swallowed so the AutoReset timer keeps firing.
        Try
            ' Read any register just to keep the link going 
            Dim master As IDeviceConnection = GetMaster()
            SyncLock master
                ReadTableOfTablesRequest(master)
            End SyncLock
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the range into requests of at most MAX_READ_SIZE (240) bytes, so
    ''' CByte(bytesToRead) always fits. A reply shorter than asked is accepted and the next
    ''' request starts where it ended; an empty reply stops the loop. Success requires
    ''' dataList.Count to equal byteCount, so the list must be empty on entry. After a partial
    ''' read, the bytes stay in dataList and an error status is returned.
    ''' </summary>
    Private Function ReadMemory(ByVal master As IDeviceConnection, ByVal startAddress As UInt32, ByVal byteCount As Integer, _
                                ByVal dataList As List(Of Byte), Optional ByVal blockBridgeCheck As Boolean = False, Optional ByVal progressCallback As IConnection.ReadDeviceProgressDelegate = Nothing) As ConnectStatus
        Dim ret As ConnectStatus = ConnectStatus.CONNECT_STATUS_ERROR
        Dim rm As ReadMemoryRequest
        Dim readMem As ReadMemoryResponse
        Dim st As New Diagnostics.Stopwatch()

        Try
            Dim currentByteCount As Integer = 0
            'use local variable so the startAddress parameter stays unchanged
            Dim currentStartAddress = startAddress

            _metrics.ConnLastLLReadTotal = 0
            _metrics.ConnLastLLTotalToRead = byteCount
            _metrics.ConnMaxReadSize = MAX_READ_SIZE
            _metrics.SizeOfLastPacket = 0

            While currentByteCount < byteCount
                Dim bytesToRead As Integer = byteCount - currentByteCount
                If bytesToRead > MAX_READ_SIZE Then
                    bytesToRead = MAX_READ_SIZE
                End If

                If EventUtils.DebugCommunications Then
                    log.DebugFormat("   ReadMemory: startAddr=0x{0:X}, byteCount={1}", currentStartAddress, bytesToRead)
                End If

                rm = New ReadMemoryRequest(CByte(_modbusAddress), currentStartAddress, CByte(bytesToRead))
                readMem = master.ExecuteCustomMessage(Of ReadMemoryResponse)(rm)

                If readMem.Data.Count = 0 AndAlso bytesToRead > 0 Then
                    log.DebugFormat("Read Memory Error.  Address 0x{0:X}. Expected {1} bytes. Received {2}", currentStartAddress, bytesToRead, readMem.Data.Count)
                    Exit While
                End If

                dataList.AddRange(readMem.Data)

                'We just read in data.count # of bytes and need to increase the address pointer and byte count too
                'appopriately!  Because we are getting piecemeal data and not all (as needed).  We do not need to increment
                'the data pointer (datalist).
                currentStartAddress += Convert.ToUInt32(readMem.Data.Count)
                currentByteCount += readMem.Data.Count

                _metrics.ConnLastLLReadTotal += readMem.Data.Count
                _metrics.ConnSizeOfLastLLRead = bytesToRead
                _metrics.ConnSizeOfLastRead = bytesToRead
                _metrics.ConnLLReadCount += 1
                _metrics.SizeOfLastPacket += readMem.MessageFrame.Length

                If progressCallback IsNot Nothing Then
                    progressCallback(readMem.Data.Count())
                End If
            End While

            If dataList.Count = byteCount Then
                ret = ConnectStatus.CONNECT_STATUS_SUCCESS
            End If
            ' Reaching here without a slave exception clears the logon flag;
            ' HandleSlaveException is what sets it.
            master.IsLogonRequired = False

        Catch ex As SlaveException
            ' A slave exception leaves ret as CONNECT_STATUS_ERROR. Unlike the other handlers,
            ' it keeps the bytes dataList already holds.
            HandleSlaveException(master, ex)
        Catch ex As TimeoutException
            ex.Data.Add("startAddress", startAddress.ToString("X"))
            ex.Data.Add("byteCount", byteCount)
            log.Error(ex)
            dataList.Clear()
            ret = ConnectStatus.CONNECT_STATUS_TIMEOUT
        Catch ex As SocketException
            log.ErrorFormat("Socket error code = {0}", ex.ErrorCode)
            log.Error(ex)
            dataList.Clear()
            Select Case ex.ErrorCode
                Case 10004, 10035, 10060
                    ret = ConnectStatus.CONNECT_STATUS_TIMEOUT
                Case Else
                    ret = ConnectStatus.CONNECT_STATUS_ERROR
            End Select
        Catch ex As Exception
            log.Error(ex)
            dataList.Clear()
            ret = ConnectStatus.CONNECT_STATUS_ERROR
        Finally
            rm = Nothing
            readMem = Nothing
            st.Stop()

        End Try

        If Me._remoteKeepAliveTimer IsNot Nothing Then
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        End If
        Return ret

    End Function

    Private Sub ReadHoldingRegister(ByVal master As IDeviceConnection, ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                                    ByVal dataList As List(Of UInt16), ByVal controllerID As ControllerSelection)
        Dim controllerAddr As Byte = GetControllerAddress(controllerID)
        dataList.AddRange(master.ReadHoldingRegisters(controllerAddr, startAddress, numberOfPoints))
    End Sub

    Private Sub ReadInputRegisters(ByVal master As IDeviceConnection, ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                                   ByVal dataList As List(Of UInt16), ByVal controllerID As ControllerSelection)
        Dim controllerAddr As Byte = GetControllerAddress(controllerID)
        dataList.AddRange(master.ReadInputRegisters(controllerAddr, startAddress, numberOfPoints))
    End Sub

    Private Sub ReadCoils(ByVal master As IDeviceConnection, ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16, _
                          ByVal dataList As List(Of Boolean), ByVal controllerID As ControllerSelection)
        Dim controllerAddr As Byte = GetControllerAddress(controllerID)
        dataList.AddRange(master.ReadCoils(controllerAddr, startAddress, numberOfPoints))
    End Sub

    Private Function ReadTableOfTablesRequest(ByVal master As IDeviceConnection) As TableOfTablesResponse
        If EventUtils.DebugCommunications Then
            log.DebugFormat("   ReadTableOfTablesRequest: modbusAddr={0}", _modbusAddress)
        End If

        Dim tot = New TableOfTablesRequest(CType(_modbusAddress, Byte))
        Return master.ExecuteCustomMessage(Of TableOfTablesResponse)(tot)
    End Function

    ''' <summary>
    ''' Reads the host's table of tables and, on bridge connections when getBridgeTable is set,
    ''' the bridged device's table as well. On any exception it calls itself again until
    ''' _retries exceeds _reconnectAttempts. With 3 attempts that makes 4 tries, after which
    ''' Valid is cleared, the host table is disposed, and the exception is rethrown.
    ''' GetTableOfTablesInfo resets _retries before calling.
    ''' </summary>
    Private Function GetTableOfTables(ByVal master As IDeviceConnection, Optional ByVal getBridgeTable As Boolean = False) As TableOfTablesInfo
        Dim totInfo As New TableOfTablesInfo

        Try
            'Send the message to the device
            Dim responseData As TableOfTablesResponse = ReadTableOfTablesRequest(master)
            'use start address of the table of tables (should be the same)
            totInfo.StartAddress = responseData.TotAddress
            totInfo.TableSize = responseData.TableSize
            If EventUtils.DebugCommunications Then
                log.VerboseFormat("TableOfTables  start 0x{0:x}, byteCount {1}", totInfo.StartAddress, totInfo.TableSize)
            End If
            'Note that the StartAddress comes from the ResponseData.TotAddress and we call Totv1.TotStartAddress at the end of the array
            _tableOfTables = New TableOfTables(totInfo.StartAddress, totInfo.TableSize)
            _tableOfTables.Initialize(Me)

            ' ReadDevice takes its byte order from master.IsLittleEndian, so this is set
            ' before Load; reads made from here on decode in the device's order.
            master.IsLittleEndian = _tableOfTables.IsLittleEndian()
            _tableOfTables.Load()

            'If over bridge, we need to read the 4 bytes that provide the start address for the bridgeTable
            If IsBridgeConnect() Then
                If getBridgeTable Then
                    Dim bridgeTableOfTablesInfo As New TableOfTablesInfo
                    Dim dataReadData As DeviceReadData = ReadDevice(_connParms.BridgeTableAddress, 4, False)
                    If dataReadData.Count = 4 Then
                        bridgeTableOfTablesInfo.StartAddress = dataReadData.ReadUInt32(0)
                        bridgeTableOfTablesInfo.TableSize = 2000 '2000 because it is greater than the necessary size and cannot produce an error
                        'and bridgeTableOfTablesInfo.tableSize must be specifed in order to init the bridge table - for now manualy sets it to say 2000 since
                        'we dont know it
                        If EventUtils.DebugBridgeCommunications Then
                            log.VerboseFormat("Bridge TableOfTables  start 0x{0:x}.  size {1} bytes", bridgeTableOfTablesInfo.StartAddress, bridgeTableOfTablesInfo.TableSize)
                        End If
                        _bridgeTables = New BridgeTableOfTables(bridgeTableOfTablesInfo.StartAddress, bridgeTableOfTablesInfo.TableSize)
                        _bridgeTables.Initialize(Me)
                        _bridgeTables.Load()
                    End If
                End If

            End If

        Catch ex As Exception
            _retries += 1
            log.Error(ex)

            'retry if necessary
            If _retries <= _reconnectAttempts Then
                Return GetTableOfTables(GetMaster, getBridgeTable)
            Else
                'for some reason we cant load the t.o.t-kill the thing.
                Me.Valid = False
                If _tableOfTables IsNot Nothing Then
                    _tableOfTables.Dispose()
                End If
                _tableOfTables = Nothing
                log.Warn("Unable to load TableOfTables")
                Throw
            End If
        End Try

        If Me._remoteKeepAliveTimer IsNot Nothing Then
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        End If
        _reconnectCount = 0
        Return totInfo

    End Function


#End Region

#Region "Private Write Functions"

    Private Function WriteMemory(ByVal master As IDeviceConnection, ByVal startAddress As UInt64, ByVal byteCount As Int32, _
                                 ByVal dataList As List(Of Byte)) As Boolean

        Dim result As Boolean = False

        Try
            Dim writeMem As WriteMemoryRequest
            Dim data As New List(Of Byte)
            ' Uses the same 240-byte split as reads, so 500 bytes go out as 240, 240 and 20. A
            ' byteCount of 0 sends nothing and returns True. If a later chunk fails, the
            ' chunks already sent stay written.
            Dim numItterations As Integer = CInt(Math.Ceiling(byteCount / MAX_READ_SIZE))
            Dim numBytes As Integer = MAX_READ_SIZE
            Dim address As UInt64 = startAddress

            For i As Integer = 1 To numItterations
                If i = numItterations Then
                    numBytes = byteCount - (numItterations - 1) * MAX_READ_SIZE
                End If

                Dim tempData() As Byte = CollectionUtility.Slice(Of Byte)(dataList, (i - 1) * MAX_READ_SIZE, numBytes)
                data.Clear()
                data.AddRange(tempData)
                ' CByte(numBytes) fits because numBytes never exceeds MAX_READ_SIZE.
                writeMem = New WriteMemoryRequest(CByte(_modbusAddress), address, CByte(numBytes), data)
                master.ExecuteCustomMessage(Of WriteMemoryResponse)(writeMem)
                address += Convert.ToUInt32(numBytes)
                _metrics.ConnLLWriteCount += 1
                _metrics.ConnSizeOfLastLLWrite = writeMem.MessageFrame.Length
                _metrics.ConnSizeOfLastWrite = writeMem.MessageFrame.Length
            Next

            master.IsLogonRequired = False
            result = True
        Catch ex As SlaveException
            HandleSlaveException(master, ex)
        Catch ex As Exception
            log.Error(ex)
        End Try

        If Me._remoteKeepAliveTimer IsNot Nothing Then
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        End If
        Return result
    End Function

    Private Sub ReadSlaveInfo(ByVal master As IDeviceConnection, ByVal slaveCommand As Byte, ByVal dataList As List(Of Byte))
        Try
            Dim request As New GetSlavesRequest(CByte(_modbusAddress), slaveCommand)
            Dim response As GetSlavesResponse = master.ExecuteCustomMessage(Of GetSlavesResponse)(request)

            dataList.AddRange(response.Data)

            master.IsLogonRequired = False

        Catch ex As SlaveException
            HandleSlaveException(master, ex)
        Catch ex As Exception
            log.Error(ex)
            dataList.Clear()
        End Try

        If Me._remoteKeepAliveTimer IsNot Nothing Then
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        End If
    End Sub

    Private Function WriteSlaveInfo(ByVal master As IDeviceConnection, ByVal slaveCommand As Byte, ByVal dataList As List(Of Byte)) As Boolean
        Dim result As Boolean = False

        Try
            Dim request As New SetSlavesRequest(CByte(_modbusAddress), slaveCommand, dataList)
            log.VerboseFormat("SetSlavesRequest - {0}", StringUtility.Join(" ", request.MessageFrame))

            master.ExecuteCustomMessage(Of SetSlavesResponse)(request)

            master.IsLogonRequired = False
            result = True
        Catch ex As SlaveException
            HandleSlaveException(master, ex)
        Catch ex As Exception
            log.Error(ex)
        End Try

        If Me._remoteKeepAliveTimer IsNot Nothing Then
            Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
        End If

        Return result
    End Function

    Private Function SendFileOperationCommand(ByVal master As IDeviceConnection, ByVal command As FileOperationCommands, ByVal payload As IFileOperationsPayload, ByVal dataList As List(Of Byte)) As Boolean
        Dim result As Boolean = False
        Try
            Dim request As New FileTransferRequest(CByte(_modbusAddress), CByte(CInt(command)), payload.Payload)
            Dim response As FileTransferResponse = master.ExecuteCustomMessage(Of FileTransferResponse)(request)
            dataList.AddRange(response.Payload)
            result = True
            master.IsLogonRequired = False
        Catch ex As SlaveException
            HandleSlaveException(master, ex)
        Catch ex As Exception
            log.Error(ex)
        End Try

        Return result
    End Function

    Private Function SendBootCommand(ByVal master As IDeviceConnection) As Boolean
        Dim result As Boolean = False

        Try
            Dim request As New StayInBootRequest(CByte(_modbusAddress))
            Dim response As StayInBootResponse = master.ExecuteCustomMessage(Of StayInBootResponse)(request)
            ' Only a reply whose Command equals 66 counts as success. Exceptions, slave
            ' exceptions included, return False without touching the logon flag.
            If response.Command = 66 Then
                result = True
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return result

    End Function

#End Region

#Region "Connection State Methods"

    ''' <summary>
    ''' Returns the connection shared by all instances that use the same link. Serial hosts
    ''' match on COM port, remote hosts on any remote entry, Ethernet hosts on the same IP
    ''' address and protocol, and USB hosts on the same GUID. Each instance that takes a
    ''' connection adds 1 to its ConnectionCount, and Disconnect disposes the connection when
    ''' the count drops below 1. A new connection is created only while Valid is True, and a
    ''' closed or invalid one is replaced, and disposed once no other instance holds it.
    ''' </summary>
    Private Function GetMaster() As IDeviceConnection

        If _connectionHost Is Nothing Then
            Return Nothing
        End If

        Try
            If _currentMaster Is Nothing AndAlso _connParms IsNot Nothing Then
                'see if we have a connection that matches...
                For Each kvp As KeyValuePair(Of IConnectionParms, IDeviceConnection) In _connectionList
                    If kvp.Key.ConnectionMethod = _connParms.ConnectionMethod Then
                        Select Case kvp.Key.ConnectionMethod
                            Case ConnectionMethod.Serial, ConnectionMethod.Remote
                                'Prevents serial connection cannot use the remote address
                                'and remote connection cannot use serial address
                                If Not ((_connectionHost.HostType = HostType.Serial And kvp.Key.ConnectionHost.HostType = HostType.Serial) _
                                Or (_connectionHost.HostType = HostType.Remote And kvp.Key.ConnectionHost.HostType = HostType.Remote)) Then
                                    Continue For
                                End If

                                ' Serial entries must name the same COM port, while a remote
                                ' host takes a remote entry whatever its port.
                                If _connParms.SerialConnection.ComPort = kvp.Key.SerialConnection.ComPort Then
                                    _currentMaster = kvp.Value
                                    If _currentMaster IsNot Nothing Then
                                        _currentMaster.ConnectionCount += 1
                                    End If
                                Else
                                    If _connectionHost.HostType = HostType.Remote Then
                                        _currentMaster = kvp.Value
                                        If _currentMaster IsNot Nothing Then
                                            _currentMaster.ConnectionCount += 1
                                        End If
                                    Else
                                        'check another
                                        Continue For
                                    End If
                                End If

                            Case ConnectionMethod.Ethernet
                                'Updated frame number 428
                                'Devices with same IP address but different protocols should be on different TCP/IP connections
                                'Previously devices with same IP address were going to the same TCP/IP connection so 
                                'protocol type was not being registered for devices with the same IP address.
                                'This previous way caused cross talk issues
                                If Not (_connectionHost.HostType = HostType.Ethernet And kvp.Key.ConnectionHost.HostType = HostType.Ethernet) Then
                                    Continue For
                                End If

                                If Not (DirectCast(_connectionHost, EthernetHost).Protocol = DirectCast(kvp.Key.ConnectionHost, EthernetHost).Protocol And DirectCast(_connectionHost, EthernetHost).IPAddressText = DirectCast(kvp.Key.ConnectionHost, EthernetHost).IPAddressText) Then
                                    Continue For
                                End If
                                _currentMaster = kvp.Value
                                If _currentMaster IsNot Nothing Then
                                    _currentMaster.ConnectionCount += 1
                                End If

                            Case ConnectionMethod.USB
                                If _connectionHost.HostType = HostType.USB AndAlso kvp.Key.ConnectionHost.HostType = HostType.USB AndAlso _
                                DirectCast(_connectionHost, USBHost).HostGuid = DirectCast(kvp.Key.ConnectionHost, USBHost).HostGuid Then
                                    _currentMaster = kvp.Value
                                    If _currentMaster IsNot Nothing Then
                                        _currentMaster.ConnectionCount += 1
                                    End If
                                End If

                        End Select
                    End If
                Next
            End If

            ' Valid gates creation, which is why Connect sets Valid before its first GetMaster
            ' call.
            If Me.Valid AndAlso _currentMaster Is Nothing Then
                Using log.VerboseCall()
                    log.Verbose("Create new connection")
                    _currentMaster = New DeviceConnection(_connectionHost, _receiveTimeout)
                    If _currentMaster IsNot Nothing AndAlso _currentMaster.IsValid Then
                        _currentMaster.ConnectionCount += 1
                        If Not (_connParms Is Nothing) Then
                            If _tableOfTables IsNot Nothing Then
                                _currentMaster.IsLittleEndian = _tableOfTables.IsLittleEndian()
                                log.VerboseFormat("IsLittleEndian: {0}", _currentMaster.IsLittleEndian)
                            End If

                            _connectionList.Add(New KeyValuePair(Of IConnectionParms, IDeviceConnection)(_connParms, _currentMaster))
                        End If

                        ' A new Ethernet connection takes the enabled state of other-protocol
                        ' connections to the same IP. This matches ToggleCommunications, which
                        ' switches all of them together.
                        If _connectionHost.HostType = HostType.Ethernet AndAlso _currentMaster IsNot Nothing Then
                            'Enable/disable other protocoles on this connection as well
                            For Each Kvp As KeyValuePair(Of IConnectionParms, IDeviceConnection) In _connectionList
                                If Kvp.Key.ConnectionMethod = ConnectionMethod.Ethernet AndAlso _
                                DirectCast(_connectionHost, EthernetHost).IPAddressText = DirectCast(Kvp.Key.ConnectionHost, EthernetHost).IPAddressText _
                                And Not (DirectCast(_connectionHost, EthernetHost).Protocol = DirectCast(Kvp.Key.ConnectionHost, EthernetHost).Protocol) Then
                                    _currentMaster.IsConnectionEnabled = Kvp.Value.IsConnectionEnabled
                                End If
                            Next
                        End If
                        _newMasters += 1
                    Else
                        DisposeMaster(_currentMaster)
                    End If
                End Using
            End If

            If _currentMaster IsNot Nothing Then
                If _currentMaster.IsValid = False OrElse _currentMaster.IsOpen = False Then
                    'if the connection is invalid, get rid of it
                    Using log.VerboseCall()
                        _currentMaster.ConnectionCount -= 1
                        If _currentMaster.ConnectionCount < 1 Then
                            DisposeMaster(_currentMaster)
                        Else
                            _connectionList.RemoveAll(Function(entry) entry.Value Is _currentMaster)
                        End If
                        log.Verbose("Current connection is not valid. Create new connection")
                        _currentMaster = New DeviceConnection(_connectionHost, _receiveTimeout)
                        If _currentMaster IsNot Nothing AndAlso _currentMaster.IsValid Then
                            _currentMaster.ConnectionCount = 1
                            _connectionList.Add(New KeyValuePair(Of IConnectionParms, IDeviceConnection)(_connParms, _currentMaster))
                            _newMasters += 1
                        Else
                            DisposeMaster(_currentMaster)
                            _currentMaster = Nothing
                        End If
                    End Using
                End If
                If _currentMaster IsNot Nothing AndAlso _currentMaster.IsValid Then
                    ' Transport settings are reapplied on every call. Changes from
                    ' NotifyAppSettingsChange, or the zeroed retries from GetNextAltPath, take
                    ' effect at the next transfer. On a shared connection, the last caller's
                    ' values win.
                    _currentMaster.Transport.Retries = _modbusRetries
                    _currentMaster.Transport.ReadTimeout = _receiveTimeout
                    _currentMaster.Transport.WriteTimeout = 5000
                End If
            End If

            If (_currentMaster IsNot Nothing) AndAlso (_currentMaster.IsValid) Then
                ' The connection reports into this instance's metrics, so a shared connection
                ' reports to whichever instance fetched it last.
                _currentMaster.Metrics = _metrics
            End If

            Return _currentMaster

        Catch ex As System.UnauthorizedAccessException
            'Handles the Access to Port "COM ##" is denied error
            log.Error(ex)
            DisposeMaster(_currentMaster)
            Return Nothing

        Catch ex As Exception
            log.Error(ex)
            Return Nothing
        Finally
            ' _connState reflects the outcome of the latest GetMaster call, including calls
            ' that ended in an exception.
            If _currentMaster IsNot Nothing Then
                _connState = ConnectionState.Connected
            Else
                _connState = ConnectionState.NotConnected
            End If
        End Try
    End Function

    ''' <summary>
    ''' Removes the connection from the shared list, disposes it, disconnects the host, and sets
    ''' the ByRef argument to Nothing. Passing _currentMaster therefore also clears that field.
    ''' </summary>
    Private Sub DisposeMaster(ByRef master As IDeviceConnection)
        Using log.VerboseCall()
            Try
                If Not (master Is Nothing) Then
                    For i As Integer = 0 To _connectionList.Count - 1
                        If _connectionList(i).Value Is master Then
                            _connectionList.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    master.Dispose()
                    _connectionHost.Disconnect()
                    GC.SuppressFinalize(master)
                End If
                master = Nothing
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Every exception, SlaveException included, is logged and swallowed, so this path never
    ''' sets IsLogonRequired itself. The public retry loop acts only on a flag left by an
    ''' earlier transfer.
    ''' </summary>
    Private Function WriteHoldingRegister(ByVal master As IDeviceConnection, ByVal startAddress As UInt16, ByVal datalist As IEnumerable(Of UInt16)) As Boolean
        Dim result As Boolean = False
        Try
            master.WriteMultipleRegisters(CType(_modbusAddress, Byte), startAddress, datalist.ToArray())
            result = True
        Catch ex As Exception
            log.Error(ex)
        End Try

        Return result
    End Function

#End Region

#Region " Properties "

    Public Property Enabled() As Boolean

    Public Property ModbusAddress() As Integer
        Get
            Return _modbusAddress
        End Get
        Set(ByVal value As Integer)
            _modbusAddress = value

            ' Tables read from the old address no longer apply, so they are reloaded lazily
            ' from the new one.
            _productInfo = Nothing
            _tableOfTables = Nothing
            _ramPasswordTable = Nothing
        End Set
    End Property

    Public ReadOnly Property ControllerType() As String Implements IConnection.ControllerType
        Get
            Dim retval As String = "ECM"

            If _connParms.ConnectionMethod <> ConnectionMethod.Remote Then
                Try
                    retval = Me.ProductInfoTable.ControllerType.Trim()
                Catch ex As Exception
                    log.Error(ex)
                End Try
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property GetMaxDataSize() As Integer Implements IConnection.GetMaxDataSize
        Get
            Return MAX_READ_SIZE
        End Get
    End Property


    Public Property Valid() As Boolean Implements IConnection.Valid

    Friend ReadOnly Property ProductInfoTable() As ProductInfoTable
        Get
            If _productInfo Is Nothing Then
                ReadTableProductInfo()
            End If
            Return _productInfo
        End Get
    End Property

    Friend ReadOnly Property BridgeTableOfTables() As TableOfTables
        Get
            ' Loads lazily. GetTableOfTables(master, True) reloads the host table as well
            ' before reading the bridged one.
            If _bridgeTables Is Nothing AndAlso IsBridgeConnect() Then
                Dim master As IDeviceConnection = GetMaster()

                If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
                    Try
                        Me.GetTableOfTables(master, True)
                    Catch ex As SocketException
                        log.Error(ex)
                        Throw New SystemException(MLString.ml_string(74, "Socket Exception"), ex)
                    End Try

                    If Me._remoteKeepAliveTimer IsNot Nothing Then
                        Me._remoteKeepAliveTimer.Interval = REMOTE_KEEPALIVE_TIME
                    End If

                End If
            End If

            Return _bridgeTables
        End Get
    End Property

    'Use if the bridge table address information has not been gathered yet.
    'Should call the gettableoftables once the address information has been obtained
    Friend ReadOnly Property HostTableOfTables() As TableOfTables
        Get
            ' Always the directly attached device's table, even on bridge connections, unlike
            ' TableOfTables.
            If _tableOfTables Is Nothing Then
                GetTableOfTablesInfo()
            End If

            Return _tableOfTables
        End Get
    End Property

    Public ReadOnly Property TableOfTables() As TableOfTables Implements IConnection.TableOfTables
        Get
            ' On bridge connections this returns the bridged device's table.
            If IsBridgeConnect() Then
                Return Me.BridgeTableOfTables
            End If

            'get the device table of tables
            If _tableOfTables Is Nothing Then
                GetTableOfTablesInfo()
            End If

            Return _tableOfTables
        End Get
    End Property


    Public ReadOnly Property Retries() As Integer
        Get
            Return _retries
        End Get
    End Property

    Public ReadOnly Property NewMastersRetrieved() As Integer
        Get
            Return _newMasters
        End Get
    End Property

    Public ReadOnly Property TableOfTableSize() As Integer Implements IConnection.TableOfTableSize
        Get
            ' Sends a new request to the device on every access.
            Dim response As TableOfTablesResponse = ReadTableOfTablesRequest(GetMaster)

            Return response.TableSize
        End Get
    End Property

    Public ReadOnly Property IsBridgeConnect() As Boolean Implements IConnection.IsBridgeConnect
        Get
            Return _connParms.IsBridgeConnect
        End Get
    End Property

    ''' <summary>
    ''' Reads the host's product-info table on every access (readHostMemory True), so each use
    ''' costs a device round trip. Returns 0 when the host has no product-info table.
    ''' </summary>
    Public ReadOnly Property BridgeTableAddress() As UInt32 Implements IConnection.BridgeTableAddress
        Get
            Dim retVal As UInt32
            Dim productInfo As ProductInfoTable = TryCast(DeviceTableFactory.GetConcreteTable(HostTableOfTables, PRODUCT_INFO), ProductInfoTable)
            If Not (productInfo Is Nothing) Then
                productInfo.Parse(ReadDevice(productInfo.StartAddress, productInfo.ByteCount, True))
                retVal = productInfo.BridgeAddress
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ConnectionParms() As IConnectionParms Implements IConnection.ConnectionParms
        Get
            Return Me._connParms
        End Get
    End Property

    Public ReadOnly Property Metrics() As CommMetrics Implements IConnection.Metrics
        Get
            Return _metrics
        End Get
    End Property

    Public Property Owner() As Form Implements IConnection.Owner

    Friend ReadOnly Property RamPasswordTable() As PasswordsTable
        Get
            If _ramPasswordTable Is Nothing Then
                'Read the password table from the HOST memory
                _ramPasswordTable = DeviceTableFactory.GetConcreteTable(Me.TableOfTables, PW_RAM)
                _ramPasswordTable.Load()
            End If

            Return _ramPasswordTable
        End Get
    End Property

    Friend ReadOnly Property SerialNumber() As String
        Get
            Return RamPasswordTable.SerialNumber
        End Get
    End Property

    Friend ReadOnly Property ExciterName() As String
        Get
            Return RamPasswordTable.ExciterName
        End Get
    End Property

#End Region

#Region " IDisposable Support "

    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose of managed resources.

                AppDatabase.UnSubscribeToAppSettingsChanges(Me)

                Disconnect()

                If Not (_remoteKeepAliveTimer Is Nothing) Then
                    Me._remoteKeepAliveTimer.Enabled = False
                    RemoveHandler _remoteKeepAliveTimer.Elapsed, AddressOf RemoteKeepAlive_Tick
                    _remoteKeepAliveTimer.Dispose()
                    _remoteKeepAliveTimer = Nothing
                End If
                _remoteKeepAliveTimer = Nothing

                If _productInfo IsNot Nothing Then
                    _productInfo.Dispose()
                    _productInfo = Nothing
                End If

                If Not (_tableOfTables Is Nothing) Then
                    _tableOfTables.Dispose()
                    _tableOfTables = Nothing
                End If

                If _ramPasswordTable IsNot Nothing Then
                    _ramPasswordTable.Dispose()
                    _ramPasswordTable = Nothing
                End If

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "IDatabaseObserver"

    Public Sub NotifyAppSettingsChange() Implements IDatabaseObserver.NotifyAppSettingsChange
        _reconnectAttempts = UserSettings.Get().Core.Communications.CommunicationRetries
        ' Reaches the transport at the next GetMaster call. The default is 5 seconds.
        _receiveTimeout = System.Convert.ToInt32(TimeSpan.FromSeconds(AppDatabase.ReadSettingShared(AppSettingsEnum.CommReadTimeout, 5)).TotalMilliseconds)
    End Sub

#End Region

#Region "Logon"
    Private Sub HandleSlaveException(ByVal master As IDeviceConnection, ByVal ex As SlaveException)
        ' Exception code 7 with logon enabled marks the connection as needing logon instead of
        ' logging an error. Callers check IsLogonRequired and offer the logon dialog.
        If ex.SlaveExceptionCode = 7 AndAlso ConnectionParms.EnableLogon Then
            master.IsLogonRequired = True
        Else
            log.Error(ex)
        End If
    End Sub

    Private Function DoDeviceLogon(ByVal master As IDeviceConnection) As Boolean
        Dim success As Boolean = False

        Using temploggedon = New LogonDialog
            If temploggedon.ShowDialog(Me.Owner, AddressOf Me.WriteLogonCommand, master) = Windows.Forms.DialogResult.OK Then
                success = True
                master.IsLogonRequired = False
            End If
        End Using
        Return success

    End Function

    Friend Delegate Function LogonDeviceDelegate(ByVal master As IDeviceConnection, ByVal dataList As List(Of UInt16)) As Boolean

    Private Function WriteLogonCommand(ByVal master As IDeviceConnection, ByVal dataList As List(Of UInt16)) As Boolean
        Dim boolReturn As Boolean = False

        ' Pads the passed list in place to 64 UInt16 values. Here DPM_FIXED_SIZE counts
        ' registers, so the block is 128 bytes; an 8-word password gets 56 zeros. Logout sends
        ' 64 zeros.
        For i As Integer = dataList.Count To DPM_FIXED_SIZE - 1 'pad the logon command out with blank address space
            dataList.Add(0)
        Next
        boolReturn = WriteHoldingRegister(master, 9000, dataList)

        ' A failed write leaves the connection marked as needing logon.
        master.IsLogonRequired = Not boolReturn

        Return boolReturn

    End Function

    Public Function Logon(ByVal password As String) As Boolean Implements IConnection.Logon
        Dim boolReturn As Boolean = False
        Dim datalist As List(Of UInt16) = StringUtils.StringToUnicodeArray(password).ToList()
        Dim master As IDeviceConnection = GetMaster()

        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                boolReturn = WriteLogonCommand(master, datalist)
            End SyncLock
        End If
        Return boolReturn
    End Function

    Public Sub Logout() Implements IConnection.Logout
        Dim master As IDeviceConnection = GetMaster()
        If master IsNot Nothing AndAlso master.IsConnectionEnabled AndAlso Me.Enabled Then
            SyncLock master
                Me.WriteLogonCommand(master, New List(Of UInt16))
            End SyncLock
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Decodes one DGM reply: status word at offset 0, bridge number at 2, page byte at 3, low
    ''' 16 bits of the address at 4, word count at 6, and data from 8. Valid requires
    ''' DGM_STATUS_FINISH and the expected bridge number, plus the expected address unless
    ''' INVALID_ADDRESS was passed.
    ''' </summary>
    Private Class DGM_ReplyBuffer
        Public Const INVALID_ADDRESS As UInt32 = &HFFFFFFFFUI

        Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.ModbusConnection.DGM_ReplyBuffer")

        Public Property Status() As UInt16
        Public Property BridgeNumber() As Byte
        Public Property Address() As UInt32
        Public Property WordCount() As Integer
        Public Property Valid() As Boolean
        Public Property Data() As DeviceReadData

        Public Sub New(ByVal replyBuffer As IEnumerable(Of Byte), ByVal bridgeNum As Integer, ByVal expectedAddress As UInt32, ByVal isLittleEndian As Boolean)

            Parse(replyBuffer, bridgeNum, expectedAddress, isLittleEndian)

        End Sub

        Private Sub Parse(ByVal buffer As IEnumerable(Of Byte), ByVal bridgeNum As Integer, ByVal expectedAddress As UInt32, ByVal isLittleEndian As Boolean)
            Dim expectedStartAddress As UInt32 = expectedAddress
            If expectedStartAddress = INVALID_ADDRESS Then
                expectedStartAddress = 0
            End If

            Dim replyData As DeviceReadData = New DeviceReadData(buffer, expectedStartAddress, isLittleEndian)

            Try
                Me.Status = replyData.ReadUInt16(0)
                Me.BridgeNumber = replyData.ReadByte(2)
                ' Only one page byte is carried. Page 1 with a low word of 0x0010 gives
                ' address 0x10010.
                Me.Address = CType(replyData.ReadByte(3) * 65536, UInt32) + replyData.ReadUInt16(4)
                Me.WordCount = replyData.ReadInt16(6)
                Me.Data = replyData.Subset(8, replyData.Count - 8)

                Me.Valid = Me.Status = DGM_STATUS_FINISH AndAlso Me.BridgeNumber = bridgeNum
                If expectedAddress <> INVALID_ADDRESS Then
                    Me.Valid = Me.Valid AndAlso (Me.Address = expectedAddress)
                End If

            Catch ex As Exception
                ' Attaches the fields decoded before the failure to the exception and
                ' rethrows; ReadReplyBuffer does not catch it.
                ex.Data.Add("Status", Me.Status.ToString("X"))
                ex.Data.Add("BridgeNumber", Me.BridgeNumber)
                ex.Data.Add("Address", Me.Address.ToString("X"))
                ex.Data.Add("WordCount", Me.WordCount)
                ex.Data.Add("Valid", Me.Valid)
                log.Error(ex)

                Throw
            End Try
        End Sub
    End Class

End Class
