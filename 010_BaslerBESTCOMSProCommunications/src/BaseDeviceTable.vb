Option Strict On
Option Explicit On
Option Infer Off

Imports Basler.BESTCOMSPro.Utilities

''' <summary> Abstract Base class for Address based concrete device tables.</summary>
Public MustInherit Class BaseDeviceTable : Implements IDeviceTable, IDisposable

    ''' <summary>
    ''' All bits set. Subclasses use this as the "not yet read" value; PasswordsTable starts its
    ''' controller ID with it.
    ''' </summary>
    Protected Const ILLEGAL_ADDRESS As UInteger = &HFFFFFFFFUI
    Private _comm As IConnection
    Private _dataList As List(Of Byte)

    Private _StartAddress As UInteger

    Private _EndAddress As UInteger

    Private _TableName As String

    Private _ByteCount As Integer

#Region "Get/Set Methods"
    Protected ReadOnly Property Comm() As IConnection
        Get
            Return _comm
        End Get

    End Property

    Public Property StartAddress() As UInteger Implements IDeviceTable.StartAddress
        Get
            Return _StartAddress
        End Get
        Set(ByVal value As UInteger)
            _StartAddress = value
        End Set
    End Property

    Public Property EndAddress() As UInteger Implements IDeviceTable.EndAddress
        Get
            Return _EndAddress
        End Get
        Set(ByVal value As UInteger)
            _EndAddress = value
        End Set
    End Property

    Public Property TableName() As String Implements IDeviceTable.TableName
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    Public Property ByteCount() As Integer Implements IDeviceTable.ByteCount
        Get
            Return _ByteCount
        End Get
        Set(ByVal value As Integer)
            _ByteCount = value
        End Set
    End Property

    ''' <summary>
    ''' Raw table data as a list of bytes.
    ''' </summary>
    Public ReadOnly Property ByteList() As List(Of Byte)
        Get
            ' Created on first access, so this never returns Nothing. That holds even after
            ' Dispose, which sets the list to Nothing; the next access creates a new empty
            ' list.
            If _dataList Is Nothing Then
                _dataList = New List(Of Byte)
            End If
            Return _dataList
        End Get
    End Property
#End Region

    ''' <summary>Initialize with an existing IConnection object using default settings.</summary>
    ''' <param name="comm">An already open connection to a Basler Controller.</param>
    Public Overridable Sub Initialize(comm As IConnection) Implements IDeviceTable.Initialize
        ' Every Load, Parse and Write goes through this connection, so Initialize must run
        ' before any of them.
        _comm = comm
    End Sub

    ''' <summary>Initialize with an existing IConnection object and with a byte count.</summary>
    ''' <param name="comm">An already open connection to a Basler Controller.</param>
    ''' <param name="startAddress">Address of this table in the controller.</param>
    ''' <param name="byteCount">Byte count of the table.</param>
    Public Overridable Sub Initialize(comm As IConnection, startAddress As UInteger, byteCount As Integer) Implements IDeviceTable.Initialize

        Me.StartAddress = startAddress
        Me.ByteCount = byteCount

        ' Called last so that an override of Initialize(comm) already sees StartAddress and
        ' ByteCount set.
        Me.Initialize(comm)

    End Sub


    Public Overridable Sub Load() Implements IDeviceTable.Load
        ' A ByteCount of zero or less skips the read entirely and leaves ByteList as it was.
        If Me.ByteCount > 0 Then
            Parse(_comm.ReadDevice(Me._StartAddress, Me._ByteCount))
        End If
    End Sub

    Public Overridable Sub Load(startAddress As UInteger) Implements IDeviceTable.Load
        Me.StartAddress = startAddress
        If Me.ByteCount > 0 Then
            Parse(_comm.ReadDevice(Me.StartAddress, Me.ByteCount))
        End If
    End Sub

    Public Overridable Sub Load(startAddress As UInteger, byteCount As Integer) Implements IDeviceTable.Load
        Me.StartAddress = startAddress
        Me.ByteCount = byteCount
        ' Unlike the other overloads, this one reads even when byteCount is zero.
        Parse(_comm.ReadDevice(Me.StartAddress, Me.ByteCount))

    End Sub

    Public Overridable Sub Parse(buffer As DeviceReadData) Implements IDeviceTable.Parse
        ' Replaces rather than appends, so after each successful Load ByteList holds one copy
        ' of the table.
        ByteList.Clear()
        ByteList.AddRange(buffer.Buffer)
    End Sub

    ''' <summary>
    ''' Load Raw Table Data
    ''' </summary>
    Public Overridable Function GetRawTableData() As List(Of Byte) Implements IDeviceTable.GetRawTableData
        ' Performs a fresh device read on every call, so the returned list holds the latest
        ' copy of the table.
        Load()

        If _dataList Is Nothing Then
            _dataList = New List(Of Byte)
        End If
        Return _dataList

    End Function

    ''' <summary>
    ''' Write Table Raw data to communication buffer
    ''' </summary>
    Public Overridable Function Write(ByVal deviceData As DeviceWriteData) As Boolean Implements IDeviceTable.Write
        Dim written As Boolean = False
        ' With no connection this returns False instead of throwing.
        If (Me._comm IsNot Nothing) Then
            ' LoginPasswordTable makes the same call with the last argument set to True.
            written = Me._comm.WriteMemory(Me.StartAddress, deviceData, False, False)
        End If
        Return written
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag only controls whether the byte list is released. Any call after
        ' the first one does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                If Me._dataList IsNot Nothing Then
                    Me._dataList.Clear()
                End If
                Me._dataList = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' There is no finalizer work to run once Dispose has released the list.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
