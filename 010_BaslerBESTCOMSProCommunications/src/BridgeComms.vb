''' <summary>
''' Reads the memory of a device behind a bridge (BE1-MPC) through the connection to the host
''' device.
''' </summary>
Friend Class BridgeComms
    Implements IDisposable

    Private _connection As ModbusConnection

    Public Sub New(ByVal comm As IConnection)
        _connection = DirectCast(comm, ModbusConnection)
    End Sub

    ''' <summary>Always use the legacy (DGM/DPM buffer) bridge protocol.</summary>
    Public Property ForceLegacyMode As Boolean

    Public Function ReadDevice(ByVal startAddress As UInt32, ByVal count As Integer) As DeviceReadData
        Return _connection.ReadBridge(startAddress, count, False, ForceLegacyMode)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _connection = Nothing
    End Sub

End Class
