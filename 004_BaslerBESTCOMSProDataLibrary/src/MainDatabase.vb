' Wraps a password-protected SQL Server Compact database file behind one shared connection, which
' is opened either by the path constructor or lazily by CheckConnection the first time a query
' needs it, and which Dispose releases. Helper functions build SELECT text from a table name,
' field list and optional WHERE or ORDER BY text; ExecuteQuery, ExecuteScalar, ReadData and
' GetTable run such text, and UpdateRecords writes a DataTable back through a command builder.
' GetFilePathandName turns a bare file name into a full path, first beside the executable and then
' under the common application data folder. MainDatabaseFileHandler picks the file to open: the
' given path in edit mode, otherwise a temporary copy that it deletes on Dispose.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Basler.TracerX

Public Class MainDatabase
    Implements IDisposable

    ''' <summary>
    ''' Template for the connection string; {0} receives the database path in both Connect and
    ''' CheckConnection, so a change here affects both ways of opening.
    ''' </summary>
    Private Const CONNECTIONSTRING As String = "Data Source = {0}; Password = YOUR_DATABASE_PASSWORD; Persist Security Info=False;"

    ''' <summary>
    ''' These templates are filled with String.Format and the table, field, WHERE and ORDER BY text
    ''' is inserted verbatim, so callers must pass ready-made SQL fragments and quote any literals
    ''' themselves, for example with FixString.
    ''' </summary>
    Private Const SQL_SELECT_ALL_FROM_TABLE_COMMAND As String = "SELECT * FROM {0} WITH(NOLOCK)"
    Private Const SQL_SELECT_ALL_FROM_TABLE_ORDERED_COMMAND As String = "SELECT * FROM {0} WITH(NOLOCK) ORDER BY {1}"
    Private Const SQL_SELECT_ALL_FROM_TABLE_WHERE_COMMAND As String = "SELECT * FROM {0} WITH(NOLOCK) WHERE {1}"
    Private Const SQL_SELECT_FIELDS_FROM_TABLE_COMMAND As String = "SELECT {0} FROM {1} WITH(NOLOCK)"
    Private Const SQL_SELECT_FIELDS_FROM_TABLE_WHERE_COMMAND As String = "SELECT {0} FROM {1} WITH(NOLOCK) WHERE {2}"

    Public Const SETTING_NOT_FOUND As String = "Not Found"

    ''' <summary>
    ''' Path of the database file; set by Connect or the DatabaseNamenPath property, and read by
    ''' CheckConnection whenever it has to create the connection.
    ''' </summary>
    Dim _databaseNamenPath As String
    ''' <summary>
    ''' The single connection used by every command in this class; it stays Nothing after the
    ''' parameterless constructor until CheckConnection creates it.
    ''' </summary>
    Dim _connection As SqlCeConnection
    Dim _log As Logger = Logger.GetLogger("MainDatabase")
#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' The connection is released only on an explicit Dispose call, but the flag is set in every
    ''' case so that repeated calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not _connection Is Nothing Then
                    _connection.Dispose()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Opens the database at once. Connect catches and logs any failure, so construction succeeds
    ''' even if the connection is missing or closed, and the error reappears when a later
    ''' CheckConnection tries to open it again.
    ''' </summary>
    Public Sub New(ByVal databaseNamenPath As String)
        Connect(databaseNamenPath)
    End Sub

    ''' <summary>
    ''' Creates no connection; DatabaseNamenPath must be set or Connect called before the first
    ''' query, because CheckConnection builds its connection string from that path.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Makes sure the connection is open before handing it out; ExecuteQuery and ExecuteScalar get
    ''' their connection through this property.
    ''' </summary>
    Public ReadOnly Property Connection() As SqlCeConnection
        Get
            CheckConnection()
            Return _connection
        End Get
    End Property


    Protected Friend Property DatabaseNamenPath() As String
        Get
            Return _databaseNamenPath
        End Get
        Set(ByVal value As String)
            _databaseNamenPath = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    '-------------------------------------------------------------------
    '
    '   Connect
    '
    '   Connects to the SQL database and opens the database
    '
    '-------------------------------------------------------------------
    Protected Sub Connect(ByVal databaseNamenPath As String)
        Try
            _databaseNamenPath = databaseNamenPath
            _connection = New SqlCeConnection(String.Format(CONNECTIONSTRING, _databaseNamenPath))
            _connection.Open()
        Catch ex As System.Exception
            ' The exception is logged and not rethrown, which is why the constructor never fails
            ' on a bad path.
            _log.ErrorFormat("Unable to open the database:{0} error{1}", _databaseNamenPath, ex.Message)
            _log.Error(ex)
            ml_string(5, "Help")
        End Try

    End Sub

    '-------------------------------------------------------------------
    '
    '   ExecuteQuery
    '
    '   Execute a SQL command against the database.
    '
    '-------------------------------------------------------------------
    Public Overridable Function ExecuteQuery(ByVal sql As String) As Integer
        Dim recordsAffected As Integer = 0

        Using cmd As New SqlCeCommand(sql, Connection)
            ' Returns the count reported by ExecuteNonQuery, which is the number of rows changed
            ' by an INSERT, UPDATE or DELETE statement.
            recordsAffected = cmd.ExecuteNonQuery()
        End Using

        Return recordsAffected

    End Function


    '-------------------------------------------------------------------
    '
    '   ExecuteScalar
    '
    '   Execute a scalar command against the database. This
    '   command returns one particular value.
    '
    '-------------------------------------------------------------------
    Public Overridable Function ExecuteScalar(ByVal sql As String) As Object
        Dim retObject As Object

        Using cmd As New SqlCeCommand(sql, Connection)
            ' The result is the first column of the first row: Nothing when no rows come back, and
            ' DBNull.Value when that column holds a null.
            retObject = cmd.ExecuteScalar()
        End Using

        Return retObject

    End Function


    '-------------------------------------------------------------------
    '
    '  ReadAllDataFromTableCommand
    '
    '-------------------------------------------------------------------
    Public Function ReadAllDataFromTableCommand(ByVal tableName As String) As String
        ' For example, a table name of Settings gives "SELECT * FROM Settings WITH(NOLOCK)".
        Return String.Format(SQL_SELECT_ALL_FROM_TABLE_COMMAND, tableName)
    End Function


    '-------------------------------------------------------------------
    '
    '  ReadAllDataFromTableOrderedCommand
    '
    '-------------------------------------------------------------------
    Public Function ReadAllDataFromTableOrderedCommand(ByVal tableName As String, _
                                                       ByVal orderedBy As String) As String

        Return String.Format(SQL_SELECT_ALL_FROM_TABLE_ORDERED_COMMAND, tableName, orderedBy)
    End Function


    '-------------------------------------------------------------------
    '
    '  ReadAllDataFromTableWhereCommand
    '
    '-------------------------------------------------------------------
    Public Function ReadAllDataFromTableWhereCommand(ByVal tableName As String, _
                                                     ByVal whereStatement As String) As String

        Return String.Format(SQL_SELECT_ALL_FROM_TABLE_WHERE_COMMAND, tableName, whereStatement)
    End Function

    '-------------------------------------------------------------------
    '
    '  ReadFieldsFromTableCommand
    '
    '-------------------------------------------------------------------
    Public Function ReadFieldsFromTableCommand(ByVal fields() As String, _
                                               ByVal tableName As String) As String

        Dim fieldStr As New StringBuilder

        ' Joins the field names with a comma and a space and puts the separator only before the
        ' second and later names, so {"A","B","C"} becomes "A, B, C".
        For counter As Integer = 0 To fields.Length - 1
            If counter = 0 Then
                fieldStr.Append(fields(counter))
            Else
                fieldStr.Append(", ")
                fieldStr.Append(fields(counter))
            End If
        Next

        Return String.Format(SQL_SELECT_FIELDS_FROM_TABLE_COMMAND, _
                             fieldStr.ToString, _
                             tableName)
    End Function

    '-------------------------------------------------------------------
    '
    '  ReadFieldsFromTableWhere
    '
    '-------------------------------------------------------------------
    Public Function ReadFieldsFromTableWhereCommand(ByVal fields() As String, _
                                                    ByVal tableName As String, _
                                                    ByVal whereStatement As String) As String

        Dim fieldStr As New StringBuilder

        ' Same joining as ReadFieldsFromTableCommand, with the WHERE text appended as given:
        ' fields {"Id","Name"}, table T and where "Id = 3" give "SELECT Id, Name FROM T
        ' WITH(NOLOCK) WHERE Id = 3".
        For counter As Integer = 0 To fields.Length - 1
            If counter = 0 Then
                fieldStr.Append(fields(counter))
            Else
                fieldStr.Append(", ")
                fieldStr.Append(fields(counter))
            End If
        Next

        Return String.Format(SQL_SELECT_FIELDS_FROM_TABLE_WHERE_COMMAND, _
                             fieldStr.ToString, _
                             tableName, _
                             whereStatement)
    End Function

    '-------------------------------------------------------------------
    '
    '   ReadData
    '
    '-------------------------------------------------------------------
    Public Overridable Function ReadData(ByVal sqlCommand As String) As IDataReader
        ' Uses _connection directly after opening it here. The returned reader runs on the shared
        ' connection, and the caller is responsible for closing it.
        CheckConnection()

        Using cmd As New SqlCeCommand(sqlCommand, _connection)
            Return cmd.ExecuteReader()
        End Using
    End Function


    ' AR39541 Add Schematic Logic functionality into BESTCOMSPro 
    '-------------------------------------------------------------------
    '
    '   GetTable
    '-------------------------------------------------------------------
    Public Overridable Function GetTable(sqlCommand As String) As DataTable
        CheckConnection()

        Dim schemaTable As New DataTable()

        Using cmd As New SqlCeCommand(sqlCommand, _connection)
            ' Load pulls every row into the DataTable before the command is disposed, so the
            ' returned table does not depend on the reader or the command.
            schemaTable.Load(cmd.ExecuteReader())
            Return schemaTable
        End Using
    End Function

    '-------------------------------------------------------------------
    '
    '   GetTableData
    '-------------------------------------------------------------------
    Public Overridable Function GetTableData(tableName As String) As DataTable
        CheckConnection()

        Dim schemaTable As New DataTable()

        ' Works like GetTable with the text from SQL_SELECT_ALL_FROM_TABLE_COMMAND, so every
        ' column and row of the named table is returned.
        Using cmd As New SqlCeCommand(String.Format(SQL_SELECT_ALL_FROM_TABLE_COMMAND, tableName), _connection)
            schemaTable.Load(cmd.ExecuteReader())
            Return schemaTable
        End Using
    End Function


    '-------------------------------------------------------------------
    '
    '   UpdateRecords
    '
    '   Update the DataTable to the database.  Assume that the table
    '   has already been written once.
    '
    '-------------------------------------------------------------------
    Public Sub UpdateRecords(ByVal tableName As String, ByVal table As DataTable)
        CheckConnection()

        ' The adapter's select-all text gives the command builder the table schema it needs to
        ' generate the INSERT and UPDATE commands. Update then sends Added rows as inserts and
        ' Modified rows as updates. Generating the update command requires the table to have a
        ' primary key or unique column.
        Using adapter As New SqlCeDataAdapter(ReadAllDataFromTableCommand(tableName), _connection)
            Dim builder As New SqlCeCommandBuilder(adapter)
            adapter.UpdateCommand = builder.GetUpdateCommand()
            adapter.InsertCommand = builder.GetInsertCommand()
            adapter.Update(table)
        End Using

    End Sub
