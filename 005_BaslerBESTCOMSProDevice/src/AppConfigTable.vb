Imports Basler.BESTCOMSPro.Communications
Imports System.Threading
Imports Basler.TracerX

''' <summary>
''' Represents the collection of application configuration data that stores IED name and config file
''' </summary>
''' <remarks>Entries in this table are stored in C-style strings and so are null terminated</remarks>
Partial Friend NotInheritable Class AppConfigTable
   Inherits BaseDeviceTable
   Implements IEnumerable(Of AppConfigEntry)

#Region "Member Data"
   ''' <summary>
   ''' 1190 is 85 records of 14 bytes, so every full read holds whole records.
   ''' </summary>
   Private Const READ_RECORD_COUNT As Integer = 85
   Private ACT_READ_SIZE As Integer = 1190
   Private _list As New List(Of AppConfigEntry)
   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.AppConfigTable")
#End Region

   Public Overloads Function Load(ByVal token As CancellationToken) As Boolean
      Return UploadACT(token)
   End Function

   ''' <summary>
   ''' Only the overload that takes a CancellationToken uploads. The other Load overloads and
   ''' Parse throw.
   ''' </summary>
   Public Overrides Function Load() As Boolean
      Throw New NotImplementedException("AppConfigTable::Load cannot be used")
   End Function

   Public Overrides Function Load(ByVal startAddress As UInt32) As Boolean
      Throw New NotImplementedException("AppConfigTable::Load cannot be used")
   End Function

   Public Overrides Function Load(ByVal startAddress As UInt32, ByVal byteCount As Integer) As Boolean
      Throw New NotImplementedException("AppConfigTable::Load cannot be used")
   End Function

   Private Function Parse(ByVal dataList As List(Of Byte)) As Boolean
      Throw New NotImplementedException("AppConfigTable::Parse cannot be used")
   End Function

   Private Function UploadACT(ByVal token As CancellationToken) As Boolean
      Using log.VerboseCall
         Dim retVal As Boolean = False

         Dim SeriesStartAddress As UInt32 = StartAddress
         'Number of bytes to read per quanta is all we read when we can.
         'we will have to adjust this value every time we hit the end of the table
         'remaining bytes to read will tell us how many bytes to read per quanta
         Dim ReadByteCount As Integer = ACT_READ_SIZE

         ' The address moves forward only by parsed records, so each read starts at the first
         ' byte not yet parsed.
         While SeriesStartAddress < EndAddress
            Dim curr_position As Integer = 0
            Dim validSeries = True

            ''next we have to either read the max byte count which will put us within our 
            ''record count limit or we will have to read fewer bytes to match how many are left to read
            ReadByteCount = CInt(EndAddress - SeriesStartAddress)
            If ReadByteCount > ACT_READ_SIZE Then
               ReadByteCount = ACT_READ_SIZE
            End If
            'we just scan the returned dataset an create+add the entries as we go
            token.ThrowIfCancellationRequested()
            Dim devReadData As DeviceReadData = Connection.ReadDevice(SeriesStartAddress, ReadByteCount)

            ' A short read stops the whole upload with an exception. Entries already added stay
            ' in the list.
            If devReadData.Count <> ReadByteCount Then
               Throw New UploadTableOfTablesException
            End If

            ' Each whole record of the chunk is parsed, the last one too.
            While (curr_position + 14) <= devReadData.Count
               If AppConfigEntry.IsValid(devReadData, curr_position) Then
                  Dim entry As New AppConfigEntry
                  entry.ParseEntry(devReadData, curr_position, SeriesStartAddress)
                  ' An erased record is not kept, but the position still moves past it.
                  If entry.IsErased = False Then
                     _list.Add(entry)
                  End If
                  curr_position += 14
                  SeriesStartAddress += 14UI
               Else
                  ' The first invalid record ends the whole upload, not just this chunk.
                  validSeries = False
                  Exit While
               End If
            End While
            If validSeries = False OrElse curr_position = 0 Then
               Exit While
            End If
         End While

         Return retVal
      End Using
   End Function

   Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of AppConfigEntry) Implements System.Collections.Generic.IEnumerable(Of AppConfigEntry).GetEnumerator
      Return _list.GetEnumerator
   End Function

   Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return _list.GetEnumerator
   End Function
End Class
