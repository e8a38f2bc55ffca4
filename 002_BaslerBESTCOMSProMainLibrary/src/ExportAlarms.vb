' Writes a plain-text report of a device's alarm state to a file. ExportReport takes the
' connection from the application and loads the multi-language structure table and the alarm
' structure table for the thread's UI language. It then writes a header, the language list, the
' current and old alarm bit bytes for each alarm source, and the raw alarm queue described by the
' ALARM_CTRL table. Each nested table class derives from BaseDeviceTable. The caller sets its
' start, end and byte count, then calls Initialize with the connection and then Load, and the
' class overrides Parse to decode a DeviceReadData buffer into its properties. Disposing releases
' the cached tables.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports System.IO
Imports System.Threading.Tasks
Imports System.Collections.Concurrent
Imports System.Windows.Forms
Imports Basler.TracerX

Public Class ExportAlarms
    Implements IDisposable

    ''' <summary>
    ''' Name of the queue control table in TableOfTables; the lookup trims the stored name before
    ''' comparing.
    ''' </summary>
    Private Const ALARM_CONTROL_TABLE As String = "ALARM_CTRL"
    ''' <summary>
    ''' Name of the language index table; unlike ALARM_CONTROL_TABLE, the lookup compares this name
    ''' without trimming.
    ''' </summary>
    Private Const ALARM_STRUCTURE_ML_TABLE As String = "ALRM_STRC_ML"

    ''' <summary>
    ''' Set at the start of every ExportReport call; LoadAlarmDescriptions and the table classes
    ''' read through it, so it must be assigned first.
    ''' </summary>
    Private _connection As IConnection

    ''' <summary>
    ''' Built once and reused on later exports; stays Nothing when the device has no ALRM_STRC_ML
    ''' table, in which case the next call looks for it again.
    ''' </summary>
    Private _mlStructureTable As AlarmStructureMLTable
    ''' <summary>
    ''' Cache of loaded alarm structure tables keyed by two-letter language code; entries are only
    ''' added, so a repeat export in the same language does not re-read the device.
    ''' </summary>
    Private _alarmStructures As Dictionary(Of String, AlarmStructureTable) = New Dictionary(Of String, AlarmStructureTable)

    ''' <summary>
    ''' The TracerX Logger to use for our log entries.
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.ExportAlarms")

