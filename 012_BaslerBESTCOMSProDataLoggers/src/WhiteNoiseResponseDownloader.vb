' Downloads a white-noise test recording from the device into a WhiteNoiseDocument.
' DownloadDeviceData first reads the NS_HDR header to get the address range and the event start
' and end times. DownloadRawData then runs Produce and Consume as parallel tasks joined by one
' blocking collection: Produce reads the range in chunks and adds them, and Consume splits each
' chunk into four float channels. A timer polls the byte counter that the read callback advances
' and passes it to the status view every 100 ms. Each instance serves one download, because the
' producer completes the shared collection when it finishes.
Imports System.Collections.Concurrent
Imports System.Diagnostics.CodeAnalysis
Imports System.Linq
Imports System.Timers
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Friend Class WhiteNoiseResponseDownLoader
    Implements IDisposable

    ''' <summary>
    ''' Created on first use with thread-safe publication, because the producer and consumer tasks
    ''' both reach it through Buffers and must share the same collection.
    ''' </summary>
    Dim _buffers As New Lazy(Of BlockingCollection(Of DeviceReadData))(System.Threading.LazyThreadSafetyMode.ExecutionAndPublication)
    ''' <summary>
    ''' Summed by the ReadDevice progress callback in Produce and read by the timer handler; it is
    ''' never reset, so it counts every byte read on this instance.
    ''' </summary>
    Dim _bytesTransferred As Integer
    Dim WithEvents _timer As New Timer
    Private _waitView As IStatusView
    ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseResponseDownLoader")

    Private ReadOnly Property Buffers As BlockingCollection(Of DeviceReadData)
        Get
            Return _buffers.Value
        End Get
    End Property

    Public Function DownloadDeviceData(waitView As IStatusView, connection As IConnection, doc As WhiteNoiseDocument, token As Threading.CancellationToken) As Boolean

        Dim successful As Boolean = False
        Dim headerData As DeviceReadData = Nothing
        ' Now we read from the NS_HDR table ...

        Dim startAddress As UInt32 = 0
        Dim endAddress As UInt32 = 0
        Dim startTime As DateTime = Nothing
        Dim endTime As DateTime = Nothing

        Dim noiseSourceReadSucessful As Boolean = False

        ' The table is disposed at End Using, before the raw download starts; only the addresses
        ' and times taken from it are carried forward.
        Using noiseSourceTable As IDeviceTable = connection.GetDeviceTable("NS_HDR")

            If noiseSourceTable IsNot Nothing Then

                headerData = connection.ReadDevice(noiseSourceTable.StartAddress, noiseSourceTable.ByteCount)

                ' At least 14 bytes are needed for the UInt32 fields at offsets 2, 6 and 10 (10 +
                ' 4 = 14). The start and end times at offsets 14 and 22 are parsed only when more
                ' than 31 bytes are present.
                If headerData IsNot Nothing AndAlso headerData.Status = ConnectStatus.Success AndAlso headerData.Count > 13 Then
                    startAddress = headerData.ReadUInt32(2)
                    Dim physicalquantity = headerData.ReadUInt32(6)
                    endAddress = headerData.ReadUInt32(10)
                    If headerData.Count > 31 Then
                        doc.EventData.StartTime = TimeUtils.ParseDateTime(headerData, 14)
                        doc.EventData.EndTime = TimeUtils.ParseDateTime(headerData, 22)
                    End If
                    noiseSourceReadSucessful = True
                End If
 
            End If


        End Using

        If noiseSourceReadSucessful Then
            ' The byte count is the distance between the two header addresses: a start of 4096 and
            ' an end of 20480 give 16384 bytes, which Produce reads in a single chunk. The
            ' function returns False without downloading if the table is missing, the read fails
            ' or the header is shorter than 14 bytes.
            successful = DownloadRawData(waitView, connection, doc, startAddress, endAddress - startAddress, token)
        End If

        Return successful


    End Function

    Private Function DownloadRawData(waitView As IStatusView, connection As IConnection, doc As WhiteNoiseDocument, startAddress As UInt32, count As Integer, token As Threading.CancellationToken) As Boolean
        Using (log.VerboseCall())
            Dim successful As Boolean = False
            ' Must be set before the timer starts, because the Elapsed handler reports progress
            ' through this field.
            _waitView = waitView
            waitView.UpdateProgressMax(count)
            waitView.DisplayProgress = True
            _timer.Interval = 100
            _timer.Start()
            ' The consumer starts first and is marked long-running because it blocks on the
            ' collection for the whole download; it gets the token so that cancellation also ends
            ' its wait. The producer gets no token from StartNew and stops only at its own loop
            ' check.
            Dim consumerTask = Task.Factory.StartNew(Sub() Consume(waitView, doc, token), TaskCreationOptions.LongRunning, token)
            Dim producerTask = Task.Factory.StartNew(Of Boolean)(Function() Produce(waitView, connection, startAddress, count, token))
            Try
                Task.WaitAll(New Task() {producerTask, consumerTask})
                ' Success is decided by the producer alone; the consumer affects the result only
                ' by throwing.
                successful = producerTask.Result
            Catch aggEx As AggregateException
                successful = False
                ' Cancellation exceptions are absorbed and leave the result False. Any other
                ' exception is logged, and because Handle rethrows the unhandled ones in a new
                ' AggregateException, it leaves this method after the Finally block stops the
                ' timer.
                aggEx.Flatten().Handle(Function(e)
                                           Dim handled As Boolean
                                           If TypeOf e Is OperationCanceledException Then
                                               handled = True
                                           Else
                                               log.Error(e)
                                               handled = False
                                           End If
                                           Return handled
                                       End Function)
            Finally
                _timer.Stop()
            End Try
            Return successful
        End Using

    End Function

    Private Sub Consume(waitView As IStatusView, doc As WhiteNoiseDocument, token As Threading.CancellationToken)
        Using (log.VerboseCall())
            Try
            While Not Buffers.IsCompleted
                ' Will block waiting for data to be added to the buffer.
                Using producer = Buffers.GetConsumingEnumerable(token).GetEnumerator
                    While producer.MoveNext()
                        Dim dataItem As DeviceReadData = producer.Current
                        ' Each 16-byte record holds four Single values, one per channel, at
                        ' offsets 0, 4, 8 and 12. Bytes that do not fill a whole record are
                        ' skipped: with 40 bytes, i takes only 0 and 16, and the last 8 bytes are
                        ' dropped.
                        For i = 0 To dataItem.Count - 16 Step 16
                            doc.RawDataCollection(0).Add(dataItem.ReadSingle(i))
                            doc.RawDataCollection(1).Add(dataItem.ReadSingle(i + 4))
                            doc.RawDataCollection(2).Add(dataItem.ReadSingle(i + 8))
                            doc.RawDataCollection(3).Add(dataItem.ReadSingle(i + 12))
                        Next
                    End While
                End Using
            End While
            Finally
            ' On cancellation all channel data is cleared, so the document is not left holding a
            ' partial recording.
            If token.IsCancellationRequested Then
                doc.RawDataCollection.Clear()
            End If
            End Try
        End Using
    End Sub

    Private Function Produce(waitView As IStatusView, connection As IConnection, startAddress As UInt32, count As Integer, token As Threading.CancellationToken) As Boolean
        Using (log.VerboseCall())
            Dim bsuccess As Boolean = True
            Dim remaining As Integer = count
            ' Example: a count of 40000 is read as chunks of 16384, 16384 and 7232 bytes, each
            ' starting where the previous one ended.
            Do
                Dim readSize As Integer = Math.Min(remaining, 16384)
                Dim step1 As Integer = 2
                ' Each chunk gets up to two attempts. A reply counts only if its status is Success
                ' and it holds exactly the requested bytes; otherwise bsuccess ends False and the
                ' outer loop stops.
                While step1 > 0
                    Dim data As DeviceReadData = connection.ReadDevice(startAddress, readSize, Sub(bytesRead) _bytesTransferred += bytesRead)
                    If data IsNot Nothing AndAlso data.Status = ConnectStatus.Success AndAlso data.Count = readSize Then
                        Buffers.Add(data)
                        remaining -= readSize
                        startAddress += CUInt(readSize)
                        bsuccess = True
                        Exit While
                    End If
                    step1 -= 1
                    bsuccess = False
                End While

            Loop While remaining > 0 AndAlso Not token.IsCancellationRequested AndAlso bsuccess <> False
            ' Completing the collection lets the enumeration in Consume end once it has taken the
            ' last chunk; this runs whether the loop ended on success, failure or cancellation.
            Buffers.CompleteAdding()
            Return bsuccess
        End Using
    End Function
    ''' <summary>
    ''' This timer displays the download progress for the user.
    ''' </summary>
    Private Sub _timer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles _timer.Elapsed
        ' Runs on a timer thread every 100 ms while DownloadRawData is active and passes the
        ' running byte total to a progress bar whose maximum is the requested byte count.
        _waitView.SetProgressValue(_bytesTransferred)
    End Sub

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue makes repeated calls do nothing; the timer is released only when called
        ' through Dispose().
        If Not Me.disposedValue Then
            If disposing Then
                If _timer IsNot Nothing Then
                    _timer.Stop()
                    _timer.Dispose()
                    _timer = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
    End Sub
End Class
