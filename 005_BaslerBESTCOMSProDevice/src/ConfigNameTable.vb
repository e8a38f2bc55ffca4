' Reads a configuration name string from a range of device memory. Only Load(token) works: it
' reads ByteCount bytes at StartAddress through the inherited Connection into ConfigName. The
' other Load overloads and Parse throw. One of the BaseDeviceTable Initialize overloads must set
' the connection and range before Load.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX
Imports System.Threading

Friend NotInheritable Class ConfigNameTable
    Inherits BaseDeviceTable

    Private _configName As String = String.Empty
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ConfigNameTable")

    Public ReadOnly Property ConfigName As String
        Get
            Return _configName
        End Get
    End Property

    ''' <summary>
    ''' The token is not consulted, and the method returns True whenever the read does not throw.
    ''' </summary>
    Public Overloads Function Load(token As CancellationToken) As Boolean
        UploadConfigName()
        Return True
    End Function

    Public Overrides Function Load() As Boolean
        Throw New NotImplementedException("ConfigNameTable::Load cannot be used")
    End Function

    Public Overrides Function Load(startAddress As UInt32) As Boolean
        Throw New NotImplementedException("ConfigNameTable::Load cannot be used")
    End Function

    Public Overrides Function Load(startAddress As UInt32, byteCount As Integer) As Boolean
        Throw New NotImplementedException("ConfigNameTable::Load cannot be used")
    End Function

    Private Overloads Function Parse(dataList As List(Of Byte)) As Boolean
        Throw New NotImplementedException("ConfigNameTable::Parse cannot be used")
    End Function

    Private Sub UploadConfigName()
        ' The whole ByteCount range is read as one string, starting at offset 0 of the returned
        ' data.
        Connection.ReadDevice(StartAddress, ByteCount).Read(_configName, 0, ByteCount)
        log.VerboseFormat("ConfigName: {0}", ConfigName)
    End Sub

End Class