#End Region


#Region "Protected Methods"

    '-------------------------------------------------------------------
    '
    '   CheckConnection
    '
    '   Checks to verify that a connection is present.  If not, it
    '   will connect.
    '
    '-------------------------------------------------------------------
    Protected Overridable Sub CheckConnection()
        ' There are three cases: no connection yet, so one is created from _databaseNamenPath and
        ' opened; a connection that exists but is not open, so it is reopened; or a connection
        ' that is already open, so nothing is done.
        If _connection Is Nothing Then
            _connection = New SqlCeConnection(String.Format(CONNECTIONSTRING, _databaseNamenPath))
            _connection.Open()

        ElseIf _connection.State <> ConnectionState.Open Then
            _connection.Open()
        Else
            ' Connection is active--return.
        End If

    End Sub
#End Region


#Region "Protected Friend Methods"

    Protected Friend Shared Function FixString(ByVal value As String) As String
        ' Trims the value and doubles each single quote so that it can sit inside a quoted SQL
        ' literal; for example " it's " becomes "it''s". A Nothing value throws.
        Return value.Trim.Replace("'", "''")
    End Function

#End Region

#Region "Private Methods"

    '-------------------------------------------------------------------
    '
    '   GetFilePathandName
    '
    '-------------------------------------------------------------------
    Protected Shared Function GetFilePathandName(ByVal filename As String) As String
        Dim directoryName As String
        Dim databaseFilePathandName As String

        directoryName = Path.GetDirectoryName(Application.ExecutablePath)


        ' Adds a trailing backslash when it is missing so the concatenation below forms a valid
        ' path, for example C:\App becomes C:\App\Data\<filename>.
        If Right(directoryName, 1) <> "\" Then
            directoryName &= "\"
        End If

        ' The first candidate is a Data subfolder next to the executable.
        databaseFilePathandName = directoryName & "Data\" & filename
        ' Check to see if the file exists in the same directory as the executing program
        If Not File.Exists(databaseFilePathandName) Then
            ' It wasn't found, now try the CommonApplicationData directory
            directoryName = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

            ' Same trailing-backslash rule for the common application data folder, which is the
            ' second candidate location.
            If Right(directoryName, 1) <> "\" Then
                directoryName &= "\"
            End If
            databaseFilePathandName = directoryName & "Basler Electric\BESTCOMSPro\" & filename
        End If

        ' The exception is raised only when neither candidate exists; otherwise the path that was
        ' found is returned.
        If Not File.Exists(databaseFilePathandName) Then
            Throw New ApplicationException(String.Format(ml_string(3, "The {0} database cannot be found.  Please reinstall the BESTCOMSPro application."), filename))
        End If

        Return databaseFilePathandName
    End Function

