Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' A device on 127.0.0.1 speaking Modbus TCP and UDP (MBAP header) with function 65 'T', 'R',
''' 'W' and 'F' (answered with FileStatus) over a 64 KB memory holding a big-endian table of tables at &H100:
''' PRODUCT INFO ("ECM2") at &H200 and MAIN STATES at &H300.
''' </summary>
Public Class FakeDevice
    Implements IDisposable

    ''' <summary>
    ''' Normal answers every request; IgnoreWrites still acknowledges a 'W' but leaves Memory
    ''' unchanged; ExceptionReply turns only an 'R' into an exception reply; Silent sends nothing
    ''' back; WrongTransactionId echoes the request's transaction id plus one.
    ''' </summary>
    Public Enum Behaviour
        Normal
        IgnoreWrites
        ExceptionReply
        Silent
        WrongTransactionId
    End Enum

    Friend Const TOT_ADDRESS As Integer = &H100
    ''' <summary>
    ''' Indices 0 to &amp;HFFFF, 65536 bytes, read and written by the serving threads and read
    ''' directly by tests after a write.
    ''' </summary>
    Friend ReadOnly Memory(&HFFFF) As Byte
    Friend Property Mode As Behaviour = Behaviour.Normal
    ''' <summary>
    ''' Sent back after a one-byte length in each 'F' reply, so it must hold at most 255 bytes.
    ''' </summary>
    Friend Property FileStatus As Byte() = {}
    ''' <summary>
    ''' Set in the constructor to the port the OS picked, since both transports bind to port 0 on
    ''' loopback.
    ''' </summary>
    Friend ReadOnly Port As Integer

    Private ReadOnly _tcp As TcpListener
    Private ReadOnly _udp As UdpClient

    Friend Sub New(udp As Boolean)
        ' Each record takes 20 bytes from TOT_ADDRESS: ASCII name at +0, big-endian start at +12
        ' and end at +16. Record 1 puts "PRODUCT INFO" (12 characters, exactly filling +0 to +11)
        ' at &H114, &H200 at &H120 and &H228 at &H124. The four records fill the 80 bytes the
        ' first one spans.
        Dim records As String() = {"TABLES", "PRODUCT INFO", "MAIN STATES", "TABLES END"}
        Dim spans As Integer(,) = {{TOT_ADDRESS, TOT_ADDRESS + 80}, {&H200, &H228}, {&H300, &H310}, {TOT_ADDRESS + 80, TOT_ADDRESS + 80}}
        For i As Integer = 0 To records.Length - 1
            Text.Encoding.ASCII.GetBytes(records(i)).CopyTo(Memory, TOT_ADDRESS + 20 * i)
            BigEndian(spans(i, 0)).CopyTo(Memory, TOT_ADDRESS + 20 * i + 12)
            BigEndian(spans(i, 1)).CopyTo(Memory, TOT_ADDRESS + 20 * i + 16)
        Next
        ' Table contents: the ASCII text at &H200 and a 1 as the first byte at &H300, with the
        ' rest left zero.
        Text.Encoding.ASCII.GetBytes("ECM2").CopyTo(Memory, &H200)
        Memory(&H300) = 1

        If udp Then
            _udp = New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Port = DirectCast(_udp.Client.LocalEndPoint, IPEndPoint).Port
            Start(AddressOf ServeUdp)
        Else
            _tcp = New TcpListener(IPAddress.Loopback, 0)
            _tcp.Start()
            Port = DirectCast(_tcp.LocalEndpoint, IPEndPoint).Port
            Start(AddressOf ServeTcp)
        End If
    End Sub

    Private Shared Function BigEndian(value As Integer) As Byte()
        ' Shift binds tighter than And, so each byte is shifted and then masked: &H228 gives {0,
        ' 0, 2, &H28}.
        Return {CByte(value >> 24 And &HFF), CByte(value >> 16 And &HFF), CByte(value >> 8 And &HFF), CByte(value And &HFF)}
    End Function

    Private Shared Sub Start(body As ThreadStart)
        Dim t As New Thread(body) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub ServeTcp()
        Try
            While True
                ' Each accepted client is served on its own thread so this loop can accept the
                ' next; after Dispose stops the listener this call throws and the outer Catch ends
                ' the loop.
                Dim client As TcpClient = _tcp.AcceptTcpClient()
                Start(Sub()
                          Try
                              Using client
                                  Dim stream As NetworkStream = client.GetStream()
                                  While True
                                      ' MBAP header: transaction id in bytes 0-1, protocol id in
                                      ' 2-3, and in 4-5 the big-endian count of the bytes that
                                      ' follow (unit id plus PDU); 0, 9 gives a 9-byte body.
                                      Dim header(5) As Byte
                                      ReadAll(stream, header)
                                      Dim body((CInt(header(4)) << 8 Or header(5)) - 1) As Byte
                                      ReadAll(stream, body)
                                      Dim reply As Byte() = Answer(header, body)
                                      ' With no reply (Silent) the client only sees its timeout,
                                      ' while this connection keeps waiting for the next request.
                                      If reply IsNot Nothing Then stream.Write(reply, 0, reply.Length)
                                  End While
                              End Using
                          Catch ex As Exception
                          End Try
                      End Sub)
            End While
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ServeUdp()
        Try
            While True
                Dim from As IPEndPoint = Nothing
                ' Receive fills from with the sender so the reply goes back there; each datagram
                ' is taken as one whole frame, and its length field is not checked.
                Dim datagram As Byte() = _udp.Receive(from)
                Dim reply As Byte() = Answer(datagram.Take(6).ToArray(), datagram.Skip(6).ToArray())
                If reply IsNot Nothing Then _udp.Send(reply, reply.Length, from)
            End While
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stream.Read may return fewer bytes than asked, hence the loop; 0 means the peer closed, and
    ''' the exception ends that client's thread through its Catch.
    ''' </summary>
    Private Shared Sub ReadAll(stream As NetworkStream, buffer As Byte())
        Dim offset As Integer = 0
        While offset < buffer.Length
            Dim n As Integer = stream.Read(buffer, offset, buffer.Length - offset)
            If n <= 0 Then Throw New IO.EndOfStreamException()
            offset += n
        End While
    End Sub

    ''' <summary>MBAP header + unit + PDU of the reply, or Nothing for no reply.</summary>
    Private Function Answer(header As Byte(), body As Byte()) As Byte()
        ' Checked before Handle, so in Silent mode even a 'W' leaves Memory untouched.
        If Mode = Behaviour.Silent Then Return Nothing
        Dim pdu As List(Of Byte) = Handle(body.Skip(1).ToArray())
        ' body(0) is the unit id, echoed ahead of the reply PDU; pdu.Count then includes it, as
        ' the MBAP length field counts it.
        pdu.Insert(0, body(0))
        ' With WrongTransactionId, id 5 is answered with 6; &HFFFF becomes &H10000, whose low 16
        ' bits written below are 0.
        Dim transaction As Integer = (CInt(header(0)) << 8 Or header(1)) + If(Mode = Behaviour.WrongTransactionId, 1, 0)
        Dim reply As New List(Of Byte) From {CByte(transaction >> 8 And &HFF), CByte(transaction And &HFF), 0, 0, CByte(pdu.Count >> 8), CByte(pdu.Count And &HFF)}
        reply.AddRange(pdu)
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' request is the PDU without the unit id: byte 0 the function code, byte 1 the command letter,
    ''' from byte 3 its arguments.
    ''' </summary>
    Private Function Handle(request As Byte()) As List(Of Byte)
        Dim command As Char = ChrW(request(1))
        ' Function code with its high bit set (65 Or &H80 = &HC1) followed by exception code 2.
        If Mode = Behaviour.ExceptionReply AndAlso command = "R"c Then Return New List(Of Byte) From {65 Or &H80, 2}
        Dim reply As New List(Of Byte) From {65, request(1), 0}
        Select Case command
            Case "T"c
                reply.AddRange(BigEndian(TOT_ADDRESS))
                reply.AddRange({0, 80, 0, 1})
            Case "F"c
                reply.AddRange({request(3), 0, CByte(FileStatus.Length)})
                reply.AddRange(FileStatus)
            Case "R"c, "W"c
                ' Big-endian address from bytes 3-6 and a one-byte count from byte 7, so one
                ' request covers at most 255 bytes; these five bytes are echoed before any data.
                Dim address As Integer = CInt(request(3)) << 24 Or CInt(request(4)) << 16 Or CInt(request(5)) << 8 Or request(6)
                Dim count As Integer = request(7)
                reply.AddRange(request.Skip(3).Take(5))
                If command = "R"c Then
                    ' Skip and Take return fewer bytes rather than throwing when address + count
                    ' passes the end of Memory.
                    reply.AddRange(Memory.Skip(address).Take(count))
                ElseIf Mode <> Behaviour.IgnoreWrites Then
                    ' The data to write starts at byte 8, right after the count.
                    Array.Copy(request, 8, Memory, address, count)
                End If
        End Select
        Return reply
    End Function

    ''' <summary>
    ''' Stopping the listener or closing the UDP socket makes a blocked AcceptTcpClient or Receive
    ''' throw, which ends ServeTcp or ServeUdp through their Catch.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _tcp IsNot Nothing Then _tcp.Stop()
        If _udp IsNot Nothing Then _udp.Close()
    End Sub
End Class
