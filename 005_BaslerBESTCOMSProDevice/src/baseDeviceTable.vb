' Common base for objects that mirror a table in device memory, holding the connection, the
' device, an address range, a table name and a raw byte buffer. The Initialize overloads set the
' connection and the range, either from the device's TablesList by name or from explicit values.
' The Load overloads read ByteCount bytes through Connection.ReadDevice and pass them to Parse,
' which by default appends the raw bytes to the buffer. GetRawTableData clears the buffer, reloads
' and returns the bytes. An Initialize call must come before any Load, since Connection is
' otherwise Nothing.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' The base class for all object-based tables contained in a Basler device.
''' </summary>
Friend MustInherit Class BaseDeviceTable
    Implements IDisposable

    ''' <summary>
    ''' Sentinel meaning "no address"; StartAddress and EndAddress both default to it.
    ''' </summary>
    Protected Const ILLEGAL_ADDRESS As UInt32 = UInt32.MaxValue

    Private _connection As IConnection
    Private _dataList As List(Of Byte)
    Private _device As IDevice

    ''' <summary>
    ''' Starts True and changes only through SetValid.
    ''' </summary>
    Private _valid As Boolean = True

    Public Property ByteCount() As Integer
        Get
            Return _ByteCount
        End Get
        Set
            _ByteCount = Value
        End Set
    End Property
    ''' <summary>
    ''' -1 means "not set"; Load() and Load(startAddress) skip the read when ByteCount is not
    ''' positive.
    ''' </summary>
    Private _ByteCount As Integer = -1

    Public Property EndAddress() As UInt32
        Get
            Return _EndAddress
        End Get
        Set
            _EndAddress = Value
        End Set
    End Property
    Private _EndAddress As UInt32 = ILLEGAL_ADDRESS

    Public Property StartAddress() As UInt32
        Get
            Return _StartAddress
        End Get
        Set
            _StartAddress = Value
        End Set
    End Property
    Private _StartAddress As UInt32 = ILLEGAL_ADDRESS

    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set
            _TableName = Value
        End Set
    End Property
    Private _TableName As String = String.Empty

    Protected ReadOnly Property Connection As IConnection
        Get
            Return _connection
        End Get
    End Property

    Protected ReadOnly Property Device As IDevice
        Get
            Return _device
        End Get
    End Property

    Public ReadOnly Property Valid As Boolean
        Get
            Return _valid
        End Get
    End Property

    ' Methods
    Protected Sub New()
    End Sub

    Protected Sub New(startAddress As UInt32, tableSize As UShort)
        Me.StartAddress = startAddress
        ByteCount = tableSize
        ' The end address is exclusive; for example, start 0x100 with size 0x20 gives end 0x120.
        EndAddress = startAddress + tableSize
    End Sub

    Public Overridable Sub Initialize(connection As IConnection)
        _connection = connection
    End Sub

    Public Overridable Sub Initialize(device As IDevice, tableName As String)
        _device = device
        If _device IsNot Nothing Then
            _connection = _device.Connection
            ' If the name is not found, the device and connection are still set, but the range and
            ' TableName keep their earlier values.
            Dim tblEntry = device.TablesList.GetEntry(tableName)
            If tblEntry IsNot Nothing Then
                StartAddress = tblEntry.StartAddress
                EndAddress = tblEntry.EndAddress
                ByteCount = tblEntry.ByteCount
                Me.TableName = tableName
            End If
        End If
    End Sub

    Public Overridable Sub Initialize(connection As IConnection, startAddress As UInt32, byteCount As Integer)
        Me.StartAddress = startAddress
        Me.ByteCount = byteCount
        ' The sum is computed as Int32, so startAddress must fit in an Int32; for example, 0x1000
        ' plus 64 gives 0x1040.
        EndAddress = CUInt(CInt(startAddress) + byteCount)
        Initialize(connection)
    End Sub

    Public Overridable Function Load() As Boolean
        Dim retCode As Boolean = False

        If (ByteCount > 0) Then
            ' Returns False without reading when ByteCount is not positive.
            retCode = Parse(Connection.ReadDevice(StartAddress, ByteCount))
        End If

        Return retCode
    End Function

    Public Overridable Function Load(startAddress As UInt32) As Boolean
        Dim retCode As Boolean = False

        ' StartAddress is updated even when no read happens.
        Me.StartAddress = startAddress
        If (ByteCount > 0) Then
            retCode = Parse(Connection.ReadDevice(startAddress, ByteCount))
        End If

        Return retCode
    End Function

    Public Overridable Function Load(startAddress As UInt32, byteCount As Integer) As Boolean
        Me.StartAddress = startAddress
        Me.ByteCount = byteCount
        ' This overload reads without a ByteCount check and leaves EndAddress unchanged.
        Return Parse(Connection.ReadDevice(startAddress, byteCount))
    End Function

    Public Overridable Function Parse(deviceData As DeviceReadData) As Boolean
        If _dataList Is Nothing Then
            _dataList = New List(Of Byte)
        End If

        ' Appends, so repeated loads accumulate bytes unless the buffer is cleared first, as
        ' GetRawTableData does.
        _dataList.AddRange(deviceData.Buffer)

        Return True
    End Function

    Public Overridable Function GetRawTableData() As IEnumerable(Of Byte)
        If _dataList IsNot Nothing Then _dataList.Clear()
        ' The result of Load is ignored; when nothing is read, an empty sequence is returned.
        Load()

        If _dataList Is Nothing Then
            _dataList = New List(Of Byte)
        End If

        ' Skip(0) hands out a lazy sequence instead of the List itself, and it reflects any later
        ' changes to the buffer when enumerated.
        Return _dataList.Skip(0)
    End Function

    Protected Sub SetValid(valid As Boolean)
        _valid = valid
    End Sub

    ''' <summary>
    ''' The default reports that nothing was restored; subclasses that support files override it.
    ''' </summary>
    Friend Overridable Function DeSerialize(reader As BinaryReader) As Boolean
        Return False
    End Function

    Friend Overridable Function Serialize(writer As BinaryWriter) As Boolean
        Return False
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Clears and drops the buffer once; a later Parse creates a new one.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _dataList IsNot Nothing Then
                    _dataList.Clear()
                End If
                _dataList = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