#Region "Report Generation"
    ''' <summary>
    ''' Orchestrates reading the Alarm and Alarm structure data and writing it out to file
    ''' </summary>
    ''' <param name="app"></param>
    ''' <param name="fileNameAndPath"></param>
    ''' <remarks></remarks>
    Public Sub ExportReport(ByVal app As IApplication, ByVal fileNameAndPath As String)
        ' Must come before LoadAlarmDescriptions, which reads the table list through this
        ' connection.
        Me._connection = app.Connection

        'Get the user's language
        Dim currentLanguage As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

        'Load the alarm descritions: for Multi-language parameter
        LoadAlarmDescriptions()

        ' File.CreateText replaces any existing file at this path.
        Using writer As StreamWriter = File.CreateText(fileNameAndPath)
            'Add Report Header
            AddReportHeader(app, writer)

            'Write the AlarmStructureML table
            writer.WriteLine("AlarmStructureML table (language, start, end)")
            ' When LoadAlarmDescriptions did not find the ALRM_STRC_ML table, _mlStructureTable
            ' is Nothing here and no entries are listed.
            For Each structureEntry In If(_mlStructureTable IsNot Nothing, _mlStructureTable.Entries, New List(Of AlarmStructureMLTable.Entry))
                ' Addresses are written in hexadecimal, e.g. a start address of 4096 appears as
                ' 1000.
                writer.WriteLine(String.Format("{0}{1}, {2:X}, {3:X}", vbTab, structureEntry.Language, structureEntry.StartAddress, structureEntry.EndAddress))
            Next

            ' Without a loaded structure table for this language, the report holds only the header
            ' and the language list, with no alarm or queue sections.
            If _alarmStructures.ContainsKey(currentLanguage) Then ' Write out current alarms
                For Each structureEntry In _alarmStructures(currentLanguage).Entries
                    writer.WriteLine("Alarm Source: {0}", structureEntry.Source)

                    ' One bit per alarm, rounded up to whole bytes with floating division:
                    ' AlarmCount 10 gives 10/8 = 1.25, ceiling 2 bytes; AlarmCount 16 gives
                    ' exactly 2.
                    Dim byteCount = Convert.ToInt32(Math.Ceiling(structureEntry.AlarmCount / 8))

                    ' A read that returns Nothing just omits this line for the source.
                    Dim buffer As DeviceReadData = _connection.ReadDevice(structureEntry.CurrentAlarmPointer, byteCount)
                    If buffer IsNot Nothing Then
                        writer.Write(vbTab)
                        writer.WriteLine("Current bits: " + String.Join(" ", buffer.Buffer.Select(Function(value) BinaryUtils.ByteToHex(value))))
                    End If

                    ' The old-alarm bitmap has the same length as the current one, so byteCount is
                    ' reused.
                    buffer = _connection.ReadDevice(structureEntry.OldAlarmPointer, byteCount)
                    If buffer IsNot Nothing Then
                        writer.Write(vbTab)
                        writer.WriteLine("Old bits: " + String.Join(" ", buffer.Buffer.Select(Function(value) BinaryUtils.ByteToHex(value))))
                    End If
                Next

                'out current alarm queue
                Dim alarmControlTable As TableEntry = _connection.TableOfTables.TableList.Where(
                        Function(table) table.TableName.Trim = ALARM_CONTROL_TABLE).
                        [Select](Function(table) table).
                        FirstOrDefault

                ' When the device has no ALARM_CTRL table, the report ends after the per-source
                ' bits.
                If alarmControlTable IsNot Nothing Then
                    Dim ctrlTable As New AlarmControlTable() With {.StartAddress = alarmControlTable.StartAddress,
                                                                   .EndAddress = alarmControlTable.EndAddress,
                                                                   .ByteCount = alarmControlTable.ByteCount}
                    ' Initialize must run before Load so the table has the connection to read
                    ' from.
                    ctrlTable.Initialize(_connection)
                    ctrlTable.Load()

                    writer.WriteLine("********************************")
                    writer.WriteLine("Device Log")
                    ' The log index is the queue pointer's offset from the buffer start in whole
                    ' entries (integer division). For example, start 0x2000, pointer 0x2030 and
                    ' entry size 16 give 48 \ 16 = 3. It is left empty when EntrySize is 0, to
                    ' avoid dividing by zero.
                    writer.WriteLine("Start: {0:X}.  End: {1:X}.  Current: {2:X}.  Current Log index: {3}",
                                     ctrlTable.BufferStartAddress,
                                     ctrlTable.BufferEndAddress,
                                     ctrlTable.QueuePointer,
                                     If(ctrlTable.EntrySize > 0, ((ctrlTable.QueuePointer - ctrlTable.BufferStartAddress) \ ctrlTable.EntrySize).ToString(), String.Empty))
                    writer.WriteLine(String.Empty)

                    ' Reads end minus start bytes, so BufferEndAddress is treated as one past the
                    ' last byte of the queue.
                    Dim alarmQueue As DeviceReadData = _connection.ReadDevice(ctrlTable.BufferStartAddress, (ctrlTable.BufferEndAddress - ctrlTable.BufferStartAddress))
                    ' Entries are listed only when the read is non-empty and splits evenly into
                    ' EntrySize records; otherwise the section shows just its heading line.
                    If alarmQueue IsNot Nothing AndAlso alarmQueue.Count > 0 AndAlso ctrlTable.EntrySize > 0 AndAlso alarmQueue.Count Mod ctrlTable.EntrySize = 0 Then
                        Dim index As Integer = 0, cnt As Integer = 0

                        'The structure of alarm queue table is sorted in reverse chronological order (The latest alarm happens first).
                        While index < alarmQueue.Count
                            cnt += 1
                            ' Each record is numbered from 1 and printed as EntrySize bytes in
                            ' two-digit hex, taken from the buffer at the current index.
                            writer.WriteLine("{0} - {1}", cnt, String.Join(" ", CollectionUtils.Slice(alarmQueue.Buffer.ToList(), index, ctrlTable.EntrySize).[Select](Function(value) value.ToString("X2"))))
                            index += ctrlTable.EntrySize
                        End While
                    End If
                End If
            End If
            ' The writer is flushed and closed before the timestamps are set, so the closing write
            ' cannot overwrite them.
            writer.Flush()
            writer.Close()
        End Using

        ' Both timestamps are set to the moment the report finished.
        File.SetLastWriteTime(fileNameAndPath, Date.Now)
        File.SetLastAccessTime(fileNameAndPath, Date.Now)
    End Sub

    ''' <summary>
    ''' Writes the export time, controller type, firmware version and firmware date, followed by a
    ''' blank line.
    ''' </summary>
    Private Sub AddReportHeader(ByVal app As IApplication, ByVal writer As StreamWriter)
        writer.WriteLine(String.Format("Export Alarms - {0}", Date.Now))
        writer.WriteLine(String.Format("Controller - {0}", app.ProductInfo.ControllerType))
        writer.WriteLine(String.Format("Firmware Version - {0}", app.ProductInfo.get_FormattedComVersion(True)))
        writer.WriteLine(String.Format("Firmware Version Date - {0}", app.ProductInfo.CommVersionDate))
        writer.WriteLine()
    End Sub

    ''' <summary>
    ''' Load Alarm descriptions
    '''     - Build the structure of the AlarmStructureML table: describes where each language set exists in the Alarm Structures tables.
    '''     - Build the structure of AlarmStructureTable per language set: points to source's alarm descriptions
    '''     - Load alarm description based on the source and named language.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadAlarmDescriptions()
        'Initializing the structure of AlarmStructureML Table
        If Me._mlStructureTable Is Nothing Then
            ' The name must match exactly; a padded name in the table list would not be found
            ' here.
            Dim mlStructureTableEntry = _connection.TableOfTables.TableList.Where(
                Function(table) table.TableName = ALARM_STRUCTURE_ML_TABLE).
                [Select](Function(table) table).
                FirstOrDefault

            ' If the table is absent, nothing is loaded and the alarm sections of the report are
            ' skipped.
            If mlStructureTableEntry IsNot Nothing Then
                Me._mlStructureTable = New AlarmStructureMLTable() With {.StartAddress = mlStructureTableEntry.StartAddress,
                                                                         .EndAddress = mlStructureTableEntry.EndAddress,
                                                                         .ByteCount = mlStructureTableEntry.ByteCount}
                Me._mlStructureTable.Initialize(_connection)
                Me._mlStructureTable.Load()
            End If
        End If

        'Look for the named language set entry in AlarmStructureML table
        Dim currentLanguage As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
        ' The language is read from the current thread again, so it matches ExportReport only when
        ' called on the same thread. Each language is loaded at most once.
        If _mlStructureTable IsNot Nothing AndAlso Not _alarmStructures.ContainsKey(currentLanguage) Then
            Dim mlStructureTableEntry As AlarmStructureMLTable.Entry = _mlStructureTable.Entries.Where(
                Function(language) language.Language = currentLanguage).
                [Select](Function(language) language).
                FirstOrDefault

            ' A language with no entry in the ML table gets no cache entry, and the report then
            ' skips its alarm sections.
            If mlStructureTableEntry IsNot Nothing Then
                ' ByteCount is derived from the address span, e.g. 0x1000 to 0x10A8 gives 168
                ' bytes, which is four 42-byte entries.
                Dim alarmStructureTable As AlarmStructureTable = New AlarmStructureTable() With {
                    .StartAddress = mlStructureTableEntry.StartAddress,
                    .EndAddress = mlStructureTableEntry.EndAddress,
                    .ByteCount = mlStructureTableEntry.EndAddress - mlStructureTableEntry.StartAddress
                }

                alarmStructureTable.Initialize(_connection)
                alarmStructureTable.Load()

                _alarmStructures.Add(currentLanguage, alarmStructureTable)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decodes a 2-byte version followed by 16-byte records, each giving a language code and the
    ''' address range of that language's alarm structure table.
    ''' </summary>
    Private Class AlarmStructureMLTable
        Inherits BaseDeviceTable

        Private Const ENTRY_SIZE As Integer = 16

        Private _entries As List(Of Entry) = New List(Of Entry)
        Public Property Version As Integer
        Public ReadOnly Property Entries As IList(Of Entry)
            Get
                Return Me._entries
            End Get
        End Property

        Public Overrides Sub Parse(ByVal buffer As DeviceReadData)

            ' The payload after the version must be a whole number of records. For example, 50
            ' bytes gives 48 mod 16 = 0, so three entries, while 49 bytes shows the error and
            ' leaves Entries empty. A 2-byte buffer parses to zero entries.
            If buffer Is Nothing OrElse (buffer.Count - 2) Mod ENTRY_SIZE <> 0 Then
                CustomMessageBoxController.ShowMessage("Error in the Alarm Structure ML Table.", "",
                                                   "Alarm Structure ML Table", MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
                Return
            Else
                Me.Version = buffer.ReadInt16(0)

                ' Each record holds an 8-character language code (NUL padding trimmed) followed by
                ' the start and end addresses as unsigned 32-bit values at +8 and +12.
                For index As Integer = 2 To buffer.Count - 1 Step ENTRY_SIZE
                    Dim mlEntry As New Entry() With {
                    .Language = buffer.ReadString(index, 8).Trim(vbNullChar),
                    .StartAddress = buffer.ReadUInt32(index + 8),
                    .EndAddress = buffer.ReadUInt32(index + 12)
                    }

                    ' Entries are appended without clearing, so parsing a second time adds
                    ' duplicate records.
                    Entries.Add(mlEntry)
                Next
            End If

        End Sub

        Public Class Entry
            Public Property Language As String
            Public Property StartAddress As UInt32
            Public Property EndAddress As UInt32
        End Class
    End Class

    ''' <summary>
    ''' Decodes 42-byte alarm source records and then reads each distinct description table they
    ''' point to.
    ''' </summary>
    Private Class AlarmStructureTable
        Inherits BaseDeviceTable

        ''' <summary>
        ''' Record layout: 12-byte source name, 12-byte classification, 16-bit alarm count and
        ''' description size, 32-bit pointers to descriptions, current bits and old bits, and a
        ''' 16-bit security level at 40, ending at 42.
        ''' </summary>
        Private Const ENTRY_SIZE As Integer = 42
        Private Const SOURCE_OFFSET As Integer = 0
        Private Const CLASSIFICATION_OFFSET As Integer = 12
        Private Const ALARMS_COUNT_OFFSET As Integer = 24
        Private Const DESCRIPTION_SIZE_OFFSET As Integer = 26
        Private Const DESCRIPTION_TABLE_OFFSET As Integer = 28
        Private Const CURRENT_ALARMS_PTR_OFFSET As Integer = 32
        Private Const OLD_ALARMS_PTR_OFFSET As Integer = 36
        Private Const SECURITY_LEVEL_OFFSET As Integer = 40
        Private _entries As List(Of Entry) = New List(Of Entry)
        ''' <summary>
        ''' A concurrent dictionary because it is filled from Parallel.ForEach threads in Parse;
        ''' keyed by description table address.
        ''' </summary>
        Private _descriptions As ConcurrentDictionary(Of Integer, IList(Of DescriptionEntry)) = New ConcurrentDictionary(Of Integer, IList(Of DescriptionEntry))
        ''' <summary>
        ''' Keeps one entry per description table address so that sources sharing a table cause only
        ''' one read; used only during Parse.
        ''' </summary>
        Private _descriptionPointers As Dictionary(Of Integer, Entry) = New Dictionary(Of Integer, Entry)

        ''' <summary>
        ''' The TracerX Logger to use for our log entries.
        ''' </summary>
        Private ReadOnly log As Logger = Logger.GetLogger("Basler.BestcomsPro.Base2100.AlarmsDebug.AlarmStructureTable")

        Public ReadOnly Property Entries As IList(Of Entry)
            Get
                Return Me._entries
            End Get
        End Property

        Public ReadOnly Property Descriptions As ConcurrentDictionary(Of Integer, IList(Of DescriptionEntry))
            Get
                Return _descriptions
            End Get
        End Property

        ''' <summary>
        ''' The null checks are needed because Parse already sets _descriptionPointers to Nothing.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If _descriptionPointers IsNot Nothing Then
                _descriptionPointers.Clear()
                _descriptionPointers = Nothing
            End If

            If _descriptions IsNot Nothing Then
                _descriptions.Clear()
                _descriptions = Nothing
            End If

            If _entries IsNot Nothing Then
                _entries.Clear()
                _entries = Nothing
            End If

            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' A zero-length buffer passes the size check and yields no entries and no descriptions.
        ''' </summary>
        Public Overrides Sub Parse(ByVal buffer As DeviceReadData)

            If buffer Is Nothing OrElse buffer.Count Mod ENTRY_SIZE <> 0 Then
                CustomMessageBoxController.ShowMessage("Error in the Alarm Structure Table.", "",
                                                   "Alarm Structure Table", MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
                Return
            End If

            For index As Integer = 0 To buffer.Count - 1 Step ENTRY_SIZE
                Dim structEntry As New Entry() With {
                .Parent = Me,
                .Source = buffer.ReadString(index, CLASSIFICATION_OFFSET).Trim(vbNullChar),
                .Classification = buffer.ReadString(index + CLASSIFICATION_OFFSET, CLASSIFICATION_OFFSET).Trim(vbNullChar),
                .AlarmCount = buffer.ReadInt16(index + ALARMS_COUNT_OFFSET),
                .DescriptionSize = buffer.ReadInt16(index + DESCRIPTION_SIZE_OFFSET),
                .DescriptionTablePointer = buffer.ReadInt32(index + DESCRIPTION_TABLE_OFFSET),
                .CurrentAlarmPointer = buffer.ReadInt32(index + CURRENT_ALARMS_PTR_OFFSET),
                .OldAlarmPointer = buffer.ReadInt32(index + OLD_ALARMS_PTR_OFFSET),
                .SecurityLevel = buffer.ReadInt16(index + SECURITY_LEVEL_OFFSET)
                }

                ' The first source with a given pointer wins, and its AlarmCount and
                ' DescriptionSize decide how much of that table is read.
                If Not _descriptionPointers.ContainsKey(structEntry.DescriptionTablePointer) Then
                    _descriptionPointers.Add(structEntry.DescriptionTablePointer, structEntry)
                End If

                Entries.Add(structEntry)
            Next

            ' Load all alarm descriptions
            Parallel.ForEach(_descriptionPointers.Values, Sub(entry As Entry)
                                                              ' Each call works on a distinct pointer key, so the
                                                              ' reads can run concurrently; ForEach returns only
                                                              ' after all of them finish, so descriptions are
                                                              ' complete when Parse returns.
                                                              LoadAlarmDescriptions(entry)
                                                          End Sub)

            _descriptionPointers.Clear()
            _descriptionPointers = Nothing
        End Sub

        Private Sub LoadAlarmDescriptions(ByRef entry As Entry)
            ' Skips tables that are already loaded.
            If Not Me.Descriptions.ContainsKey(entry.DescriptionTablePointer) Then

                ' Reads one fixed-size slot per alarm, e.g. 20 alarms with 32-byte descriptions
                ' gives 640 bytes.
                Dim descriptionBuffer As DeviceReadData = Me.Comm.ReadDevice(entry.DescriptionTablePointer, entry.AlarmCount * entry.DescriptionSize)

                If descriptionBuffer IsNot Nothing AndAlso descriptionBuffer.Count > 0 Then
                    ' The list is created only when data came back; a failed read leaves no key
                    ' for this pointer.
                    Me.Descriptions.Item(entry.DescriptionTablePointer) = New List(Of DescriptionEntry)

                    Dim i As Integer = 0
                    Dim alarmIdx As Integer = 0

                    While i < descriptionBuffer.Count
                        Me.Descriptions.Item(entry.DescriptionTablePointer).Add(New DescriptionEntry() With {
                                                                                   .AlarmID = alarmIdx,
                                                                                   .Description = descriptionBuffer.ReadString(i, entry.DescriptionSize).Trim(vbNullChar)
                                                                                })
                        ' Slots are consecutive, so with size 32 the descriptions start at 0, 32
                        ' and 64 with AlarmIDs 0, 1 and 2.
                        i += entry.DescriptionSize
                        alarmIdx += 1
                    End While
                End If
            End If
        End Sub

        Public Class Entry
            Public Property Parent As AlarmStructureTable
            Public Property Source As String
            Public Property Classification As String
            Public Property AlarmCount As Integer
            Public Property DescriptionSize As Integer
            Public Property DescriptionTablePointer As Integer
            Public Property CurrentAlarmPointer As Integer
            Public Property OldAlarmPointer As Integer
            Public Property SecurityLevel As Integer
            Public ReadOnly Property DescriptionList As IList(Of DescriptionEntry)
                Get
                    ' The indexer throws KeyNotFoundException when the description read for this
                    ' pointer returned no data.
                    Return Parent.Descriptions.Item(DescriptionTablePointer)
                End Get
            End Property

        End Class

        Public Structure DescriptionEntry
            Public Property AlarmID As Integer
            Public Property Description As String
        End Structure
    End Class

    ''' <summary>
    ''' Reads the queue pointer, the queue buffer's address range and the record size from the
    ''' control table.
    ''' </summary>
    Private Class AlarmControlTable
        Inherits BaseDeviceTable

        Private Const Q_POINTER_OFFSET As Integer = 6

        Private Const START_ADDRESS_OFFSET As Integer = 10
        Private Const END_ADDRESS_OFFSET As Integer = 14
        Private Const ENTRY_SIZE_OFFSET As Integer = 18

        Public Property QueuePointer As Integer
        Public Property BufferStartAddress As Integer
        Public Property BufferEndAddress As Integer
        Public Property EntrySize As Integer

        Public Overrides Sub Parse(ByVal buffer As DeviceReadData)
            ' Requires 20 bytes, enough to cover the 16-bit entry size at offset 18; a shorter
            ' buffer leaves all properties at 0.
            If buffer Is Nothing OrElse buffer.Count < Q_POINTER_OFFSET + 14 Then
                CustomMessageBoxController.ShowMessage("Error in the Alarm Structure Table.", "",
                                                   "Alarm Structure Table", MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
                Return
            End If

            ' 32-bit values at offsets 6, 10 and 14, and a 16-bit entry size at 18; offsets 0 to 5
            ' are not used.
            Me.QueuePointer = buffer.ReadInt32(Q_POINTER_OFFSET)
            Me.BufferStartAddress = buffer.ReadInt32(START_ADDRESS_OFFSET)
            Me.BufferEndAddress = buffer.ReadInt32(END_ADDRESS_OFFSET)
            Me.EntrySize = buffer.ReadInt16(ENTRY_SIZE_OFFSET)
        End Sub
    End Class
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls do nothing once disposedValue is set.
        If Not Me.disposedValue Then
            If disposing Then
                If _alarmStructures IsNot Nothing Then
                    ' Each cached language table releases its own description and entry
                    ' collections.
                    For Each alarmStructureTable As AlarmStructureTable In _alarmStructures.Values
                        If alarmStructureTable IsNot Nothing Then
                            alarmStructureTable.Dispose()
                            alarmStructureTable = Nothing
                        End If
                    Next

                    _alarmStructures.Clear()
                    _alarmStructures = Nothing
                End If

                If _mlStructureTable IsNot Nothing Then
                    _mlStructureTable.Dispose()
                    _mlStructureTable = Nothing
                End If
            End If
        End If
        ' Set even when called with disposing False, in which case no managed cleanup is done.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' The object has no finalizer-side work left after managed cleanup, so finalization is
        ' suppressed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
