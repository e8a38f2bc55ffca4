' Loads the execution strategy table by reading device memory in chunks and parsing 8-byte entries
' from each chunk. Only Load(token) is usable, and it depends on StartAddress, EndAddress and
' Connection having been set through BaseDeviceTable.Initialize. UploadEXE reads up to 480 bytes
' at a time and checks each record with ExecutionStrategyEntry.IsValid. It adds the entries that
' are not erased and stops at the first invalid record or at EndAddress. Enumeration yields the
' entries in device order.
Imports System.Collections.Generic
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

''' <summary>
''' The Execution Strategy Table object representation.
''' </summary>
Friend NotInheritable Class ExecutionStrategyTable
    Inherits BaseDeviceTable
    Implements IEnumerable(Of ExecutionStrategyEntry)

    Private Const READ_RECORD_COUNT As Integer = 60
    ''' <summary>
    ''' 480 is 60 records of 8 bytes, so each full chunk holds whole records only.
    ''' </summary>
    Private EXE_READ_SIZE As Integer = 480 'READ_RECORD_COUNT * ExecutionStrategyEntry.EXE_RECORD_SIZE

    ''' <summary>
    ''' UploadEXE never clears this list, so loading twice appends a second copy of the entries.
    ''' </summary>
    Private _list As List(Of ExecutionStrategyEntry) = New List(Of ExecutionStrategyEntry)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ExecutionStrategyTable")

    ''' <summary>
    ''' Load this table
    ''' </summary>
    ''' <param name="token">Cancellation token</param>
    ''' <returns>True if successful</returns>
    Public Overloads Function Load(token As CancellationToken) As Boolean
        Return UploadEXE(token)
    End Function

    Public Overrides Function Load() As Boolean
        Throw New NotImplementedException("ExecutionStrategyTable::Load cannot be used")
    End Function

    Public Overrides Function Load(startAddress As UInt32) As Boolean
        Throw New NotImplementedException("ExecutionStrategyTable::Load cannot be used")
    End Function

    Public Overrides Function Load(startAddress As UInt32, byteCount As Integer) As Boolean
        Throw New NotImplementedException("ExecutionStrategyTable::Load cannot be used")
    End Function

    Private Function Parse(dataList As List(Of Byte)) As Boolean
        Throw New NotImplementedException("ExecutionStrategyTable::Parse cannot be used")
    End Function

    Private Function UploadEXE(token As CancellationToken) As Boolean
        Using log.VerboseCall()

            ' A table with no start address loads nothing and still reports success.
            If StartAddress = ILLEGAL_ADDRESS Then
                Return True
            End If

            Dim currentAddress As UInt32 = StartAddress
            Dim readBytes As Integer = EXE_READ_SIZE

            While currentAddress < EndAddress

                Dim currentPosition As Integer = 0
                Dim continueReading As Boolean = True

                ' The last chunk is shortened; for example, a 1000-byte table is read as 480, 480
                ' and 40 bytes.
                readBytes = Math.Min(CInt(EndAddress - currentAddress), EXE_READ_SIZE)

                Dim exeTableDataReceived = Connection.ReadDevice(currentAddress, readBytes)

                ' A short read throws rather than parsing partial data.
                If exeTableDataReceived.Count <> readBytes Then
                    Throw New UploadTableOfTablesException()
                End If

                ' Only whole 8-byte records are parsed; trailing bytes are left for the next
                ' chunk.
                While currentPosition + ExecutionStrategyEntry.EXE_RECORD_SIZE <= exeTableDataReceived.Count

                    ' Cancellation is checked before each record.
                    token.ThrowIfCancellationRequested()

                    If ExecutionStrategyEntry.IsValid(exeTableDataReceived, currentPosition) Then

                        Dim strategyEntry As New ExecutionStrategyEntry
                        strategyEntry.ParseEntry(exeTableDataReceived, currentPosition)

                        If Not strategyEntry.IsErased Then
                            _list.Add(strategyEntry)
                        End If

                        currentPosition += ExecutionStrategyEntry.EXE_RECORD_SIZE
                        ' currentAddress advances only by consumed records, so the next chunk
                        ' begins right after the last parsed record.
                        currentAddress += ExecutionStrategyEntry.EXE_RECORD_SIZE
                    Else
                        ' An invalid record ends the whole upload, not just the current chunk.
                        continueReading = False
                        Exit While
                    End If
                End While

                ' A position of 0 means nothing was consumed; for example, with 4 bytes left, 4
                ' bytes are read, no record fits and the loop ends instead of repeating forever.
                If Not continueReading OrElse currentPosition = 0 Then
                    Exit While
                End If


            End While

            ' Returns True on every path that does not throw.
            Return True
        End Using

    End Function


    Public Function GetEnumerator() As IEnumerator(Of ExecutionStrategyEntry) Implements IEnumerable(Of ExecutionStrategyEntry).GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function
End Class
