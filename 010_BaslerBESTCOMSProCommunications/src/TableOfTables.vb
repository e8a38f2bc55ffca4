Option Strict On
Option Explicit On

''' <summary>
''' The device's table of tables: 20-byte records of a 12-character name, a start address and an
''' end address, in the device's byte order. The first record ("TABLES" or "BOOT TABLE") spans the
''' table of tables itself and the last is "TABLES END"; each record between them becomes a
''' TableEntry with a concrete table object from DeviceTableFactory.
''' </summary>
Public Class TableOfTables : Inherits BaseDeviceTable

    Private Const RECORD_SIZE As Integer = 20
    Private Const NAME_SIZE As Integer = 12
    Private Const START_OFFSET As Integer = 12
    Private Const END_OFFSET As Integer = 16
    Private Const TABLE_FOOTER As String = "TABLES END"

    Private _isLittleEndian As Boolean?
    Private ReadOnly _tableList As New List(Of TableEntry)

    Public Sub New()
    End Sub

    Public Sub New(startAddress As UInteger, tableSize As UShort)
        MyBase.StartAddress = startAddress
        MyBase.ByteCount = tableSize
    End Sub

    Public ReadOnly Property TableList() As List(Of TableEntry)
        Get
            Return _tableList
        End Get
    End Property

    ''' <summary>
    ''' Byte order of the device, found from the table's first record on first use. This table
    ''' is read from the directly attached device's memory (BridgeTableOfTables reads the
    ''' bridged device's).
    ''' </summary>
    Public Overridable Function IsLittleEndian() As Boolean
        If Not _isLittleEndian.HasValue Then
            _isLittleEndian = CheckEndianess(Comm.ReadDevice(StartAddress, RECORD_SIZE, True))
        End If
        Return _isLittleEndian.Value
    End Function

    ''' <summary>
    ''' The first record spans the table of tables itself: its start address is this table's
    ''' address. Failing that, the order in which the record's span is the smaller one wins.
    ''' </summary>
    Protected Function CheckEndianess(buffer As DeviceReadData) As Boolean
        If buffer Is Nothing OrElse buffer.Count < RECORD_SIZE Then Return False
        Dim leStart As UInteger = buffer.ReadUInt32(START_OFFSET, True)
        Dim beStart As UInteger = buffer.ReadUInt32(START_OFFSET, False)
        If leStart = StartAddress Then Return True
        If beStart = StartAddress Then Return False
        Dim leSpan As Long = CLng(buffer.ReadUInt32(END_OFFSET, True)) - leStart
        Dim beSpan As Long = CLng(buffer.ReadUInt32(END_OFFSET, False)) - beStart
        Return leSpan >= 0 AndAlso (beSpan < 0 OrElse leSpan < beSpan)
    End Function

    Public Overrides Sub Load()
        Dim buffer As DeviceReadData = Comm.ReadDevice(StartAddress, ByteCount, True)
        buffer.SetLittleEndian(IsLittleEndian())
        Parse(buffer)
    End Sub

    Public Overrides Sub Parse(buffer As DeviceReadData)
        _tableList.Clear()
        For index As Integer = 1 To (buffer.Count \ RECORD_SIZE) - 1
            Dim offset As Integer = index * RECORD_SIZE
            Dim name As String = buffer.ReadString(offset, NAME_SIZE)
            If name = TABLE_FOOTER Then Exit For
            Dim entry As New TableEntry With {.TableName = name,
                                              .StartAddress = buffer.ReadUInt32(offset + START_OFFSET),
                                              .EndAddress = buffer.ReadUInt32(offset + END_OFFSET)}
            entry.ByteCount = CInt(entry.EndAddress - entry.StartAddress)
            entry.TableObject = DeviceTableFactory.GetConcreteTable(name)
            entry.TableObject.Initialize(Comm, entry.StartAddress, entry.ByteCount)
            _tableList.Add(entry)
        Next
    End Sub

    ''' <summary>The entry whose trimmed name equals tableName, or Nothing.</summary>
    Public Function GetEntry(tableName As String) As TableEntry
        Return _tableList.FirstOrDefault(Function(entry) entry.TableName.Trim() = tableName)
    End Function

End Class

''' <summary>One record of the table of tables and the table object made for it.</summary>
Public Class TableEntry
    Public Property TableName As String
    Public Property StartAddress As UInteger
    Public Property EndAddress As UInteger
    Public Property ByteCount As Integer
    Public Property TableObject As IDeviceTable

    Public Overrides Function ToString() As String
        Return String.Format("{0}.   0x{1:X8} - 0x{2:X8}", TableName, StartAddress, EndAddress)
    End Function
End Class