#End Region

End Class


Public Class MainDatabaseFileHandler
    Implements IDisposable

    Private _inEditMode As Boolean
    Private _databaseNamenPath As String

    Public ReadOnly Property DatabaseNamenPath() As String
        Get
            Return _databaseNamenPath
        End Get
    End Property

    ''' <summary>
    ''' In edit mode the caller works on the original file. Otherwise the source is copied to a
    ''' temporary file so that changes never reach the original. GetTempFileName has already created
    ''' that file empty, which is why the copy must overwrite it, and why a failed copy deletes it
    ''' before rethrowing.
    ''' </summary>
    Public Sub New(ByVal databaseNamenPath As String, _
                   ByVal inEditMode As Boolean)

        _inEditMode = inEditMode
        If _inEditMode Then
            _databaseNamenPath = databaseNamenPath
        Else
            _databaseNamenPath = Path.GetTempFileName()
            Try
                File.Copy(databaseNamenPath, _databaseNamenPath, True)
            Catch
                File.Delete(_databaseNamenPath)
                Throw
            End Try
            ' Some attributres could cause errors
            If (File.GetAttributes(_databaseNamenPath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                File.SetAttributes(_databaseNamenPath, FileAttributes.Normal)
            End If
        End If

    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Deletes only the temporary copy and never touches the edit-mode original. File.Delete
        ' fails on a file that is still open, so any MainDatabase opened on the copy should be
        ' disposed before this runs.
        If Not Me.disposedValue Then
            If disposing Then
                If Not _inEditMode Then
                    If File.Exists(_databaseNamenPath) Then
                        File.Delete(_databaseNamenPath)
                    End If
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
