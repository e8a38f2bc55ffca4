' Builds an in-memory directory of named device memory regions from the device's table of tables.
' UploadFromDevice asks the connection where the table is and how big it is, reads it, and Parse
' splits it into 20-byte records between a header record and a "TABLES END" footer.
' UploadConfigData then reads the 56-byte DL CFG table and adds regions for boot code, application
' code, checksums, both data areas, their validation records and the boot buffer. Validate needs
' Valid from Parse and those added entries, so it must run after the upload. On success,
' UpdateFlashTables may shift the flash table addresses to the second data area. Lookups and
' enumeration all read the same shared _list.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

''' <summary>
''' TableOfTables class manages the table of tables on the target device.
''' </summary>
Friend NotInheritable Class TableOfTables
    Implements ITableofTablesCollection

    ''' <summary>
    ''' Size of the device name in the table header
    ''' </summary>
    Const ADDRESS_TABLE_NAME_SIZE As Integer = 12
    ''' <summary>
    ''' Size of a record in the table of tables
    ''' </summary>
    Const ADDRESS_TABLE_RECORD_SIZE As Integer = 20
    ''' <summary>
    ''' Table of tables header
    ''' </summary>
    Const ADDRESS_TABLE_HEADER As String = "TABLES"
    ''' <summary>
    ''' Table of tables footer
    ''' </summary>
    Const ADDRESS_TABLE_FOOTER As String = "TABLES END"
    ''' <summary>
    ''' Table of tables boot header
    ''' </summary>
    Const BOOT_TABLE_HEADER As String = "BOOT TABLE"
    ''' <summary>
    ''' Size of the boot configuration table
    ''' </summary>
    Const BOOT_CFG_SIZE As Integer = 56
    ''' <summary>
    ''' Validation record layout: 14 bytes read per record, with a UShort sequence index at byte 8
    ''' and a UShort flag at byte 10 that means valid when it is zero.
    ''' </summary>
    Const DATA_VALIDATION_SIZE As Integer = 14
    Const DATA_VALIDATION_INDEX_OFFSET As Integer = 8
    Const DATA_VALIDATION_VALID_OFFSET As Integer = 10
    ' DL CFG table
    Const BOOT_CODE_START_OFFSET As Integer = 0
    ''' <summary>
    ''' Byte offsets of UInteger fields inside the 56-byte DL CFG table. Each region has a start and
    ''' an end field, and checksum and validation fields give a single address.
    ''' </summary>
    Const BOOT_CHECKSUM_OFFSET As Integer = 4
    Const BOOT_CODE_END_OFFSET As Integer = 8
    Const APP_CODE_START_OFFSET As Integer = 12
    Const APP_CHECKSUM_OFFSET As Integer = 16
    Const APP_CODE_END_OFFSET As Integer = 20
    Const DATA0_START_OFFSET As Integer = 24
    Const DATA0_VALIDATIONOFFSET As Integer = 28
    Const DATA0_END_OFFSET As Integer = 32
    Const DATA1_START_OFFSET As Integer = 36
    Const DATA1_VALIDATIONOFFSET As Integer = 40
    Const DATA1_END_OFFSET As Integer = 44
    Const TRANSFER_START_OFFSET As Integer = 48
    Const TRANSFER_END_OFFSET As Integer = 52
    ''' <summary>
    ''' Entries are parsed from device records or added from the DL CFG table. UpdateFlashTables
    ''' edits them in place, so later lookups see the shifted addresses.
    ''' </summary>
    Private ReadOnly _list As List(Of TableEntry) = New List(Of TableEntry)

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.TableOfTables")
    ''' <summary>
    ''' Flag to indicate an address table in boot mode.
    ''' </summary>
    Property IsBootMode As Boolean

    ''' <summary>
    ''' Flag to indicate the address table is valid and consistent.
    ''' </summary>
    Property Valid As Boolean
    ''' <summary>
    ''' Device table location in the Address table.  
    ''' </summary>
    Property TableAddress As UInteger

    ''' <summary>
    ''' Number of entries in the device table.
    ''' </summary>
    Property TableSize As Short

    ''' <summary>
    ''' Entries added here are marked Valid directly, because they come from the DL CFG table rather
    ''' than from a parsed record.
    ''' </summary>
    Friend Sub Add(tableName As String, startAddress As UInteger, endAddress As UInteger)
        Me._list.Add(New TableEntry With {.Name = tableName, .StartAddress = startAddress, .EndAddress = endAddress, .Valid = True})
    End Sub

    Friend Sub Clear()
        Me._list.Clear()
    End Sub

    ''' <summary>
    ''' Stored names are trimmed before comparing, but tableName is not, so callers must pass the
    ''' name without padding.
    ''' </summary>
    Public Function Exists(tableName As String) As Boolean Implements ITableofTablesCollection.Exists
        Return (From entry In Me._list
                Where entry.Name.Trim() = tableName
                Select entry).Any()
    End Function

    ''' <summary>
    ''' Returns the first match, built with New TableEntry(entry), or Nothing when no name matches.
    ''' Callers here test Exists first.
    ''' </summary>
    Public Function GetEntry(tableName As String) As ITableEntry Implements ITableofTablesCollection.GetEntry
        Return (From entry In Me._list
                Where entry.Name.Trim() = tableName
                Select New TableEntry(entry)).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Returns False and logs the error if any step throws, including a short read in
    ''' UploadConfigData. It also returns False when the connection reports a zero start address or
    ''' zero size. Parse's own result is not checked here; Validate reads Valid later.
    ''' </summary>
    Public Function UploadFromDevice(device As IDeviceInfo) As Boolean
        Dim isUploaded As Boolean = False

        Try
            ' get table of table info
            Dim tableOfTablesInfo As TableOfTablesInfo = device.Connection.GetTableOfTablesInfo()
            If tableOfTablesInfo.StartAddress > 0 AndAlso tableOfTablesInfo.TableSize > 0 Then
                ' save address and size
                Me.TableAddress = tableOfTablesInfo.StartAddress
                Me.TableSize = tableOfTablesInfo.TableSize
                log.VerboseFormat("TableOfTables Address: {0:X}.  Size: {1}", TableAddress, TableSize)

                Parse(device.Connection.ReadDevice(tableOfTablesInfo.StartAddress, tableOfTablesInfo.TableSize))

                ' Must follow Parse, because Parse clears _list and this adds the DL CFG derived
                ' entries after the parsed ones.
                UploadConfigData(device)

                For Each entry In Me._list
                    log.Verbose(entry.ToString())
                Next

                isUploaded = True
            End If
        Catch ex As Exception

            log.[Error](ex)
        End Try
        Return isUploaded
    End Function

    ''' <summary>
    ''' Counts entries whose names are in the expected set for the current mode. A duplicated name
    ''' counts twice, so the check compares occurrences, not distinct names. Returns False without
    ''' reading the device when Parse did not find the footer.
    ''' </summary>
    Public Function Validate(device As IDeviceInfo) As Boolean
        Dim validated = False
        If Me.Valid Then
            Dim expectedCount As Integer = 0
            Dim actualCount As Integer = 0
            ' Five of the eight boot names (BT_CODE_AREA, BT_CK_PTR, AP_CODE_AREA, AP_CK_PTR,
            ' BOOT_BUFFER) exist only after UploadConfigData has run. Names are matched here
            ' without trimming.
            If Me.IsBootMode Then
                expectedCount = 8
                For Each entry In Me._list
                    Select Case entry.Name
                        Case "PRODUCT INFO", "DL CFG", "DL CTRL", "BOOT_BUFFER", "BT_CK_PTR", "AP_CK_PTR", "AP_CODE_AREA", "BT_CODE_AREA"
                            actualCount += 1
                    End Select
                Next
            Else
                ' Validate the main table of tables
                expectedCount = 17
                ' Unlike the boot branch, names are trimmed before matching, so padded names from
                ' the device records still count.
                For Each deviceTable In Me._list
                    Dim entry As String = deviceTable.Name.Trim()
                    Select Case entry
                        Case "BLOCK INDEX", "PRODUCT INFO", "ACT RAM", "EXE RAM", "MLB RAM", "ACT FL", "EXE FL", "MLB FL",
                             "DWG AREA RAM", "DWG AREA FL", "RESOLVE CTRL", "RAM FL CTRL", "MAIN STATES", "STATE CTRL",
                             "FILENAME RAM", "FILENAME FL", "TASKEXE TIME"
                            actualCount += 1
                            log.VerboseFormat("found {0}", deviceTable.Name)
                    End Select
                Next
            End If

            If expectedCount = actualCount Then
                validated = True
                ' Flash addresses are only adjusted once the table is known to be consistent.
                ' Exceptions from its device reads are not caught here.
                UpdateFlashTables(device)
            End If
        End If
        Return validated
    End Function


    ''' <summary>
    ''' locate each table of the table of tables
    ''' </summary>
    ''' <param name="deviceData">raw table of tables data read from the device</param>
    Private Function Parse(deviceData As DeviceReadData) As Boolean
        ' Integer division drops a trailing partial record. For example, 205 bytes gives 10
        ' records of 20 bytes.
        Dim entryCount = deviceData.Count \ ADDRESS_TABLE_RECORD_SIZE
        Me._list.Clear()
        Me.Valid = False
        For index = 0 To entryCount - 1
            Dim entry = New TableEntry()
            ' Each record is parsed from its own 20-byte subset, so record i starts at byte i *
            ' 20.
            entry.Parse(deviceData.Subset(index * ADDRESS_TABLE_RECORD_SIZE, ADDRESS_TABLE_RECORD_SIZE))
            If Not entry.Valid Then
                Me.Valid = False
                Exit For
            End If
            ' Record 0 is only a header: "BOOT TABLE" switches on boot mode, "TABLES" is normal,
            ' and anything else leaves Valid false. It is never added to the list.
            If index = 0 Then
                If entry.Name.Trim().Equals(BOOT_TABLE_HEADER) Then
                    Me.IsBootMode = True
                ElseIf Not entry.Name.Trim().Equals(ADDRESS_TABLE_HEADER) Then
                    Me.Valid = False
                End If
            Else
                ' The footer record itself is added too, because it is added before the footer
                ' check below.
                Me._list.Add(entry)
            End If
            ' Valid becomes true only here. A table with no footer, or one that hits an invalid
            ' record first, stays invalid.
            If entry.Name.Trim().Equals(ADDRESS_TABLE_FOOTER) Then
                Me.Valid = True
                Exit For
            End If
        Next
        Return Me.Valid
    End Function

    ''' <summary>
    ''' Skipped silently when there is no DL CFG entry or it is not valid. In that case no derived
    ''' entries are added.
    ''' </summary>
    Private Sub UploadConfigData(device As IDeviceInfo)
        Using log.VerboseCall()
            If Me.Exists("DL CFG") Then
                Dim cfgTable As ITableEntry = Me.GetEntry("DL CFG")
                If cfgTable.Valid Then
                    ' A short read throws, and UploadFromDevice catches and logs it, so the upload
                    ' reports failure.
                    Dim tableData As DeviceReadData = device.Connection.ReadDevice(cfgTable.StartAddress, BOOT_CFG_SIZE)
                    If tableData.Count <> BOOT_CFG_SIZE Then
                        Throw New UploadTableOfTablesException()
                    Else
                        ' These two variables are reused for every region. Each Add receives the
                        ' values just read, since UInteger values are passed by value.
                        Dim startAddress As UInteger = 0
                        Dim endAddress As UInteger = 0

                        tableData.Read(startAddress, BOOT_CODE_START_OFFSET)
                        tableData.Read(endAddress, BOOT_CODE_END_OFFSET)
                        Me.Add("BT_CODE_AREA", startAddress, endAddress)

                        tableData.Read(startAddress, BOOT_CHECKSUM_OFFSET)
                        ' Checksum and validation pointers have no end field, so UInteger.MaxValue
                        ' fills EndAddress.
                        Me.Add("BT_CK_PTR", startAddress, UInteger.MaxValue)


                        tableData.Read(startAddress, APP_CODE_START_OFFSET)
                        tableData.Read(endAddress, APP_CODE_END_OFFSET)
                        Me.Add("AP_CODE_AREA", startAddress, endAddress)

                        tableData.Read(startAddress, APP_CHECKSUM_OFFSET)
                        Me.Add("AP_CK_PTR", startAddress, UInteger.MaxValue)

                        tableData.Read(startAddress, DATA0_START_OFFSET)
                        tableData.Read(endAddress, DATA0_END_OFFSET)
                        Me.Add("DATA_0", startAddress, endAddress)

                        tableData.Read(startAddress, DATA0_VALIDATIONOFFSET)
                        Me.Add("VALIDATION_0", startAddress, UInteger.MaxValue)

                        tableData.Read(startAddress, DATA1_START_OFFSET)
                        tableData.Read(endAddress, DATA1_END_OFFSET)
                        Me.Add("DATA_1", startAddress, endAddress)
                        tableData.Read(startAddress, DATA1_VALIDATIONOFFSET)
                        Me.Add("VALIDATION_1", startAddress, UInteger.MaxValue)

                        tableData.Read(startAddress, TRANSFER_START_OFFSET)
                        tableData.Read(endAddress, TRANSFER_END_OFFSET)
                        Me.Add("BOOT_BUFFER", startAddress, endAddress)
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Picks the active data area from the two validation records. When area 1 wins, it moves every
    ''' flash table by the distance between the DATA_1 and DATA_0 start addresses. Nothing changes
    ''' when a validation entry is missing, or when neither record has a zero flag.
    ''' </summary>
    Private Sub UpdateFlashTables(device As IDeviceInfo)
        Using log.VerboseCall()
            If Me.Exists("VALIDATION_0") AndAlso Me.Exists("VALIDATION_1") _
                    AndAlso Me.Exists("DATA_0") AndAlso Me.Exists("DATA_1") Then
                Dim validation0Valid As Boolean
                Dim validation1Valid As Boolean
                Dim validationIndex0 As UShort
                Dim validationIndex1 As UShort
                Dim validationFlag As UShort

                Dim validationTable As ITableEntry = Me.GetEntry("VALIDATION_0")
                If validationTable.Valid Then
                    Dim tableData As DeviceReadData = device.Connection.ReadDevice(validationTable.StartAddress, DATA_VALIDATION_SIZE)
                    If tableData.Count <> DATA_VALIDATION_SIZE Then
                        Throw New UploadTableOfTablesException()
                    End If
                    tableData.Read(validationIndex0, DATA_VALIDATION_INDEX_OFFSET)
                    tableData.Read(validationFlag, DATA_VALIDATION_VALID_OFFSET)
                    ' A zero flag marks the record as valid. An entry with Valid false leaves its
                    ' Boolean at False and its index at 0.
                    validation0Valid = validationFlag = 0
                End If
                validationTable = Me.GetEntry("VALIDATION_1")
                If validationTable.Valid Then
                    Dim tableData As DeviceReadData = device.Connection.ReadDevice(validationTable.StartAddress, DATA_VALIDATION_SIZE)
                    If tableData.Count <> DATA_VALIDATION_SIZE Then
                        Throw New UploadTableOfTablesException()
                    End If
                    tableData.Read(validationIndex1, DATA_VALIDATION_INDEX_OFFSET)
                    tableData.Read(validationFlag, DATA_VALIDATION_VALID_OFFSET)
                    validation1Valid = validationFlag = 0
                End If

                ' Area 1 wins when area 0 is invalid, or when both are valid and index 1 is
                ' strictly greater. Equal indices keep area 0 and leave the addresses unchanged.
                If validation0Valid OrElse validation1Valid Then
                    ' check if one of the data area is valid
                    If Not validation0Valid OrElse (validation1Valid AndAlso validationIndex1 > validationIndex0) Then
                        ' Data area 1 is either newer and/or valid
                        ' The new flash area are data areas 0 and 1 are based on the active data area offset 
                        Dim data0Table As ITableEntry = Me.GetEntry("DATA_0")
                        Dim data1Table As ITableEntry = Me.GetEntry("DATA_1")
                        ' Example: DATA_0 at &H10000 and DATA_1 at &H30000 give an offset of
                        ' &H20000, so ACT FL at &H10400 to &H107FF becomes &H30400 to &H307FF.
                        Dim flashOffset As UInteger = data1Table.StartAddress - data0Table.StartAddress
                        For Each entry In Me._list
                            Select Case entry.Name
                                Case "ACT FL", "EXE FL", "FILENAME FL", "MLB FL", "PASSWORD FL", "DWG AREA FL"
                                    ' update each flash address to use the inactive data area 
                                    entry.StartAddress += flashOffset
                                    entry.EndAddress += flashOffset
                            End Select
                        Next
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The DirectCast succeeds through IEnumerator(Of T) covariance, because TableEntry implements
    ''' ITableEntry.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of ITableEntry) Implements IEnumerable(Of ITableEntry).GetEnumerator
        Return DirectCast(Me._list.GetEnumerator(), IEnumerator(Of ITableEntry))
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Me._list.GetEnumerator()
    End Function

End Class
