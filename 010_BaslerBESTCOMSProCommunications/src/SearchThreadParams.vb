''' <summary>What SearchThread scans: the connection and the Modbus address range.</summary>
Friend Structure SearchThreadParams
    Public Property ConnParms As IConnectionParms
    Public Property StartAddress As Integer
    Public Property EndAddress As Integer
End Structure

''' <summary>Progress SearchThread reports after each address.</summary>
Friend Structure SearchThreadProgress
    Public Property Entry As ModBusAddressEntry
    Public Property Found As Boolean
    Public Property FoundCount As Integer
    Public Property CanCancel As Boolean
    Public Property State As SearchThreadState
End Structure
