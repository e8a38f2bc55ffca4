Imports System.Data.Common
Imports Basler.TracerX

''' <summary>
''' Settings database class
''' </summary>
Public Class AppDatabase
    Inherits MainDatabase


#Region "Fields"
    Private Const FILENAME As String = "BestcomsPro.dat"
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLibrary.AppDatabase")

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' This is Shared so that every short-lived AppDatabase, including those made by the Shared
    ''' helpers, reads the same cache. Every access below goes through AppSettings under _lock.
    ''' </summary>
    Private Shared _appSettings As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private Shared ReadOnly _lock As New Object
    Private Shared _observerList As List(Of IDatabaseObserver) = New List(Of IDatabaseObserver)

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Initialzes new instance of Class Database
    ''' </summary>
    Sub New()
        ' The path comes from GetFilePathandName for a fixed file name, so every instance opens
        ' the same database file.
        DatabaseNamenPath = GetFilePathandName(FILENAME)
        Connect(DatabaseNamenPath)

    End Sub
#End Region

#Region "Shared methods"

    ''' <summary>
    ''' This drops the settings cache and every subscription. Both are recreated empty on next use.
    ''' </summary>
    Public Shared Sub Cleanup()
        If _appSettings IsNot Nothing Then
            _appSettings.Clear()
            _appSettings = Nothing

        End If
        If _observerList IsNot Nothing Then
            _observerList.Clear()
            _observerList = Nothing
        End If
    End Sub

#End Region

#Region "App Settings Methods"


    ''' <summary>
    ''' This recreates the cache after Cleanup has set it to Nothing, so the next read reloads it
    ''' from the table.
    ''' </summary>
    Private Shared ReadOnly Property AppSettings As Dictionary(Of String, String)
        Get
            If _appSettings Is Nothing Then
                _appSettings = New Dictionary(Of String, String)
            End If
            Return _appSettings
        End Get
    End Property

    ''' <summary>
    ''' This recreates the list after Cleanup. Observers registered before Cleanup are gone and must
    ''' subscribe again.
    ''' </summary>
    Private Shared ReadOnly Property ObserverList As List(Of IDatabaseObserver)
        Get
            If _observerList Is Nothing Then
                _observerList = New List(Of IDatabaseObserver)
            End If
            Return _observerList
        End Get
    End Property

    ''' <summary>
    ''' Get Description from enum
    ''' </summary>
    ''' <param name="currentEnum">Get description of Enumeration parameter</param>
    ''' <returns>string description</returns>
    ''' <remarks></remarks>
    Private Shared Function GetDescription(ByVal currentEnum As System.Enum) As String
        Dim description As String = String.Empty
        ' The DescriptionAttribute text is the key in the settings tables. Without one the enum
        ' member name is used, so renaming an undecorated member changes which row is read.
        Dim attrib As ComponentModel.DescriptionAttribute = DirectCast([Attribute].GetCustomAttribute(currentEnum.GetType().GetField(currentEnum.ToString()), GetType(ComponentModel.DescriptionAttribute)), System.ComponentModel.DescriptionAttribute)
        If attrib IsNot Nothing Then
            description = attrib.Description
        Else
            description = currentEnum.ToString
        End If
        Return description
    End Function

    Private Shared Function GetAppSettingConstant(setting As AppSettingsEnum) As String

        Return GetDescription(setting)
    End Function

    Private Shared Function GetSystemSettingConstant(setting As SystemSettingEnum) As String

        Return GetDescription(setting)
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <returns>Setting as string</returns>
    Public Shared Function ReadSettingShared(ByVal settingName As AppSettingsEnum) As String
        ' Each Shared helper opens and disposes its own connection. Cached app settings survive
        ' because the cache is Shared.
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName)
        End Using
    End Function

    ''' <summary>
    ''' Reads the settings.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <returns></returns>
    Public Shared Function ReadSettingShared(ByVal settingName As String) As String
        Using db As New AppDatabase()
            Return db.ReadAppSetting(settingName)
        End Using
    End Function

    Public Shared Function ReadSettingShared(ByVal settingName As String, defaultValue As String) As String
        Using db As New AppDatabase()
            Return db.ReadAppSetting(settingName, defaultValue)
        End Using
    End Function

    ''' <summary>
    '''  Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Settings as string</returns>
    Public Shared Function ReadSettingShared(ByVal settingName As AppSettingsEnum, defaultValue As String) As String
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName, defaultValue)
        End Using
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Boolean </returns>
    Public Shared Function ReadSettingShared(ByVal settingName As AppSettingsEnum, defaultValue As Boolean) As Boolean
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName, defaultValue)
        End Using
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns></returns>
    Public Shared Function ReadSettingShared(ByVal settingName As String, defaultValue As Integer) As Integer
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName, defaultValue)
        End Using

    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Integer value.</returns>
    Public Shared Function ReadSettingShared(ByVal settingName As AppSettingsEnum, defaultValue As Integer) As Integer
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName, defaultValue)
        End Using


    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>double value.</returns>
    Public Shared Function ReadSettingShared(ByVal settingName As AppSettingsEnum, defaultValue As Double) As Double
        Using db As New AppDatabase()
            Return db.ReadSetting(settingName, defaultValue)
        End Using


    End Function

    ''' <summary>
    ''' Updates or insert a application setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Public Shared Function UpdateOrInsertAppSettingShared(ByVal settingName As AppSettingsEnum, ByVal value As String) As Boolean
        Using db As New AppDatabase()
            Return db.UpdateOrInsertAppSetting(settingName, value)
        End Using
    End Function

    ''' <summary>
    ''' Updates or insert a application setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Public Shared Function UpdateOrInsertAppSettingShared(settingName As String, value As String) As Boolean
        Using db As New AppDatabase()
            Return db.UpdateOrInsertAppSetting(settingName, value)
        End Using
    End Function

    ''' <summary>
    ''' Saves  application setting.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns></returns>
    Public Shared Function SaveSettingShared(settingName As AppSettingsEnum, ByVal value As String) As Boolean
        Using db As New AppDatabase()
            Return db.UpdateOrInsertAppSetting(settingName,
            value)
        End Using
    End Function
    ''' <summary>
    ''' Saves  application setting.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns></returns>
    Public Shared Function SaveSettingShared(settingName As String, ByVal value As String) As Boolean
        Using db As New AppDatabase()
            Return db.UpdateOrInsertAppSetting(settingName,
            value)
        End Using
    End Function

#Region "Instance methods"
    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <returns>Setting as string</returns>
    Public Function ReadSetting(ByVal settingName As AppSettingsEnum) As String

        Return ReadAppSetting(GetAppSettingConstant(settingName))
    End Function


    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Setting as string</returns>
    Public Function ReadSetting(ByVal settingName As AppSettingsEnum, defaultValue As String) As String

        Return ReadAppSetting(GetAppSettingConstant(settingName), defaultValue)
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Boolean </returns>
    Public Function ReadSetting(ByVal settingName As AppSettingsEnum, defaultValue As Boolean) As Boolean
        Dim result As Boolean
        ' Boolean.ToString gives "True" or "False", which TryParse accepts. A stored value that
        ' does not parse returns the default and stays unchanged in the table.
        If Boolean.TryParse(ReadAppSetting(GetAppSettingConstant(settingName), defaultValue.ToString), result) Then
            Return result
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns></returns>
    Public Function ReadSetting(ByVal settingName As String, defaultValue As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(ReadAppSetting(settingName,
                                           defaultValue.ToString),
                            result) Then
            Return result
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Integer value.</returns>
    Public Function ReadSetting(ByVal settingName As AppSettingsEnum, defaultValue As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(ReadAppSetting(GetAppSettingConstant(settingName),
                                           defaultValue.ToString),
                            result) Then
            Return result
        End If
        Return defaultValue
    End Function


    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Double value.</returns>
    Public Function ReadSetting(ByVal settingName As AppSettingsEnum, defaultValue As Double) As Double
        Dim result As Double
        ' ToString and TryParse both use the current culture. A default of 1.5 is stored as "1,5"
        ' under a comma-decimal culture and parses back only under a culture with the same
        ' separator.
        If Double.TryParse(ReadAppSetting(GetAppSettingConstant(settingName),
                                           defaultValue.ToString),
                            result) Then
            Return result
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Updates or insert a application setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Public Function UpdateOrInsertAppSetting(ByVal settingName As AppSettingsEnum, ByVal value As String) As Boolean
        Return UpdateOrInsertAppSetting(GetAppSettingConstant(settingName), value)
    End Function

    ''' <summary>
    ''' Saves  application setting.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns></returns>
    Public Function SaveSetting(settingName As AppSettingsEnum, ByVal value As String) As Boolean

        Return UpdateOrInsertAppSetting(GetAppSettingConstant(settingName),
        value)

    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <returns>Setting as string</returns>
    Private Function ReadAppSetting(ByVal settingName As String) As String

        Dim result As String = SETTING_NOT_FOUND
        SyncLock _lock
            ' The cache loads every AppSettings row the first time it is empty. After that it is
            ' the only source read, so rows changed outside UpdateOrInsertAppSetting are not seen
            ' until Cleanup drops the cache. A table with no rows leaves the cache empty, so every
            ' read queries the table again.
            If AppSettings.Count = 0 Then

                Dim dataViewCommand As String

                dataViewCommand = ReadAllDataFromTableCommand("AppSettings")
                CheckConnection()
                Using cmd As New SqlServerCe.SqlCeCommand(dataViewCommand, Connection)
                    Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                        While reader.Read
                            ' Dictionary.Add throws ArgumentException when two rows share a
                            ' SettingName, so names must be unique in the table.
                            AppSettings.Add(reader("SettingName").ToString, reader("Value").ToString)

                        End While
                    End Using
                End Using
            End If
            If AppSettings.ContainsKey(settingName) Then
                result = AppSettings(settingName)
            End If
        End SyncLock
        Return result
    End Function

    ''' <summary>
    ''' Reads the value for the app setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Setting as string</returns>
    Private Function ReadAppSetting(ByVal settingName As String, defaultValue As String) As String


        Dim setting As String = ReadAppSetting(settingName)
        ' An empty or Nothing default writes nothing, and the caller gets SETTING_NOT_FOUND. A
        ' non-empty default is persisted on the first read, so later reads return the stored value
        ' even if the default in code changes.
        If setting = SETTING_NOT_FOUND AndAlso Not String.IsNullOrEmpty(defaultValue) Then

            UpdateOrInsertAppSetting(settingName, defaultValue)
            setting = defaultValue
        End If
        Return setting

    End Function

    ''' <summary>
    ''' Updates or insert a application setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Public Function UpdateOrInsertAppSetting(ByVal settingName As String, ByVal value As String) As Boolean
        Dim readFirst As Boolean = False
        Dim success As Boolean = True
        Dim actualValue As String = String.Empty
        Dim valueChanged As Boolean = False

        SyncLock _lock
            ' The cache is written only once it has been loaded. While it is empty, the next read
            ' reloads from the table, which by then holds the new value.
            If AppSettings.Count <> 0 Then
                AppSettings(settingName) = value
            End If
        End SyncLock

        CheckConnection()

        ' Single quotes are doubled because both values go straight into SQL string literals. For
        ' example, it's becomes it''s. A Nothing settingName is stored as an empty name.
        value = value.Replace("'", "''")
        Dim sqlSettingName As String = If(settingName, String.Empty).Replace("'", "''")
        Dim query As String = ReadAllDataFromTableWhereCommand("AppSettings", String.Format("SettingName='{0}'", sqlSettingName))
        Using cmd As New SqlServerCe.SqlCeCommand(query, Connection)
            Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                While reader.Read
                    readFirst = True
                    actualValue = reader("Value").ToString

                End While
            End Using
        End Using
        'New or different  Value need a database event
        valueChanged = True

        If readFirst Then
            ' The stored value, quote-doubled, is compared with the quote-doubled value, and an
            ' empty stored value is always rewritten. A non-empty match is the only path that
            ' skips both the write and the notification.
            If Not String.IsNullOrEmpty(actualValue) AndAlso actualValue.Replace("'", "''") = value Then
                valueChanged = False
            Else
                query = String.Format("Update AppSettings set Value = '{0}' where SettingName='{1}'", value, sqlSettingName)
                ' A result below 1 from ExecuteQuery is reported as failure.
                If ExecuteQuery(query) < 1 Then
                    success = False
                End If
            End If

        Else

            ' The placeholders are swapped: {1} is the name and {0} the value, matching the order
            ' of the column list.
            query = String.Format("Insert Into AppSettings (SettingName,Value) values ('{1}','{0}')", value, sqlSettingName)
            If ExecuteQuery(query) < 1 Then
                success = False
            End If
        End If
        ' Subscribers hear about inserts and updates but not about writes that matched the stored
        ' value. This runs outside _lock.
        If valueChanged Then
            'Only notify when value changed
            NotifySubscribers()
        End If
        Return success
    End Function
#End Region
#End Region

#Region "System Settings"
    Public Shared Function ReadSystemSettingShared(ByVal settingName As SystemSettingEnum) As String
        Using db As New AppDatabase
            Return db.ReadSystemSetting(settingName, String.Empty)
        End Using
    End Function

    Public Shared Function ReadSystemSettingShared(ByVal settingName As SystemSettingEnum, defaultValue As String) As String
        Using db As New AppDatabase
            Return db.ReadSystemSetting(settingName, defaultValue)
        End Using
    End Function

    Public Shared Function UpdateOrInsertSystemSettingShared(ByVal settingName As SystemSettingEnum, ByVal value As String) As Boolean
        Using db As New AppDatabase
            Return db.UpdateOrInsertSystemSetting(settingName, value)
        End Using
    End Function

    Public Function ReadSystemSetting(settingName As SystemSettingEnum) As String
        Return ReadSystemSetting(GetSystemSettingConstant(settingName), String.Empty)
    End Function


    ''' <summary>
    ''' Reads the value for the system setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Setting as string</returns>
    Public Function ReadSystemSetting(ByVal settingName As SystemSettingEnum, defaultValue As String) As String
        Return ReadSystemSetting(GetSystemSettingConstant(settingName), defaultValue)

    End Function

    ''' <summary>
    ''' Updates or insert a system setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Public Function UpdateOrInsertSystemSetting(ByVal settingName As SystemSettingEnum, ByVal value As String) As Boolean
        Return UpdateOrInsertSystemSetting(GetSystemSettingConstant(settingName), value)

    End Function

    ''' <summary>
    ''' Reads the value for the system setting specified.
    ''' </summary>
    ''' <param name="settingName">The setting.</param>
    ''' <param name="defaultValue">The default value. if setting is not found create default.</param>
    ''' <returns>Setting as string</returns>
    Private Function ReadSystemSetting(ByVal settingName As String, defaultValue As String) As String
        ' System settings have no cache, so every call queries the table. If several rows match,
        ' the last one read wins.
        Dim result As String = SETTING_NOT_FOUND


        Dim query As String = String.Format("SettingName='{0}'", If(settingName, String.Empty).Replace("'", "''"))
        Dim dataViewCommand As String = ReadAllDataFromTableWhereCommand("SystemSettings", query)
        CheckConnection()
        Using cmd As New SqlServerCe.SqlCeCommand(dataViewCommand, Connection)
            Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                While reader.Read
                    result = reader("Value").ToString

                End While
            End Using
        End Using

        ' The default rule is the same as for app settings: a missing setting with a non-empty
        ' default is written and returned.
        If result = SETTING_NOT_FOUND AndAlso Not String.IsNullOrEmpty(defaultValue) Then

            UpdateOrInsertSystemSetting(settingName, defaultValue)
            result = defaultValue
        End If
        Return result
    End Function

    ''' <summary>
    ''' Updates or insert a system setting with the specified value.
    ''' </summary>
    ''' <param name="settingName">Name of the setting.</param>
    ''' <param name="value">The value as a string.</param>
    ''' <returns>success of update or insert.</returns>
    Private Function UpdateOrInsertSystemSetting(ByVal settingName As String, ByVal value As String) As Boolean
        Dim readFirst As Boolean = False
        Dim success As Boolean = True
        Dim actualValue As String = String.Empty

        value = value.Replace("'", "''")
        Dim sqlSettingName As String = If(settingName, String.Empty).Replace("'", "''")
        Dim query As String = String.Format("SettingName='{0}'", sqlSettingName)
        Dim dataViewCommand As String = ReadAllDataFromTableWhereCommand("SystemSettings", query)
        CheckConnection()
        Using cmd As New SqlServerCe.SqlCeCommand(dataViewCommand, Connection)
            Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                While reader.Read
                    actualValue = reader("Value").ToString
                    readFirst = True

                End While
            End Using
        End Using
        dataViewCommand = String.Empty
        If readFirst Then
            ' An empty stored value is always rewritten. An equal non-empty value leaves
            ' dataViewCommand empty, so no query runs and success stays True.
            If Not String.IsNullOrEmpty(actualValue) Then
                If actualValue.Replace("'", "''") = value Then
                    'no change no action
                Else
                    dataViewCommand = String.Format("Update SystemSettings set Value = '{0}' where SettingName='{1}'", value, sqlSettingName)
                End If

            Else
                dataViewCommand = String.Format("Update SystemSettings set Value = '{0}' where SettingName='{1}'", value, sqlSettingName)
            End If

        Else

            ' No subscribers are notified for system setting changes.
            dataViewCommand = String.Format("Insert Into SystemSettings (SettingName,Value) values ('{1}','{0}')", value, sqlSettingName)
        End If
        If Not String.IsNullOrEmpty(dataViewCommand) Then
            If ExecuteQuery(dataViewCommand) < 1 Then
                success = False
            End If
        End If
        Return success
    End Function
#End Region

#Region "Methods"

    ''' <summary>
    ''' Inserts records into the database from the data reader
    ''' </summary>
    ''' <param name="tableName">Name of table to insert into</param>
    ''' <param name="reader">Data reader to use to get records</param>
    ''' <param name="columnMappings">Column mappings to use, if null assume 1:1</param>
    ''' <remarks></remarks>
    Public Sub InsertRecords(tableName As String, reader As IDataReader, Optional columnMappings() As DataColumnMapping = Nothing)
        ' Insert the records into the table
        CheckConnection()
        ' Note: The SqlCeCommandBuilder only sets the InsertCommand if the
        ' SqlCeDataAdapter's SelectCommand is not null, so the adapter is
        ' constructed with a SELECT statement from ReadAllDataFromTableCommand.

        Using adapter As New SqlServerCe.SqlCeDataAdapter(ReadAllDataFromTableCommand(tableName), Connection)
            ' The builder derives the INSERT from the schema of the SELECT, so the table must be
            ' readable with that query.
            Dim cb As New SqlServerCe.SqlCeCommandBuilder(adapter)
            ' Load data into the table, inserting as necessary
            Dim dt As New DataTable(tableName)
            If columnMappings IsNot Nothing Then
                ' The mapping is registered with tableName on both sides, matching the DataTable's
                ' name.
                Dim tableMapping As New DataTableMapping(tableName, tableName, columnMappings)
                adapter.TableMappings.Add(tableMapping)

            End If
            ' Set to Upsert to enable inserts
            dt.Load(reader, LoadOption.Upsert)
            ' Upsert loads every reader row into the empty table with RowState Added, so Update
            ' sends each one through this INSERT. With OverwriteChanges the rows would be
            ' Unchanged and nothing would be inserted.
            adapter.InsertCommand = cb.GetInsertCommand()
            adapter.Update(dt)
        End Using
    End Sub
