Imports Basler.BESTCOMSPro.Communications
Imports Modbus.Device
Imports Modbus.IO

''' <summary>
''' Serial, modem and USB links frame messages as Modbus RTU: the reply's length comes from the
''' function-65 reply class itself (ReadMemoryResponse: 9 bytes, then the count in byte 8).
''' </summary>
Public Class RtuTests

    ''' <summary>A device at the other end of a serial line holding bytes 0, 1, 2... in memory.</summary>
    Private Class SerialDevice
        Implements IStreamResource

        ''' <summary>
        ''' Reply bytes are queued by Write and drained by Read, so a reply is ready as soon as its
        ''' request has been written.
        ''' </summary>
        Private ReadOnly _pending As New Queue(Of Byte)

        ''' <summary>
        ''' Takes the big-endian address from bytes 4-7 and the count from byte 8, then replies with
        ''' those first 9 bytes, count bytes each equal to its address And &amp;HFF, and a CRC.
        ''' </summary>
        Public Sub Write(buffer As Byte(), offset As Integer, count As Integer) Implements IStreamResource.Write
            Dim request As Byte() = buffer.Skip(offset).Take(count).ToArray()
            ' The last two bytes must be the CRC of everything before them.
            Assert.Equal(Crc(request.Take(count - 2).ToArray()), request.Skip(count - 2).ToArray())
            Dim address As Integer = CInt(request(4)) << 24 Or CInt(request(5)) << 16 Or CInt(request(6)) << 8 Or request(7)
            Dim reply As New List(Of Byte)(request.Take(9))
            reply.AddRange(Enumerable.Range(address, request(8)).Select(Function(i) CByte(i And &HFF)))
            reply.AddRange(Crc(reply.ToArray()))
            reply.ForEach(AddressOf _pending.Enqueue)
        End Sub

        Public Function Read(buffer As Byte(), offset As Integer, count As Integer) As Integer Implements IStreamResource.Read
            ' Returns fewer bytes than asked, or 0, when the queue holds less.
            Dim n As Integer = Math.Min(count, _pending.Count)
            For i As Integer = 0 To n - 1
                buffer(offset + i) = _pending.Dequeue()
            Next
            Return n
        End Function

        Private Shared Function Crc(data As Byte()) As Byte()
            ' CRC-16 as Modbus RTU uses it: start at &HFFFF, then per bit shift right and XOR
            ' &HA001 when the bit shifted out is 1.
            Dim value As Integer = &HFFFF
            For Each b As Byte In data
                value = value Xor b
                For bit As Integer = 1 To 8
                    value = If((value And 1) <> 0, (value >> 1) Xor &HA001, value >> 1)
                Next
            Next
            ' Low byte first, the order in which RTU frames carry the CRC.
            Return {CByte(value And &HFF), CByte(value >> 8)}
        End Function

        Public ReadOnly Property InfiniteTimeout As Integer = 0 Implements IStreamResource.InfiniteTimeout
        Public Property ReadTimeout As Integer Implements IStreamResource.ReadTimeout
        Public Property WriteTimeout As Integer Implements IStreamResource.WriteTimeout
        Public ReadOnly Property Name As String = "serial" Implements IStreamResource.Name
        Public Function IsOpen() As Boolean Implements IStreamResource.IsOpen
            Return True
        End Function
        ''' <summary>
        ''' Drops any reply not yet read.
        ''' </summary>
        Public Sub DiscardInBuffer() Implements IStreamResource.DiscardInBuffer
            _pending.Clear()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    <Fact>
    Public Sub ReadMemoryReplyLengthComesFromTheMessage()
        Using master As ModbusMaster = ModbusSerialMaster.CreateRtu(New SerialDevice())
            ' Slave 1, 20 bytes from &H1F0.
            Dim response As ReadMemoryResponse = master.ExecuteCustomMessage(Of ReadMemoryResponse)(New ReadMemoryRequest(1, &H1F0, 20))

            ' Addresses &H1F0 to &H203 give &HF0 to &HFF (16 bytes) and then 0 to 3 (4 bytes),
            ' since each byte is its address And &HFF.
            Assert.Equal(Enumerable.Range(&HF0, 16).Concat(Enumerable.Range(0, 4)).Select(Function(i) CByte(i)), response.Data)
        End Using
    End Sub

End Class
