Imports System.Data.OleDb
Public Class LegacyAccessDatabase
    Implements IDisposable
#Region "const"
    ''' <summary>
    ''' The Jet 4.0 OLE DB provider is available only to 32-bit processes, so the host must run as
    ''' 32-bit to open .mdb files.
    ''' </summary>
    Private Const CONNECTIONSTRING As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0};"
    Private Const SELECT_ALL_FROM_TABLE_COMMAND As String = "SELECT * FROM {0}"
#End Region

#Region "Constructors"

    Public Sub New(ByVal databaseNamenPath As String)

        Connect(databaseNamenPath)
    End Sub

    Public Sub New()
    End Sub
#End Region

#Region "Fields"

    Private _connection As OleDbConnection = Nothing
    Private _databaseNamenPath As String = String.Empty

#End Region

#Region "Methods"

#Region "Open/close connection"

    ''' <summary>
    ''' Checks  that database connection is open 
    ''' </summary>
    Private Sub CheckConnection()
        ' After the parameterless constructor or a Connect whose Open failed, the connection is
        ' opened here, and any exception reaches the caller.
        If _connection Is Nothing Then
            _connection = New OleDbConnection(
                 String.Format(CONNECTIONSTRING, _databaseNamenPath))
            _connection.Open()
        Else
            If _connection.State <> ConnectionState.Open Then
                _connection.Open()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates connection string for legacy mdb file and opens a connection
    ''' </summary>
    ''' <param name="databaseNamenPath">Name and path of database to import from</param>
    ''' <remarks></remarks>
    Public Sub Connect(databaseNamenPath As String)

        ' Open failures are only traced, not thrown. The first ReadData call opens the connection
        ' again.
        Try
            ' Open Connection with the mdb file
            _databaseNamenPath = databaseNamenPath
            If _connection IsNot Nothing Then
                _connection.Dispose()
                _connection = Nothing
            End If


            _connection = New OleDbConnection(
                String.Format(CONNECTIONSTRING, _databaseNamenPath))
            _connection.Open()
        Catch ex As Exception
            System.Diagnostics.Trace.Write(String.Format("Unable to open the database:{0} error{1}", _databaseNamenPath, ex.Message))
        End Try
    End Sub

    ''' <summary>
    '''SQL command to read all data from a table
    ''' </summary>
    ''' <param name="tableName">Name of Table </param>
    ''' <returns>SQL query as a string</returns>
    Public Function ReadAllDataFromTableCommand(tableName As String) As String
        ' The table name is inserted unchanged, so names with spaces or reserved words must be
        ' passed already bracketed.
        Return String.Format(SELECT_ALL_FROM_TABLE_COMMAND,
                            tableName)
    End Function
#End Region
    ''' <summary>
    ''' Runs OleDbCommand query on connection
    ''' </summary>
    ''' <param name="sqlCommand">SQL string to execute</param>
    ''' <returns>DataReader object containing query results</returns>
    ''' <remarks></remarks>
    Public Function ReadData(sqlCommand As String) As IDataReader

        CheckConnection()
        ' The reader is returned open and the caller must close it. The connection stays open
        ' until Dispose.
        Using cmd As New Data.OleDb.OleDbCommand(sqlCommand, _connection)
            Return cmd.ExecuteReader()
        End Using

    End Function

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _connection IsNot Nothing Then
                    _connection.Dispose()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