#End Region

#Region "Class settings"
    ''' <summary>
    ''' Read/Save Class Settings
    ''' </summary>
    ''' <param name="obj">Object to read settings values into from the appsetting specified by attribute</param>
    ''' <param name="objType">Type object must be cast as for objType.invokemember</param>
    ''' <returns>true if success</returns>
    ''' <remarks>object to read or save settings values from the appsettings database. object properties must be set and retrieved by ()</remarks>
    Public Function ReadClassSettings(obj As Object, objType As Type) As Boolean
        Return ReadSaveClassSettings(obj, objType, AppSettingsAction.Load)

    End Function


    ''' <summary>
    ''' Read/Save Class Settings
    ''' </summary>
    ''' <param name="obj">Object values to save to the database</param>
    ''' <param name="objType">Type object must be cast as for objType.invokemember</param>
    ''' <returns>true if success</returns>
    ''' <remarks>object to read or save settings values from the appsettings database. object properties must be set and retrieved by ()</remarks>
    Public Function SaveClassSettings(obj As Object, objType As Type) As Boolean
        Return ReadSaveClassSettings(obj, objType, AppSettingsAction.Save)

    End Function

    ''' <summary>
    ''' Read/Save/Reset Class Settings
    ''' </summary>
    ''' <param name="obj">Object to read/save/reset settings values</param>
    ''' <param name="objType">Type Object must be cast as for objType.invokemember</param>
    ''' <returns>true if success</returns>
    ''' <remarks>object to read or save settings values from the appsettings database. object properties must be set and retrieved by ()</remarks>
    Private Function ReadSaveClassSettings(obj As Object, objType As Type, nType As AppSettingsAction) As Boolean
        ' Properties are handled first. An exception that escapes this block returns False before
        ' any field is touched.
        Try
            Dim properties() As System.Reflection.PropertyInfo = objType.GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each p As System.Reflection.PropertyInfo In properties
                'reading and saving/resets
                Dim attributes() As [Attribute] = [Attribute].GetCustomAttributes(p)
                For Each a As [Attribute] In attributes
                    If TypeOf a Is AppSettingsAttribute Then
                        'class settings
                        Dim item As AppSettingsAttribute = a
                        Dim setting As AppSettingsEnum = item.ID
                        Dim defaultvalue As String = item.DefaultValue

                        Select Case nType
                            Case AppSettingsAction.Load

                                ' For properties, IsReadOnly skips Load and Reset, while Save
                                ' writes every attributed property.
                                If Not (item.IsReadOnly) Then
                                    ' Load persists the attribute default for a missing setting
                                    ' through ReadAppSetting.
                                    Dim dbSetting As String = Me.ReadAppSetting(GetDescription(setting), defaultvalue)
                                    Try
                                        ' A numeric string becomes a Boolean through CInt. For
                                        ' example, "0" gives False, "2" gives True, and "0.4"
                                        ' rounds to 0 and so gives False. Other text goes through
                                        ' Convert.ChangeType, so "True" and "False" also work.
                                        If IsNumeric(dbSetting) AndAlso p.PropertyType.Name = "Boolean" Then
                                            If CInt(dbSetting) = 0 Then
                                                p.SetValue(obj, False, Nothing)
                                            Else
                                                p.SetValue(obj, True, Nothing)
                                            End If
                                        Else
                                            p.SetValue(obj, Convert.ChangeType(dbSetting, p.PropertyType), Nothing)
                                        End If

                                    Catch ex As Exception
                                        ' A failed conversion is traced and leaves the member
                                        ' unchanged, and processing moves to the next member.
                                        Trace.WriteLine(String.Format("invalid conversion on property: {0} setting:{1}", p.Name, dbSetting))
                                    End Try
                                End If

                            Case AppSettingsAction.Save
                                ' Save stops at the first failed write and returns False. Members
                                ' already written stay written.
                                If Not (Me.UpdateOrInsertAppSetting(setting, CStr(p.GetValue(obj, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic, Nothing, Nothing, Nothing)))) Then
                                    Return False
                                End If
                            Case AppSettingsAction.Reset
                                If Not (item.IsReadOnly) Then
                                    Try
                                        p.SetValue(obj, Convert.ChangeType(defaultvalue, p.PropertyType), Nothing)
                                    Catch ex As Exception
                                        Trace.WriteLine(String.Format("invalid conversion on property: {0} setting:{1}", p.Name, defaultvalue))
                                    End Try
                                End If
                        End Select
                    End If
                Next
            Next

        Catch ex As Exception
            Trace.Write(String.Format("Error ReadSaveClassSettings: {0}", ex.Message))
            Return False
        End Try
        Try
            Dim fields() As System.Reflection.FieldInfo = objType.GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.GetField)
            For Each f As System.Reflection.FieldInfo In fields
                Dim attributes() As Object = f.GetCustomAttributes(True)
                For Each a As [Attribute] In attributes
                    If TypeOf a Is AppSettingsAttribute Then
                        'class settings
                        Dim item As AppSettingsAttribute = a
                        Dim setting As AppSettingsEnum = item.ID
                        Dim defaultvalue As String = item.DefaultValue
                        Select Case nType
                            Case AppSettingsAction.Load
                                Dim dbSetting As String = Me.ReadAppSetting(GetDescription(setting), defaultvalue)
                                Try
                                    ' This uses the same numeric-to-Boolean rule as for
                                    ' properties.
                                    If IsNumeric(dbSetting) AndAlso f.FieldType.Name = "Boolean" Then
                                        If CInt(dbSetting) = 0 Then
                                            f.SetValue(obj, False)
                                        Else
                                            f.SetValue(obj, True)
                                        End If
                                    Else
                                        f.SetValue(obj, Convert.ChangeType(dbSetting, f.FieldType))
                                    End If

                                Catch ex As Exception
                                    Trace.WriteLine(String.Format("invalid conversion on property: {0} setting:{1}", f.Name, dbSetting))
                                End Try
                            Case AppSettingsAction.Save
                                ' For fields, IsReadOnly skips only Save, while Load and Reset
                                ' apply to every attributed field.
                                If Not (item.IsReadOnly) Then
                                    If Not (Me.UpdateOrInsertAppSetting(setting, CStr(f.GetValue(obj)))) Then
                                        Return False
                                    End If
                                End If
                            Case AppSettingsAction.Reset
                                Try
                                    f.SetValue(obj, Convert.ChangeType(defaultvalue, f.FieldType))
                                Catch ex As Exception
                                    Trace.WriteLine(String.Format("invalid conversion on property: {0} setting:{1}", f.Name, defaultvalue))
                                End Try
                        End Select
                    End If
                Next
            Next

        Catch ex As Exception
            Trace.WriteLine(String.Format("Error ReadSaveClassSettings: {0}", ex.Message))
            Return False
        End Try
        Return True
    End Function
#End Region
#Region "Observer Pattern"

    Public Shared Sub SubscribeToAppSettingsChanges(observer As IDatabaseObserver)
        ' Contains prevents double subscription, so each observer is called once per change.
        If Not ObserverList.Contains(observer) Then
            Logger.GetLogger("Basler.BESTCOMSPro.DataLibrary.AppDatabase").VerboseFormat("Subscribe to AppSettingsChange - {0}", observer.GetType())
            ObserverList.Add(observer)
        End If
    End Sub


    Public Shared Sub UnSubscribeToAppSettingsChanges(observer As IDatabaseObserver)
        If ObserverList.Contains(observer) Then
            Logger.GetLogger("Basler.BESTCOMSPro.DataLibrary.AppDatabase").VerboseFormat("UnSubscribe to AppSettingsChange - {0}", observer.GetType())
            ObserverList.Remove(observer)
        End If
    End Sub

    ''' <summary>
    ''' The observers are called from a copy of the list, as an observer may subscribe or
    ''' unsubscribe others while it rereads its settings. The call carries no setting name, so
    ''' observers reread what they need.
    ''' </summary>
    Private Sub NotifySubscribers()
        'let observers know
        For Each observer As IDatabaseObserver In ObserverList.ToArray()
            observer.NotifyAppSettingsChange()
        Next
    End Sub
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' MyBase.Dispose runs only on explicit disposal and at most once per instance.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                MyBase.Dispose(disposing)
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

    Private Enum AppSettingsAction As Integer
        Load = 0
        Save = 1
        Reset = 2
    End Enum
End Class
