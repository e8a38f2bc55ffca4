Imports System.IO
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.DeviceLibrary
Imports System.Data
Imports Basler.ConfigSettings

''' <summary>
''' Methods for upgrading a prior version of BESTCOMS Pro to the current version.
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class VersionUpgrade
    ''' <summary>
    ''' The class exposes only shared members and is never instantiated.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Shared ReadOnly log As Logger = Logger.GetLogger("ShellLibrary.VersionUpgrade")

    ''' <summary>
    ''' This is the version assumed when the database has no version setting. 2.3 is the version
    ''' every upgrade path ends at.
    ''' </summary>
    Private Const initialVersion As String = "1.0"
    Private Const VERS_1_1 As String = "1.1"
    Private Const VERS_1_2 As String = "1.2"
    Private Const VERS_1_3 As String = "1.3"
    Private Const VERS_2_0 As String = "2.0"
    Private Const VERS_2_1 As String = "2.1"
    Private Const VERS_2_2 As String = "2.2"
    Private Const VERS_2_3 As String = "2.3"

    ''' <summary>
    ''' This field is set from the database at the start of UpgradeBestcomsPro. UpdateDatabase
    ''' depends on it being read before it is called.
    ''' </summary>
    Private Shared _currentVersion As String = String.Empty

    ''' <summary>
    ''' Updates BESTCOMS Pro files from a prior version to the current version, if necessary.
    ''' </summary>
    ''' <remarks>This method must be called before using UserSettings for anything because the possibilities of changes to
    ''' versional folder and file path is the greatest.</remarks>
    Friend Shared Sub UpgradeBestcomsPro()
        ' If there is no setting found in the database, then the current version is initial version
        _currentVersion = AppDatabase.ReadSystemSettingShared(SystemSettingEnum.DatabaseVersion, initialVersion)

        ' upgrade database
        UpdateDatabase()

        'move config files to the common application data path
        UpdateConfigFilesPath()

        'upgrade config file settings to v2.3
        UpdateConfigSettings()
    End Sub

    ''' <summary>
    ''' Updates the application database to the current version of BESTCOMS Pro.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub UpdateDatabase()
        ' Visual Basic Select Case does not fall through, so each Case repeats every step from
        ' its own version up to 2.3 in order. A new step goes at the end of every Case that
        ' precedes it. A stored version of 2.3, or any value not listed here, matches no Case
        ' and leaves the schema untouched.
        Select Case _currentVersion
            Case initialVersion
                Using db As New AppDatabase
                    Try
                        ' The column is added as nullable and its default set separately, so
                        ' existing alarm descriptions keep NULL here. Only new rows get
                        ' 'False'.
                        Dim sql As String = "Alter Table AlarmDescriptions Add DisableNotification nvarchar(10) NULL"

                        db.ExecuteQuery(sql)

                        sql = "Alter Table AlarmDescriptions Alter Column DisableNotification Set Default 'False'"

                        db.ExecuteQuery(sql)

                        AddNewAlarmSOETracking(db)

                        UpdateStdPaperSizesTable(db)

                        UpdateMonitorViewTable(db)

                        AddControllerSelect2MonitorElements(db)

                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        ' The version row is written only after every step succeeds, so a
                        ' failure leaves the stored version unchanged. The error is only
                        ' logged, and the path and settings upgrades still run afterwards.
                        log.Error(ex)
                    End Try
                End Using


            'Cases are handled to make sure we don't upgrade unnecessarily. 
            'Every database update code should be in its own separated segment of code, 
            'each segment added to the same Case in sequence without break or exit, 
            'and not repeated for any other case statement.
            Case VERS_1_1
                Using db As New AppDatabase
                    Try
                        AddNewAlarmSOETracking(db)

                        UpdateStdPaperSizesTable(db)

                        UpdateMonitorViewTable(db)

                        AddControllerSelect2MonitorElements(db)

                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using

            Case VERS_1_2
                Using db As New AppDatabase
                    Try
                        UpdateStdPaperSizesTable(db)

                        UpdateMonitorViewTable(db)

                        AddControllerSelect2MonitorElements(db)

                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using

            Case VERS_1_3
                Using db As New AppDatabase
                    Try
                        UpdateMonitorViewTable(db)

                        AddControllerSelect2MonitorElements(db)

                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using

            Case VERS_2_0
                Using db As New AppDatabase
                    Try
                        AddControllerSelect2MonitorElements(db)

                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using

            Case VERS_2_1
                Using db As New AppDatabase
                    Try
                        'swapRegisters
                        AddSwapRegisters2MonitorElements(db)

                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using

            Case VERS_2_2
                Using db As New AppDatabase
                    Try
                        'Changes required for Alarm Description tables
                        AddAlarmDescriptionMLTable(db)

                        'update the app database version
                        db.UpdateOrInsertSystemSetting(SystemSettingEnum.DatabaseVersion, VERS_2_3)
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                End Using
        End Select
    End Sub

    Private Shared Sub AddNewAlarmSOETracking(ByVal db As AppDatabase)

        ' SortID is an identity column, so the database assigns the sort order for each alarm
        ' and SOE pair.
        Dim sql As String = "Create Table AlarmSOE_SortIDs (SortID int IDENTITY PRIMARY KEY, AlarmID int, SoeID int)"
        db.ExecuteQuery(sql)

        ' A default applies only to rows inserted later. Rows that already exist keep NULL
        ' until the updates at the end of this method set them to 0.
        sql = "Alter Table AlarmLog Add SortID int NULL"
        db.ExecuteQuery(sql)

        sql = "Alter Table AlarmLog Alter Column SortID Set Default 0"
        db.ExecuteQuery(sql)

        sql = "Alter Table SOE Add SortID int NULL"
        db.ExecuteQuery(sql)

        sql = "Alter Table SOE Alter Column SortID Set Default 0"
        db.ExecuteQuery(sql)

        ' Set all values to zero.

        sql = "Update AlarmLog set SortID = 0 where SortID Is NUll"
        db.ExecuteQuery(sql)

        sql = "Update SOE set SortID = 0 where SortID Is NUll"
        db.ExecuteQuery(sql)
    End Sub

    Private Shared Sub UpdateStdPaperSizesTable(ByVal db As AppDatabase)
        ' decimal(8,1) keeps one decimal place, enough for sizes like 8.5 in or 215.9 mm.
        Dim sql As String = String.Format("Alter Table {0} Alter Column {1} decimal(8,1)", "StdPaperSizes",
                                          "Width_in")
        db.ExecuteQuery(sql.ToString)

        sql = String.Format("Alter Table {0} Alter Column {1} decimal(8,1)", "StdPaperSizes",
                                          "Height_in")
        db.ExecuteQuery(sql.ToString)

        sql = String.Format("Alter Table {0} Alter Column {1} decimal(8,1)", "StdPaperSizes",
                                          "Width_mm")
        db.ExecuteQuery(sql.ToString)

        sql = String.Format("Alter Table {0} Alter Column {1} decimal(8,1)", "StdPaperSizes",
                                          "Height_mm")
        db.ExecuteQuery(sql.ToString)

    End Sub

    Private Shared Sub UpdateMonitorViewTable(ByVal db As AppDatabase)
        'add new column with default value
        Dim sql As String = String.Format("Alter Table {0} Add RefreshIntervalMsec int NOT NULL DEFAULT 10000", "MonitorViews")
        ' NOT NULL DEFAULT fills existing rows with 10000. The update below then replaces that
        ' with the old interval times 1000; for example, 5 becomes 5000. The column must exist
        ' before that update runs.
        db.ExecuteQuery(sql)

        sql = String.Format("Update {0} set RefreshIntervalMsec = RefreshInterval * 1000", "MonitorViews")
        db.ExecuteQuery(sql)
    End Sub

    Private Shared Sub AddControllerSelect2MonitorElements(ByVal db As AppDatabase)
        'add new column with default value
        Dim sql As String = String.Format("Alter Table {0} Add ControllerID int NOT NULL DEFAULT 0", "MonitorElements")
        db.ExecuteQuery(sql)
    End Sub

    Private Shared Sub AddSwapRegisters2MonitorElements(ByVal db As AppDatabase)
        'add new column with default value
        Dim sql As String = String.Format("Alter Table {0} Add RegSize int NOT NULL DEFAULT 1", "MonitorElements")
        db.ExecuteQuery(sql)

        sql = String.Format("Alter Table {0} Add SizeInBytes int NOT NULL DEFAULT 2", "MonitorElements")
        db.ExecuteQuery(sql)

        sql = String.Format("Alter Table {0} Add SwapRegisters int NOT NULL DEFAULT 0", "MonitorElements")
        db.ExecuteQuery(sql)
    End Sub

    Private Shared Sub AddAlarmDescriptionMLTable(ByVal db As AppDatabase)
        Dim sql As String = "Create Table MLStrings (MLStringID int NOT NULL, Language nvarchar(10) NOT NULL, Value nvarchar(200))"
        db.ExecuteQuery(sql)

        ' The composite key allows one text per string ID per language.
        sql = "ALTER TABLE MLStrings ADD CONSTRAINT pk_key PRIMARY KEY (MLStringID, Language)"
        db.ExecuteQuery(sql)

        ' UNION drops duplicates across both tables, so a text used both as a description and
        ' as a structure name gets a single ID. IDs are numbered from 1 in reader order; for
        ' example, three distinct texts get 1, 2 and 3, all stored as language 'en'.
        sql = "SELECT DISTINCT Description FROM AlarmDescriptions UNION SELECT DISTINCT Name FROM AlarmStructures"
        Dim count As Integer = 0

        Using reader As IDataReader = db.ReadData(sql)
            While reader.Read
                count += 1
                ' Single quotes are doubled so that texts with apostrophes stay inside the SQL
                ' literal.
                sql = String.Format("Insert into MLStrings (MLStringID, Language, Value) values ({0}, 'en', '{1}')", count, reader(0).ToString.Replace("'", "''"))
                db.ExecuteQuery(sql)
            End While
        End Using

        ' The ID columns are added only after MLStrings is filled. They are nullable, so a row
        ' whose text matches no Value keeps NULL.
        sql = "Alter Table AlarmStructures Add MLStringID int"
        db.ExecuteQuery(sql)

        sql = "Alter Table AlarmDescriptions Add MLStringID int"
        db.ExecuteQuery(sql)

        ' Column 0 is MLStringID and column 2 is Value, following the column order of the
        ' Create Table above. Both tables are matched by exact text, so a shared text receives
        ' the same ID in each.
        Using table As DataTable = db.GetTable(db.ReadAllDataFromTableCommand("MLStrings"))
            For Each row As DataRow In table.Rows
                sql = String.Format("Update AlarmStructures set MLStringID = {0} where Name ='{1}'", CInt(row(0).ToString), row(2).ToString.Replace("'", "''"))
                db.ExecuteQuery(sql)

                sql = String.Format("Update AlarmDescriptions set MLStringID = {0} where Description ='{1}'", CInt(row(0).ToString), row(2).ToString.Replace("'", "''"))
                db.ExecuteQuery(sql)
            Next
        End Using
    End Sub

    Private Shared Sub UpdateConfigFilesPath()
        'Move the Config files from application path to common application data path
        Dim selectedDeviceName As String = AppDatabase.ReadSettingShared(AppSettingsEnum.SelectedDeviceName, String.Empty)

        ' Migration only happens for an installation that has already stored a selected device
        ' name; "Not Found" counts the same as none.
        If Not String.IsNullOrEmpty(selectedDeviceName) AndAlso selectedDeviceName <> "Not Found" Then

            Dim targetFilePath As String = ccToolUpgrade.GetFilePath()

            ' The step runs only while the target folder is missing. Once CreateConfigFolders
            ' has made it, later starts skip the whole migration.
            If Not String.IsNullOrEmpty(targetFilePath) AndAlso Not Directory.Exists(targetFilePath) Then

                'prepare for new path
                Dim paths As New ConfigFilePaths

                'create new folder if it does not exist; this is for prior version only with path set to under installation
                ccToolUpgrade.CreateConfigFolders(paths)

                ' The old locations are read before CopyConfigFiles and before any setting is
                ' rewritten, so the checks below see the earlier values.
                Dim oldConfigPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigFilePath, String.Empty)
                Dim oldEventPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.EventFilePath, String.Empty)
                Dim oldFirmwarePath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.FirmwareDownloadPath, String.Empty)
                Dim oldMonitorPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.MonitorFilePath, String.Empty)

                'copy files from old folder to new
                ccToolUpgrade.CopyConfigFiles()

                'upgrade config files path settings in database only if the config files path is the previous default (under installation)
                ' A path outside the common application data folder is left as the user set
                ' it. Monitor and workspace paths further down are overwritten
                ' unconditionally.
                If oldConfigPath.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
                    AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.ConfigFilePath, paths.configPath)
                End If

                'upgrade event files path settings in database only if the event files path is the previous default (under installation)
                If oldEventPath.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
                    AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventFilePath, paths.eventPath)
                End If

                'upgrade firmware files path settings in database only if the firmware files path is the previous default (under installation)
                If oldFirmwarePath.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
                    AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.FirmwareDownloadPath, paths.firmwarePath)
                End If

                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.MonitorFilePath, paths.monitorPath)
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.WorkspaceFilePath, paths.workspacePath)

            End If
        End If
    End Sub

    Private Shared Sub UpdateConfigSettings()
        Using log.VerboseCall

            ' All fallback folders below are built from this root.
            Dim root As String = ccToolUpgrade.GetFilePath()

            '---------------------------------------------------------------------------------
            'Default File Paths
            '---------------------------------------------------------------------------------
            'Fix WorkspaceFilePath if it is blank or is not found.
            Dim strFile As String = UserSettings.Get().Core.WorkspaceFilePath

            ' The user setting wins when it has a value. Only a blank or "Not Found" value
            ' falls back to the database, and the database path is kept only if that folder
            ' exists. Otherwise the default folder under root is used. A non-blank user value
            ' is not checked for existence.
            If String.IsNullOrWhiteSpace(strFile) OrElse strFile.Equals("Not Found") Then
                strFile = AppDatabase.ReadSettingShared(AppSettingsEnum.WorkspaceFilePath, String.Empty)

                If String.IsNullOrWhiteSpace(strFile) OrElse Not Directory.Exists(strFile) Then
                    strFile = root & "Workspace Files"
                End If

                UserSettings.Get().Core.WorkspaceFilePath = strFile
            End If

            'Fix EventFilePath if it is blank or is not found.
            strFile = UserSettings.Get().Core.EventFilePath

            If String.IsNullOrWhiteSpace(strFile) OrElse strFile.Equals("Not Found") Then
                strFile = AppDatabase.ReadSettingShared(AppSettingsEnum.EventFilePath, String.Empty)

                If String.IsNullOrWhiteSpace(strFile) OrElse Not Directory.Exists(strFile) Then
                    strFile = root & "Event Files"
                End If

                UserSettings.Get().Core.EventFilePath = strFile
            End If

            'Fix MonitorFilePath if it is blank or is not found.
            strFile = UserSettings.Get().Core.MonitorFilePath

            If String.IsNullOrWhiteSpace(strFile) OrElse strFile.Equals("Not Found") Then
                strFile = AppDatabase.ReadSettingShared(AppSettingsEnum.MonitorFilePath, String.Empty)

                If String.IsNullOrWhiteSpace(strFile) OrElse Not Directory.Exists(strFile) Then
                    strFile = root & "Monitor Windows"
                End If

                UserSettings.Get().Core.MonitorFilePath = strFile
            End If

            'Fix SRecordPath if it is blank or is not found.
            strFile = UserSettings.Get().Core.SRecordPath

            If String.IsNullOrWhiteSpace(strFile) OrElse strFile.Equals("Not Found") Then
                strFile = AppDatabase.ReadSettingShared(AppSettingsEnum.FirmwareDownloadPath, String.Empty)

                If String.IsNullOrWhiteSpace(strFile) OrElse Not Directory.Exists(strFile) Then
                    strFile = root & "SRecords"
                End If

                UserSettings.Get().Core.SRecordPath = strFile
            End If

            '---------------------------------------------------------------------------------
            'ConfigFilePaths
            '---------------------------------------------------------------------------------
            Dim allOK As Boolean = True
            Try
                ' A single blank or missing folder marks the whole collection as bad, and the
                ' loop stops at the first one.
                For Each configFolder As String In UserSettings.Get().Core.ConfigFilePaths.Items
                    'clear the obsolete config file path that is derived out of the installation folder with USER dir setting is used
                    If String.IsNullOrWhiteSpace(configFolder) OrElse Not Directory.Exists(configFolder) Then
                        allOK = False
                        Exit For
                    End If
                Next
            Catch ex As UserSettingException
                allOK = False
                UserSettings.Get().Core.ConfigFilePaths.Add("")
            End Try

            ' Rebuilding discards every entry, including valid ones. The database value is the
            ' only source used to refill the list.
            If Not allOK Then
                'remove essentially invalid config file paths because they may contain some paths that are still valid.
                UserSettings.Get().Core.ConfigFilePaths.Clear()
                strFile = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigFilePath, String.Empty)

                'Fix ConfigFilePaths if databasae setting is not found or none of the file paths from the collection is found
                If String.IsNullOrWhiteSpace(strFile) Then
                    strFile = Path.Combine(root, "Configurations")

                    If Not Directory.Exists(strFile) Then
                        ' If the default Configurations folder does not exist, the user's
                        ' Personal (Documents) folder is used instead.
                        strFile = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    End If

                    UserSettings.Get().Core.ConfigFilePaths.Add(strFile)
                Else
                    'For BESTCOMS Pro database used for server application
                    'This gets rid of the possibility of having multiple db settings for config file paths. Up through version 1.3,
                    'only one config file path was kept in the database. But somehow we found a record with multiple config file paths 
                    'stored in the database which turned out to be the case with a number of test users. We hadn't seen that problem 
                    'until R4B3 build 20.Also notice the ConfigFilePaths user settings is obtained instead of ConfigFilePath database 
                    'setting if the application is already upgraded to 2.1 and the user settings is not blank.
                    Dim configPaths() As String = strFile.Split(";"c)

                    For Each configFolder As String In configPaths
                        UserSettings.Get().Core.ConfigFilePaths.Add(configFolder)
                    Next
                End If
            End If

            'make sure each config folder appears only once
            Dim newConfigs As New List(Of String)

            For Each configFolder As String In UserSettings.Get().Core.ConfigFilePaths.Items
                If Not newConfigs.Contains(configFolder) Then
                    newConfigs.Add(configFolder)
                End If
            Next

            'clear everything from the config file path for the max 
            'number of instances was changed (from 10 to 3)
            UserSettings.Get().Core.ConfigFilePaths.Clear()

            ' The list is filled from the de-duplicated copy, because the collection was just
            ' cleared.
            For Each configFolder As String In newConfigs
                UserSettings.Get().Core.ConfigFilePaths.Add(configFolder)
            Next

        End Using
    End Sub

End Class
