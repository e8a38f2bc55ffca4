Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A device connection over a 64 KB memory laid out by the test (big-endian, as the controller
''' holds it). Reads outside it give zeros. Only what the device model calls is served.
''' </summary>
Friend Class MemoryConnection
    Implements IConnection

    ''' <summary>
    ''' Holds 65,536 bytes (indexes 0 to &amp;HFFFF), all zero until a test writes them. Every
    ''' writer below stores into this array and ReadDevice reads from it, so a write past &amp;HFFFF
    ''' throws instead of wrapping.
    ''' </summary>
    Private ReadOnly _memory(&HFFFF) As Byte

    ''' <summary>Start and size of the table of tables.</summary>
    Friend Property TableOfTablesSpan As Integer()

    ''' <summary>
    ''' Copies the ASCII bytes with no terminator and no padding, so bytes after the text keep
    ''' whatever they held; Encoding.ASCII turns characters outside ASCII into '?'. A string running
    ''' past the end of the array makes CopyTo throw.
    ''' </summary>
    Friend Sub Text(address As Integer, value As String)
        System.Text.Encoding.ASCII.GetBytes(value).CopyTo(_memory, address)
    End Sub

    ''' <summary>
    ''' Stores each value at consecutive addresses starting at address. CByte throws
    ''' OverflowException outside 0 to 255, which is why UInt16 and UInt32 mask every byte with
    ''' &amp;HFF before passing it here.
    ''' </summary>
    Friend Sub Bytes(address As Integer, ParamArray values As Integer())
        For i As Integer = 0 To values.Length - 1
            _memory(address + i) = CByte(values(i))
        Next
    End Sub

    ''' <summary>
    ''' Big-endian, high byte first: 258 (&amp;H0102) is written as 01 then 02, and &amp;H8000 as 80
    ''' then 00. Bits above 16 are dropped by the masks. In Visual Basic &gt;&gt; binds tighter than
    ''' And, so each term is shifted first and masked after.
    ''' </summary>
    Friend Sub UInt16(address As Integer, value As Integer)
        Bytes(address, value >> 8 And &HFF, value And &HFF)
    End Sub

    ''' <summary>
    ''' Four bytes, most significant first: &amp;H1000 is written as 00 00 10 00. Masking each
    ''' shifted byte with &amp;HFF keeps it in range even for negative values, which give their
    ''' two's-complement bytes.
    ''' </summary>
    Friend Sub UInt32(address As Integer, value As Integer)
        Bytes(address, value >> 24 And &HFF, value >> 16 And &HFF, value >> 8 And &HFF, value And &HFF)
    End Sub

    ''' <summary>
    ''' Adding CLng(i) makes each address a Long, so startAddress + i cannot overflow UInteger. Any
    ''' address above &amp;HFFFF reads as 0 instead of throwing: &amp;HFFFE with count 4 gives the
    ''' last two bytes, then 0, 0. Select is deferred, so the bytes come from _memory when the
    ''' sequence is enumerated, not when this call returns.
    ''' </summary>
    Public Function ReadDevice(startAddress As UInteger, count As Integer) As DeviceReadData Implements IConnection.ReadDevice
        Dim data As IEnumerable(Of Byte) = Enumerable.Range(0, count).Select(Function(i) If(startAddress + CLng(i) <= _memory.GetUpperBound(0), _memory(CInt(startAddress + CLng(i))), CByte(0)))
        Return New DeviceReadData(data, startAddress, False)
    End Function

    ''' <summary>
    ''' TableOfTablesSpan must be set before this is called, or indexing Nothing throws. CUShort
    ''' throws if the size is over 65535. LayOutMemory's 19 records give 20 × 19 = 380.
    ''' </summary>
    Public Function GetTableOfTablesInfo() As TableOfTablesInfo Implements IConnection.GetTableOfTablesInfo
        Return New TableOfTablesInfo With {.StartAddress = CUInt(TableOfTablesSpan(0)), .TableSize = CUShort(TableOfTablesSpan(1))}
    End Function

    ''' <summary>
    ''' Never assigned, so it always reports False.
    ''' </summary>
    Public ReadOnly Property IsBridgeConnect As Boolean Implements IConnection.IsBridgeConnect

    ''' <summary>
    ''' Both do nothing, so the memory stays readable after a test's Using block has disposed the
    ''' connection.
    ''' </summary>
    Public Sub Disconnect() Implements IConnection.Disconnect
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ' Not used by the device model.
    Public ReadOnly Property ConnectionParms As IConnectionParms Implements IConnection.ConnectionParms
    ''' <summary>
    ''' These auto-properties are never assigned, so they return their type's default: Nothing, 0 or
    ''' False.
    ''' </summary>
    Public ReadOnly Property ConnectionState As ConnectionState Implements IConnection.ConnectionState
    Public Property Valid As Boolean Implements IConnection.Valid
    Public Property Owner As Form Implements IConnection.Owner
    Public ReadOnly Property ControllerType As String Implements IConnection.ControllerType
    Public ReadOnly Property Metrics As CommMetrics Implements IConnection.Metrics
    Public ReadOnly Property GetMaxDataSize As Integer Implements IConnection.GetMaxDataSize
    Public ReadOnly Property Tables As TableOfTables Implements IConnection.TableOfTables
    Public ReadOnly Property TableOfTableSize As Integer Implements IConnection.TableOfTableSize
    Public ReadOnly Property BridgeTableAddress As UInteger Implements IConnection.BridgeTableAddress

    ''' <summary>
    ''' This member and all the ones below throw NotSupportedException, so a test fails at once if
    ''' the code under test reaches a call this memory does not serve.
    ''' </summary>
    Public Sub ToggleCommunications(enable As Boolean) Implements IConnection.ToggleCommunications
        Throw New NotSupportedException()
    End Sub
    Public Function Connect() As Boolean Implements IConnection.Connect
        Throw New NotSupportedException()
    End Function
    Public Function WriteMemory(startAddress As UInteger, deviceData As DeviceWriteData, Optional verify As Boolean = True, Optional disableAlternatePaths As Boolean = False) As Boolean Implements IConnection.WriteMemory
        Throw New NotSupportedException()
    End Function
    ''' <summary>
    ''' Only the two-argument ReadDevice is served. The overloads with a progress callback or a
    ''' host-memory flag throw.
    ''' </summary>
    Public Function ReadDevice(startAddress As UInteger, count As Integer, progressCallback As IConnection.ReadDeviceProgressDelegate) As DeviceReadData Implements IConnection.ReadDevice
        Throw New NotSupportedException()
    End Function
    Public Function ReadDevice(startAddress As UInteger, count As Integer, readHostMemory As Boolean, Optional disableAlternatePaths As Boolean = False, Optional progressCallback As IConnection.ReadDeviceProgressDelegate = Nothing) As DeviceReadData Implements IConnection.ReadDevice
        Throw New NotSupportedException()
    End Function
    Public Function ReadHoldingRegister(startAddress As UShort, numberOfPoints As UShort) As IEnumerable(Of UShort) Implements IConnection.ReadHoldingRegister
        Throw New NotSupportedException()
    End Function
    Public Function ReadHoldingRegister(startAddress As UShort, numberOfPoints As UShort, controllerID As ControllerSelection) As IEnumerable(Of UShort) Implements IConnection.ReadHoldingRegister
        Throw New NotSupportedException()
    End Function
    Public Function WriteHoldingRegister(startAddress As UShort, dataList As IEnumerable(Of UShort)) As Boolean Implements IConnection.WriteHoldingRegister
        Throw New NotSupportedException()
    End Function
    Public Function ReadInputRegisters(startAddress As UShort, numberOfPoints As UShort) As IEnumerable(Of UShort) Implements IConnection.ReadInputRegisters
        Throw New NotSupportedException()
    End Function
    Public Function ReadInputRegisters(startAddress As UShort, numberOfPoints As UShort, controllerID As ControllerSelection) As IEnumerable(Of UShort) Implements IConnection.ReadInputRegisters
        Throw New NotSupportedException()
    End Function
    Public Function ReadCoils(startAddress As UShort, numberOfPoints As UShort) As IEnumerable(Of Boolean) Implements IConnection.ReadCoils
        Throw New NotSupportedException()
    End Function
    Public Function ReadCoils(startAddress As UShort, numberOfPoints As UShort, controllerID As ControllerSelection) As IEnumerable(Of Boolean) Implements IConnection.ReadCoils
        Throw New NotSupportedException()
    End Function
    Public Function GetDeviceTable(tableName As String) As IDeviceTable Implements IConnection.GetDeviceTable
        Throw New NotSupportedException()
    End Function
    Public Function BridgeConnectSupported() As Boolean Implements IConnection.BridgeConnectSupported
        Throw New NotSupportedException()
    End Function
    Public Function ReadSlaveInfo(slaveCommand As Byte) As List(Of Byte) Implements IConnection.ReadSlaveInfo
        Throw New NotSupportedException()
    End Function
    Public Function GetEthernetConfiguration(slaveCommand As Byte) As EthernetConfiguration Implements IConnection.GetEthernetConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function SetEthernetConfiguration(slaveCommand As Byte, config As EthernetConfiguration) As Boolean Implements IConnection.SetEthernetConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function GetComPortConfiguration(slaveCommand As Byte) As ComPortConfiguration Implements IConnection.GetComPortConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function SetComPortConfiguration(slaveCommand As Byte, config As ComPortConfiguration) As Boolean Implements IConnection.SetComPortConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function GetSlaveAddressConfiguration(slaveCommand As Byte) As SlaveAddressConfiguration Implements IConnection.GetSlaveAddressConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function SetSlaveAddressConfiguration(slaveCommand As Byte, config As SlaveAddressConfiguration) As Boolean Implements IConnection.SetSlaveAddressConfiguration
        Throw New NotSupportedException()
    End Function
    Public Function FileOperationsCommand(command As FileOperationCommands, payload As IFileOperationsPayload) As IFileOperationsPayload Implements IConnection.FileOperationsCommand
        Throw New NotSupportedException()
    End Function
    Public Function Logon(password As String) As Boolean Implements IConnection.Logon
        Throw New NotSupportedException()
    End Function
    Public Sub Logout() Implements IConnection.Logout
        Throw New NotSupportedException()
    End Sub
End Class
