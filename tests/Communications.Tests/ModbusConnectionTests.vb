Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' ModbusConnection against FakeDevice on 127.0.0.1: the table of tables and product info read
''' through function 65, memory writes verified by read-back, and the error paths of a read.
''' </summary>
Public Class ModbusConnectionTests

    ''' <summary>
    ''' No retries and a 300 ms receive timeout, so a request the fake device ignores fails after
    ''' one attempt; ModBusAddress 1 is the unit id the device echoes back.
    ''' </summary>
    Private Shared Function Connect(device As FakeDevice, protocol As EthernetProtocol) As ModbusConnection
        Dim parms As New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.Ethernet,
                                                    .ModBusAddress = 1,
                                                    .ModbusRetries = 0,
                                                    .ReceiveTimeout = TimeSpan.FromMilliseconds(300)}
        ' Port is the ephemeral port the fake device bound on loopback.
        DirectCast(parms, IConnectionParms).ConnectionHost = New EthernetHost With {.Description = "fake",
                                                                                    .IPAddressText = "127.0.0.1",
                                                                                    .Port = device.Port,
                                                                                    .Protocol = protocol}
        Return New ModbusConnection(parms)
    End Function

    <Theory>
    <InlineData(EthernetProtocol.TCP)>
    <InlineData(EthernetProtocol.UDP)>
    Public Sub ConnectReadsTableOfTablesAndProductInfo(protocol As EthernetProtocol)
        ' The device serves UDP exactly when the connection uses it; Using disposes the connection
        ' before the device, in reverse order of declaration.
        Using device As New FakeDevice(protocol = EthernetProtocol.UDP), connection As ModbusConnection = Connect(device, protocol)
            Assert.True(connection.Connect())
            ' Of the four records at TOT_ADDRESS, only the two between TABLES and TABLES END are
            ' listed, in memory order.
            Assert.Equal(New String() {"PRODUCT INFO", "MAIN STATES"}, connection.TableOfTables.TableList.Select(Function(t) t.TableName))
            ' The start address comes from the big-endian word at record offset +12.
            Assert.Equal(CUInt(&H300), connection.TableOfTables.GetEntry("MAIN STATES").StartAddress)
            ' The text stored at &H200.
            Assert.Equal("ECM2", connection.ControllerType)
        End Using
    End Sub

    <Theory>
    <InlineData(FakeDevice.Behaviour.Normal, True)>
    <InlineData(FakeDevice.Behaviour.IgnoreWrites, False)>
    Public Sub WriteMemoryIsVerifiedByReadBack(mode As FakeDevice.Behaviour, expected As Boolean)
        ' No Connect is done first; the write and its read-back go through the connection as
        ' created.
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            device.Mode = mode
            Dim data As New DeviceWriteData()
            ' 300 bytes is more than the one-byte count of a single request carries; the values
            ' run 0 to 250, then restart at 0 for i = 251.
            data.AddByteArray(Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 251)))

            ' With IgnoreWrites the device acknowledges each write but Memory stays zero, so the
            ' read-back differs and WriteMemory returns False.
            Assert.Equal(expected, connection.WriteMemory(&H1000, data))
            ' Checks the device's memory directly, apart from what WriteMemory reports.
            Assert.Equal(expected, device.Memory.Skip(&H1000).Take(300).SequenceEqual(data.GetBytes(False)))
        End Using
    End Sub

    <Fact>
    Public Sub FileTransferStatusIsParsed()
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            ' Returned after the 'F' reply's length byte; the expected 258 is bytes 4 and 5 read
            ' big-endian, 1 * 256 + 2, and the last two bytes give "No".
            device.FileStatus = {&H82, &HFE, 0, 0, 1, 2, CByte(AscW("N")), CByte(AscW("o"))}
            Dim status = DirectCast(connection.FileOperationsCommand(FileOperationCommands.SendPacket, New EmptyPayload()), StatusResponsePayload)

            Assert.Equal({"True", "WritingFlash", "UserDefined", "258", "No"},
                         {status.BusyFlag.ToString(), status.Phase.ToString(), status.ErrorCode.ToString(), status.NextSequenceNumber.ToString(), status.ErrorText})
        End Using
    End Sub

    <Fact>
    Public Sub MetricsCountEachExchange()
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            Assert.True(connection.Connect())
            Dim m As Basler.BESTCOMSPro.Utilities.CommMetrics = connection.Metrics
            ' Taken after Connect, whose own exchanges are already counted, so only the single
            ' read below is measured.
            Dim before As Long() = {m.TxPackets, m.RxPackets, m.TotalValidTrans, m.RxBytes}
            connection.ReadDevice(FakeDevice.TOT_ADDRESS, 20)

            ' One request and its reply: slave address, function 65 and the 20 bytes read at least.
            Assert.Equal({before(0) + 1, before(1) + 1, before(2) + 1}, {m.TxPackets, m.RxPackets, m.TotalValidTrans})
            Assert.InRange(m.RxBytes - before(3), 22, 40)
        End Using
    End Sub

    <Theory>
    <InlineData(FakeDevice.Behaviour.ExceptionReply, ConnectStatus.CONNECT_STATUS_ERROR)>
    <InlineData(FakeDevice.Behaviour.Silent, ConnectStatus.CONNECT_STATUS_TIMEOUT)>
    <InlineData(FakeDevice.Behaviour.WrongTransactionId, ConnectStatus.CONNECT_STATUS_ERROR)>
    Public Sub FailedReadReportsItsStatus(mode As FakeDevice.Behaviour, expected As ConnectStatus)
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            device.Mode = mode
            ' ExceptionReply answers with exception code 2, Silent lets the 300 ms timeout pass,
            ' and WrongTransactionId answers with id + 1.
            Dim result As DeviceReadData = connection.ReadDevice(FakeDevice.TOT_ADDRESS, 20)

            Assert.Equal(expected, result.Status)
            ' A failed read hands back no bytes.
            Assert.Equal(0, result.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LoadingATableAgainKeepsOneCopyOfIt()
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            Dim table As New GenericTable()
            table.Initialize(connection)
            ' Loaded twice from the same address; ByteList must then hold the 16 bytes once, not
            ' 32.
            table.Load(&H300UI, 16)
            table.Load(&H300UI, 16)

            ' Those 16 bytes are a 1 followed by fifteen zeros.
            Assert.Equal(device.Memory.Skip(&H300).Take(16), table.ByteList)
        End Using
    End Sub

    <Fact>
    Public Sub CloneKeepsTheBridgeTableAddress()
        ' Only parameters are involved; no device is needed.
        Dim parms As New ConnectionParameters With {.IsBridgeConnect = True, .BridgeNumber = 2, .BridgeTableAddress = &H4000UI}

        Assert.Equal(&H4000UI, DirectCast(parms.Clone(), ConnectionParameters).BridgeTableAddress)
    End Sub

    ''' <summary>A read split into requests of 240 bytes reports the bytes it read, not a running sum of them.</summary>
    <Fact>
    Public Sub SplitReadReportsTheBytesRead()
        Using device As New FakeDevice(False), connection As ModbusConnection = Connect(device, EthernetProtocol.TCP)
            ' 500 bytes take three requests of 240, 240 and 20 bytes.
            Assert.Equal(500, connection.ReadDevice(&H1000, 500).Count)

            ' The total must equal the 500 bytes read.
            Assert.Equal(500, connection.Metrics.ConnLastLLReadTotal)
        End Using
    End Sub
End Class
