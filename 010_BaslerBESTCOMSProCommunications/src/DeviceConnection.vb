Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports Modbus.Device
Imports Modbus.Message

''' <summary>
''' The Modbus master a host creates (Ethernet, serial, modem or USB), shared by every
''' ModbusConnection that uses the same link. A link that broke (an I/O or socket error) reports
''' IsOpen = False, so GetMaster replaces it.
''' </summary>
Friend Class DeviceConnection
    Implements IDeviceConnection

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.DeviceConnection")
    Private ReadOnly _host As IHost
    ''' <summary>
    ''' Nothing when host creation failed or after Dispose. IsValid reports exactly this; every
    ''' Modbus call below goes through it.
    ''' </summary>
    Private _master As ModbusMaster
    ''' <summary>
    ''' Starts True only if a master was created. Run clears it on a link error and Dispose clears
    ''' it; nothing here sets it back, so a closed instance stays closed.
    ''' </summary>
    Private _isOpen As Boolean

    Public Sub New(ByVal host As IHost, ByVal receiveTimeout As Integer)
        _host = host
        Try
            ' The cast and the creation share one Try, so a host that is not a BaseHost is logged
            ' and handled the same way as a failed link.
            _master = DirectCast(host, BaseHost).CreateConnection(receiveTimeout)
        Catch ex As Exception
            log.Error(ex)
            ' The failure is not rethrown: the caller sees IsValid = False and IsOpen = False
            ' instead of an exception.
            _master = Nothing
        End Try
        _isOpen = _master IsNot Nothing
        IsConnectionEnabled = True
    End Sub

    Public ReadOnly Property IsValid As Boolean Implements IDeviceConnection.IsValid
        Get
            ' Unlike IsOpen, this stays True after an I/O or socket error, because Run only clears
            ' _isOpen and keeps the master.
            Return _master IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property IsOpen As Boolean Implements IDeviceConnection.IsOpen
        Get
            Return _isOpen
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IDeviceConnection.Name
        Get
            ' Host type and description joined by one space.
            Return String.Format("{0} {1}", _host.HostType, _host.Description)
        End Get
    End Property

    ''' <summary>
    ''' Kept by the code that shares this link; nothing in this class changes it.
    ''' </summary>
    Public Property ConnectionCount As Integer Implements IDeviceConnection.ConnectionCount
    Public Property IsLittleEndian As Boolean Implements IDeviceConnection.IsLittleEndian
    Public Property IsLogonRequired As Boolean Implements IDeviceConnection.IsLogonRequired
    Public Property IsConnectionEnabled As Boolean Implements IDeviceConnection.IsConnectionEnabled
    Public Property Metrics As CommMetrics Implements IDeviceConnection.Metrics

    Public ReadOnly Property Transport As ModbusTransport Implements IDeviceConnection.Transport
        Get
            Return _master.Transport
        End Get
    End Property

    Public Function ExecuteCustomMessage(Of T As {IModbusMessage, New})(ByVal request As IModbusMessage) As T Implements IDeviceConnection.ExecuteCustomMessage
        ' Byte counts come from the request's frame and the typed reply's frame.
        Return Run(Function() _master.ExecuteCustomMessage(Of T)(request), request.MessageFrame.Length, Function(r) r.MessageFrame.Length)
    End Function

    Public Function ReadHoldingRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As UShort() Implements IDeviceConnection.ReadHoldingRegisters
        ' 6 request bytes are slave address, function code, start address (2) and quantity (2).
        ' The reply is address, function and byte count plus two bytes per register, e.g. 10
        ' registers give 3 + 20 = 23.
        Return Run(Function() _master.ReadHoldingRegisters(slaveAddress, startAddress, numberOfPoints), 6, Function(r) 3 + 2 * r.Length)
    End Function

    Public Function ReadInputRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As UShort() Implements IDeviceConnection.ReadInputRegisters
        Return Run(Function() _master.ReadInputRegisters(slaveAddress, startAddress, numberOfPoints), 6, Function(r) 3 + 2 * r.Length)
    End Function

    Public Function ReadCoils(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal numberOfPoints As UShort) As Boolean() Implements IDeviceConnection.ReadCoils
        ' Coils are packed eight to a byte, rounded up: 10 coils give (10 + 7) \ 8 = 2 data bytes,
        ' so 5 in all.
        Return Run(Function() _master.ReadCoils(slaveAddress, startAddress, numberOfPoints), 6, Function(r) 3 + (r.Length + 7) \ 8)
    End Function

    Public Sub WriteMultipleRegisters(ByVal slaveAddress As Byte, ByVal startAddress As UShort, ByVal data As UShort()) Implements IDeviceConnection.WriteMultipleRegisters
        ' The lambda returns a dummy True only so a Sub fits Run's Func(Of TResult).
        Run(Function()
                _master.WriteMultipleRegisters(slaveAddress, startAddress, data)
                ' Request: address, function, start (2), quantity (2), byte count, then two bytes
                ' per register, e.g. 4 registers give 7 + 8 = 15. The reply echoes address,
                ' function, start and quantity, which is 6 bytes.
                Return True
            End Function, 7 + 2 * data.Length, Function(r) 6)
    End Sub

    ''' <summary>
    ''' Passes every exception on; an I/O or socket error also marks the link closed. Every message
    ''' passes here, so here it is counted in Metrics: packets and bytes (slave address and PDU)
    ''' sent and received, transactions that got their reply or not, the time to the reply.
    ''' </summary>
    Private Function Run(Of TResult)(ByVal action As Func(Of TResult), ByVal requestBytes As Integer, ByVal replyBytes As Func(Of TResult, Integer)) As TResult
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' Transmit counters rise before the call, so a request that fails is still counted as
        ' sent.
        Metrics.TxPackets = Counted(Metrics.TxPackets, 1)
        Metrics.TxBytes = Counted(Metrics.TxBytes, requestBytes)
        Try
            Dim result As TResult = action()
            ' Elapsed milliseconds from just before the send to the reply, set only on success.
            Metrics.LastReadTime = CInt(watch.ElapsedMilliseconds)
            Metrics.RxPackets = Counted(Metrics.RxPackets, 1)
            ' replyBytes runs only on a result, so a failure adds nothing to the receive counters.
            Metrics.RxBytes = Counted(Metrics.RxBytes, replyBytes(result))
            Metrics.TotalValidTrans = Counted(Metrics.TotalValidTrans, 1)
            Return result
        Catch ex As Exception
            Metrics.TotalInvalidTrans = Counted(Metrics.TotalInvalidTrans, 1)
            ' Only these three types mark the link closed; any other exception, such as an error
            ' reply from the device, leaves IsOpen True.
            If TypeOf ex Is IO.IOException OrElse TypeOf ex Is Net.Sockets.SocketException OrElse TypeOf ex Is ObjectDisposedException Then _isOpen = False
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Function

    ''' <summary>A counter of CommMetrics holds -1 until something is counted.</summary>
    Private Shared Function Counted(ByVal counter As Long, ByVal amount As Long) As Long
        ' The -1 start is treated as 0: Counted(-1, 1) = 1, and Counted(5, 6) = 11.
        Return Math.Max(counter, 0) + amount
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A second Dispose finds _master Nothing and only clears _isOpen again.
        If _master IsNot Nothing Then
            _master.Dispose()
            _master = Nothing
        End If
        _isOpen = False
    End Sub

End Class
