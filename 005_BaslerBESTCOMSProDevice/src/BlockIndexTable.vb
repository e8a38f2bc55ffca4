' Holds the device's block index as an ordered list of block number and memory address pairs.
' UploadFromDevice finds the "BLOCK INDEX" entry in the device's table of tables, reads that byte
' range and hands it to Parse, which splits it into 6-byte records. Add and Merge fill the list
' directly. Exists looks up a block number, and enumeration yields the entries in stored order.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

''' <summary>
''' The Block Index Table object representation.
''' </summary>
Friend NotInheritable Class BlockIndexTable
    Implements IEnumerable(Of BlockIndexTable.BlockIndexEntry)

    ''' <summary>
    ''' Each record holds an Int16 block number at offset 0 and a UInt32 address at offset 2.
    ''' </summary>
    Private Const BLOCK_INDEX_ENTRY_SIZE As Integer = 6
    Private ReadOnly IDS_INVALID_BLOCK_INDEX_TABLE_SIZE As String = MLString.ml_string(24, "The size of the Block Index Table is not a multiple of its record size.")
    Private _list As New List(Of BlockIndexEntry)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockIndexTable")

    ''' <summary>
    ''' Adds a block to the current table.
    ''' </summary>
    ''' <param name="blockNumber">Block Index</param>
    ''' <param name="address">Address for the block in device memory</param>
    Public Sub Add(blockNumber As Short, address As UInt32)
        _list.Add(New BlockIndexEntry() With {.BlockNumber = blockNumber, .Address = address})
    End Sub

    ''' <summary>
    ''' Empties the contents of this object.
    ''' </summary>
    Public Sub Clear()
        _list.Clear()
    End Sub

    ''' <summary>
    ''' Simple wrapper around the Enumerable.Any call.
    ''' </summary>
    ''' <param name="blockNumber">The blocknumber we are looking for</param>
    ''' <returns>True if we find the item, false otherwise</returns>
    Public Function Exists(blockNumber As Int32) As Boolean
        ' A linear scan of the list; the Int32 argument is compared against each entry's Int16
        ' block number.
        Return _list.Where(Function(entry) entry.BlockNumber = blockNumber).Any()
    End Function

    ''' <summary>
    ''' Replaces rather than appends: the list is cleared before copying, so passing this same table
    ''' leaves it empty.
    ''' </summary>
    Friend Sub Merge(table As BlockIndexTable)
        Me.Clear()
        For Each item In table
            _list.Add(item)
        Next
    End Sub

    Public Sub UploadFromDevice(device As IDeviceInfo)
        ' Without a connection or a "BLOCK INDEX" entry, the current list is left unchanged.
        If device.Connection IsNot Nothing Then
            Dim theEntry As ITableEntry = device.TableOfTables.GetEntry("BLOCK INDEX")
            If theEntry IsNot Nothing Then
                Parse(device.Connection.ReadDevice(theEntry.StartAddress, theEntry.ByteCount))
            End If
        End If
    End Sub

    Private Function Parse(deviceData As DeviceReadData) As Boolean
        ' Integer division; for example, 18 bytes give 3 entries at offsets 0, 6 and 12.
        Dim blockCount = deviceData.Count \ BLOCK_INDEX_ENTRY_SIZE
        Try
            If _list Is Nothing Then
                _list = New List(Of BlockIndexEntry)
            End If

            ' Cleared before the size check, so a badly sized read leaves the table empty.
            _list.Clear()

            ' An empty read, or a size such as 20 bytes that is not a multiple of 6, shows a
            ' message and returns False.
            If deviceData.Count = 0 OrElse deviceData.Count Mod BLOCK_INDEX_ENTRY_SIZE <> 0 Then
                CustomMessageBoxController.ShowMessage(
                    IDS_INVALID_BLOCK_INDEX_TABLE_SIZE, "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                Return False
            Else
                Dim currentPosition As Integer = 0
                For i = 0 To blockCount - 1
                    _list.Add(New BlockIndexEntry() With {.BlockNumber = deviceData.ReadInt16(currentPosition), .Address = deviceData.ReadUInt32(currentPosition + 2)})

                    currentPosition += BLOCK_INDEX_ENTRY_SIZE
                Next

            End If
        Catch ex As Exception
            ' Read errors are logged and swallowed, and the entries added before the error are
            ' kept.
            log.Error(ex)
        End Try

        ' True is returned even after a caught exception.
        Return True
    End Function


    Public Function GetEnumerator() As IEnumerator(Of BlockIndexEntry) Implements IEnumerable(Of BlockIndexEntry).GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Structure BlockIndexEntry

        Public Property BlockNumber As Int16
        Public Property Address As UInt32

        Public Overrides Function ToString() As String
            ' For example, block 5 at address 0xA000 prints as "5.   0x0000A000".
            Return String.Format("{0}.   0x{1:X8}", BlockNumber, Address)
        End Function
    End Structure

End Class
