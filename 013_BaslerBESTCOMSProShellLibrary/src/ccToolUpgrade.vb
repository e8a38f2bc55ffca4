' Migrates per-user settings from an older registry layout into the application database and sets
' up the default document folders, once per user. CopyccToolSettings is the entry point. It first
' creates the folders under Documents. If the old registry key exists, it then imports hosts,
' phone entries, dialing locations and user settings, copies an alarms database, and copies data
' files. Finally it writes the new folder paths and defaults into the app settings. The import
' steps read path settings that the import itself may have written, and they must do so before
' those settings are overwritten with the new folders. Every import step logs failures and carries
' on rather than throwing.
Imports System.IO
Imports System.Text
Imports Basler.BESTCOMSPro.DataLibrary
Imports System.Net
Imports Basler.BESTCOMSPro.Utilities
Imports Microsoft.Win32

Friend NotInheritable Class ccToolUpgrade

#Region "Members"

  ''' <summary>
  ''' Registry path under HKEY_CURRENT_USER that every read in this class is relative to; whether it
  ''' exists decides if any import happens at all.
  ''' </summary>
  Private Const _oldRegistryKey As String = "Software\Basler Electric\CCTool"


  ''' <summary>
  ''' The Hosts key holds a count value plus one subkey per host, named SUBKEY_NAME followed by "#"
  ''' and a 1-based index.
  ''' </summary>
  Private Const KEY_NAME As String = "Hosts"
  Private Const SUBKEY_NAME As String = "Host"

  Private Const NUMBER_HOSTS_KEY As String = "NumberHosts"
  Private Const HOST_KEYNAME As String = "HostName"
  Private Const IPADDRESS_KEYNAME As String = "IPAddress"
  Private Const HOST_NUM_ADDRESSES As String = "NumModbusAddress"
  Private Const HOST_MOD_ADDRESS As String = "ModAddress"
  Private Const HOST_MOD_NAME As String = "ModName"

  ''' <summary>
  ''' These value names contain spaces and are used exactly as written, so they must match the
  ''' stored names character for character.
  ''' </summary>
  Private Const NUMBER_RHOSTS_KEY As String = "Number Phone Numbers"
  Private Const RHOST_PHONE_NUMBER As String = "PhoneNum PhoneNum"
  Private Const RHOST_AREA_CODE As String = "PhoneNum AreaCode"
  Private Const RHOST_COUNTRY_CODE As String = "PhoneNum CountryCode"
  Private Const RHOST_DESCRIPTION As String = "PhoneNum Name"
  Private Const RHOST_LAST_SELECTED As String = "PhoneNum Selected"

  Private Const NUMBER_CURLOC_KEY As String = "Number Locations"
  Private Const CURLOC_AREA_CODE As String = "Location AreaCode"
  Private Const CURLOC_COUNTRY_CODE As String = "Locaton CountryCode"
  Private Const CURLOC_LOC_OUT_LINE As String = "DialProp OutsideLineLocal"
  Private Const CURLOC_LONG_OUT_LINE As String = "DialProp OutsideLineLong"
  Private Const CURLOC_CALL_WAIT As String = "DialProp isCallWaiting"
  Private Const CURLOC_CALL_WAIT_NUM As String = "DialProp CallWaitingCode"
  Private Const CURLOC_ALL_AS_LONG As String = "DialProp isDialLongDist"
  Private Const CURLOC_DESCRIPTION As String = "Location Name"

  ''' <summary>
  ''' One shared logger; every swallowed exception in this class is reported through it as a warning
  ''' or error.
  ''' </summary>
  Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("ShellLibrary.ccToolUpgrade")
#End Region

#Region "Constructors"

  ''' <summary>
  ''' Private constructor because everything here is Shared; the class is never instantiated.
  ''' </summary>
  Private Sub New()

  End Sub

#End Region

#Region "Methods"

  ''' <summary>
  ''' The gate is the LastFirmwareVersionCheck setting: it runs only when that setting is empty or
  ''' "Not Found", and the last step stamps it with today's date, so later calls do nothing. Folders
  ''' are created and path settings written even when no old registry key exists.
  ''' </summary>
  Friend Shared Sub CopyccToolSettings()
    Dim lastFirmwareVersionCheck As String

    lastFirmwareVersionCheck = AppDatabase.ReadSettingShared(AppSettingsEnum.LastFirmwareVersionCheck, String.Empty)

    If String.IsNullOrEmpty(lastFirmwareVersionCheck) OrElse lastFirmwareVersionCheck = "Not Found" Then

      Dim configPaths As New ConfigFilePaths
      CreateConfigFolders(configPaths)

      Using MyDatabase As New AppDatabase

        ' The key is opened only to test for its presence and is closed immediately; each import
        ' step reopens the subkey it needs.
        Dim oldKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}")
        If oldKey IsNot Nothing Then
          oldKey.Close()
          UpdateEthernetHosts(MyDatabase)
          UpdateRemoteHosts(MyDatabase)
          UpdateCurrentLocations(MyDatabase)

          UpdateAppSettings(MyDatabase)

          ' CopyAlarmsDatabase and CopyConfigFiles read the path settings as they stand now
          ' (possibly imported from the User subkey by UpdateAppSettings), so they must run before
          ' the new folder paths below replace them.
          CopyAlarmsDatabase()

          CopyConfigFiles()
        End If

        ' These writes happen whether or not anything was imported, pointing every file setting at
        ' the folders created by CreateConfigFolders.
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.ConfigurationFilePath, configPaths.configPath)
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.WorkspaceFilePath, configPaths.workspacePath)
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventFilePath, configPaths.eventPath)
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.FirmwareFilePath, configPaths.firmwarePath)
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.MonitorFilePath, configPaths.monitorPath)
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.DeviceConnectionTimeout, "10000")
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.ShowDemoDevice, Boolean.TrueString)
        ' Stored in sortable "s" format; because Date strips the time, the value always ends in
        ' T00:00:00, and its presence stops this method from running again.
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.LastFirmwareVersionCheck, DateTime.Now.Date().ToString("s"))
      End Using

    End If
  End Sub

  ''' <summary>
  ''' Derives five folder paths from GetFilePath, creates any that are missing, and records them on
  ''' configPaths for the caller to store as settings. A folder that cannot be created is only
  ''' logged.
  ''' </summary>
  Friend Shared Sub CreateConfigFolders(configPaths As ConfigFilePaths)
    Dim basePath As String = GetFilePath()

    ' basePath already ends with a backslash, so plain concatenation yields a valid child path.
    Dim configPath As String = $"{basePath}Configurations"
    Dim eventPath As String = $"{basePath}Event Files"
    Dim workspacePath As String = $"{basePath}Workspace Files"
    Dim firmwarePath As String = $"{basePath}SRecords"
    Dim monitorPath As String = $"{basePath}Monitor Windows"

    CreateFolder(New DirectoryInfo(configPath))
    CreateFolder(New DirectoryInfo(workspacePath))
    CreateFolder(New DirectoryInfo(eventPath))
    CreateFolder(New DirectoryInfo(firmwarePath))
    CreateFolder(New DirectoryInfo(monitorPath))

    configPaths.configPath = configPath
    configPaths.eventPath = eventPath
    configPaths.workspacePath = workspacePath
    configPaths.firmwarePath = firmwarePath
    configPaths.monitorPath = monitorPath

  End Sub

  Friend Shared Function GetFilePath() As String
    Dim filePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    ' ChrW(92) is the backslash; the check prevents a doubled separator when the Documents path
    ' already ends with one.
    If Right(filePath, 1) <> Global.Microsoft.VisualBasic.ChrW(92) Then
      filePath &= Global.Microsoft.VisualBasic.ChrW(92)
    End If

    filePath &= "Basler Electric\BESTCOMSPro\"

    Return filePath
  End Function

  ''' <summary>
  ''' Copies data files from the folders named in the existing path settings into the new per-user
  ''' folders. The event, firmware and monitor groups are nested inside the configuration check, so
  ''' none of them copy when ConfigurationFilePath is empty or "Not Found".
  ''' </summary>
  Friend Shared Sub CopyConfigFiles()
    Dim configPath As String
    Dim configPaths As IList(Of String)

    configPath = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigurationFilePath, String.Empty)
    If Not String.IsNullOrEmpty(configPath) AndAlso configPath <> "Not Found" Then

      'Copy all the .ccf files and any other link files to a default configuration location for this user
      Dim targetConfigPath As String
      Dim targetEventPath As String
      Dim targetFirmwarePath As String
      Dim targetMonitorPath As String

      ' These targets rebuild the same paths CreateConfigFolders produced, so the two must stay in
      ' step.
      targetConfigPath = $"{GetFilePath()}Configurations"
      targetEventPath = $"{GetFilePath()}Event Files"
      targetFirmwarePath = $"{GetFilePath()}SRecords"
      targetMonitorPath = $"{GetFilePath()}Monitor Windows"

      Dim srcPath As DirectoryInfo = Nothing
      Dim targetPath As DirectoryInfo = Nothing
      targetPath = New DirectoryInfo(targetConfigPath)

      ' Only entries that currently exist as directories come back, so stale or missing folders
      ' are silently skipped.
      configPaths = ParseConfigPaths(configPath)

      For Each path As String In configPaths
        srcPath = New DirectoryInfo(path)

        ' The application's own install directory is skipped (compared case-insensitively) so
        ' files shipped with the program are not copied as user data.
        If srcPath.FullName.ToLower() <> My.Application.Info.DirectoryPath.ToLower() Then
          CopyAll(srcPath, targetPath, "ccf")
        End If

      Next

      configPath = AppDatabase.ReadSettingShared(AppSettingsEnum.EventFilePath, String.Empty)
      If Not String.IsNullOrEmpty(configPath) AndAlso configPath <> "Not Found" Then

        targetPath = New DirectoryInfo(targetEventPath)

        configPaths = ParseConfigPaths(configPath)

        For Each path As String In configPaths
          srcPath = New DirectoryInfo(path)

          If srcPath.FullName.ToLower() <> My.Application.Info.DirectoryPath.ToLower() Then
            ' Event folders contribute three file kinds, each copied by its own CopyAll pass into
            ' the same target.
            CopyAll(srcPath, targetPath, "evt")
            CopyAll(srcPath, targetPath, "dlg")
            CopyAll(srcPath, targetPath, "sse")
          End If

        Next

      End If

      configPath = AppDatabase.ReadSettingShared(AppSettingsEnum.FirmwareFilePath, String.Empty)
      If Not String.IsNullOrEmpty(configPath) AndAlso configPath <> "Not Found" Then

        targetPath = New DirectoryInfo(targetFirmwarePath)

        configPaths = ParseConfigPaths(configPath)

        For Each path As String In configPaths
          srcPath = New DirectoryInfo(path)

          If srcPath.FullName.ToLower() <> My.Application.Info.DirectoryPath.ToLower() Then
            ' No extension argument means the default "*", so every file in the folder is copied.
            CopyAll(srcPath, targetPath)
          End If

        Next

      End If

      configPath = AppDatabase.ReadSettingShared(AppSettingsEnum.MonitorFilePath, String.Empty)
      If Not String.IsNullOrEmpty(configPath) AndAlso configPath <> "Not Found" Then

        targetPath = New DirectoryInfo(targetMonitorPath)

        configPaths = ParseConfigPaths(configPath)

        For Each path As String In configPaths
          srcPath = New DirectoryInfo(path)

          If srcPath.FullName.ToLower() <> My.Application.Info.DirectoryPath.ToLower() Then
            CopyAll(srcPath, targetPath)
          End If

        Next

      End If

    End If
  End Sub


#Region "Ethernet Hosts"

  ''' <summary>
  ''' Creates one EthernetHosts row per Host#n subkey, reusing n as EthernetHostID, then one
  ''' EthernetHostDevices row per device index under that host, linked by the same ID.
  ''' </summary>
  Private Shared Sub UpdateEthernetHosts(database As AppDatabase)
    Dim builder As StringBuilder

    Try
      Using hostKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}\{KEY_NAME}")
      If hostKey IsNot Nothing Then
        ' A missing count value defaults to 0, so the loop runs zero times.
        Dim numHosts As Integer = Convert.ToInt32(hostKey.GetValue(NUMBER_HOSTS_KEY, 0))

        ' Host IDs are the registry indexes 1 to NumberHosts. A missing subkey or value throws,
        ' which is logged and ends the import of this host only; rows already inserted stay.
        For hostNumber As Integer = 1 To numHosts
          Try
          ' A missing subkey returns Nothing, and the first GetValue on it then throws, which the
          ' per-host catch handles.
          Using host As RegistryKey = hostKey.OpenSubKey($"{SUBKEY_NAME}#{hostNumber}")

          builder = New StringBuilder

          builder.Append("Insert into EthernetHosts (EthernetHostID, IP_Address, Protocol, Description, NumberModBusDevices, ")
          builder.Append("PluginType, CreateDate, LastModified)")
          builder.Append($" values ({hostNumber}, ")
          ' The address is stored as a 32-bit integer. Reordering its bytes with
          ' NetworkToHostOrder and formatting it as hex gives byte-ordered text; for example,
          ' 0x0A000001 formats as "A000001", and PadLeft restores it to "0A000001" so each byte
          ' keeps two digits.
          Dim IPAsNumber As Integer = Convert.ToInt32(host.GetValue(IPADDRESS_KEYNAME).ToString)
          Dim hexIp = IPAddress.NetworkToHostOrder(IPAsNumber).ToString("X").PadLeft(8, "0"c)
          Dim ipAddr As New IPAddress(StringUtils.StringToByteArray(hexIp))
          builder.AppendLine($"'{ipAddr.ToString}', ")
          builder.AppendLine("'TCP', ")
          ' Doubling single quotes keeps names containing an apostrophe valid inside the SQL
          ' string literal.
          builder.Append($"'{Replace(host.GetValue(HOST_KEYNAME).ToString, "'", "''")}', ")
          Dim numAddresses As Integer = Convert.ToInt32(host.GetValue(HOST_NUM_ADDRESSES).ToString)
          builder.Append($"{numAddresses}, ")
          builder.Append("'ECS-2100', GETDATE(), GETDATE())")

          database.ExecuteQuery(builder.ToString)

          ' Device values are named ModAddress0, ModName0, ModAddress1 and so on, up to count
          ' minus 1; a count of 0 inserts no device rows.
          For index As Integer = 0 To numAddresses - 1
            builder = New StringBuilder
            builder.Append("Insert into EthernetHostDevices")
            builder.Append($"(EthernetHostID, ModBus_Address, Description, CreateDate, LastModified) values (")
            builder.Append($"{hostNumber}, ")
            builder.Append($"{Convert.ToInt32(host.GetValue($"{HOST_MOD_ADDRESS}{index}").ToString)}, ")
            builder.Append($"'{Replace(host.GetValue($"{HOST_MOD_NAME}{index}").ToString, "'", "''")}', ")
            builder.Append("GETDATE(), GETDATE())")
            database.ExecuteQuery(builder.ToString)
          Next
          End Using
          Catch ex As Exception
            log.Warn(ex)
          End Try

        Next

      End If
      End Using

    Catch ex As Exception
      'No ethernet hosts where found.  Just skip the host
      log.Warn(ex)
    End Try

  End Sub

#End Region

#Region "Remote Hosts"

  ''' <summary>
  ''' Imports each PhoneList#n subkey as a RemoteHosts row with ID n; the device count is always
  ''' written as 0 and the plugin type as a fixed literal.
  ''' </summary>
  Private Shared Sub UpdateRemoteHosts(database As AppDatabase)
    Dim builder As StringBuilder

    Try
      Using remoteKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}\PhoneList")
      If remoteKey IsNot Nothing Then
        Dim numHosts As Integer = Convert.ToInt32(remoteKey.GetValue(NUMBER_RHOSTS_KEY, 0))

        For hostNumber As Integer = 1 To numHosts
          Try
          Using remoteHost As RegistryKey = remoteKey.OpenSubKey($"PhoneList#{hostNumber}")

          builder = New StringBuilder

          builder.Append("Insert into RemoteHosts (RemoteHostID, PhoneNumber,	AreaCode, CountryCode, Description, ")
          builder.Append("NumberModBusDevices, PluginType, LastSelectedMobusAddress, CreateDate, LastModified)")
          builder.Append($" values ({hostNumber}, ")
          ' Both numeric values are converted before the SQL is run, so a missing or non-numeric
          ' value throws and nothing is inserted for that entry.
          Dim countryCode As Integer = Convert.ToInt32(remoteHost.GetValue(RHOST_COUNTRY_CODE).ToString)
          Dim lastSelect As Integer = Convert.ToInt32(remoteHost.GetValue(RHOST_LAST_SELECTED).ToString)
          builder.Append($"'{Replace(remoteHost.GetValue(RHOST_PHONE_NUMBER).ToString, "'", "''")}', ")
          builder.Append($"'{Replace(remoteHost.GetValue(RHOST_AREA_CODE).ToString, "'", "''")}', ")
          builder.Append($"{countryCode}, ")
          builder.Append($"'{Replace(remoteHost.GetValue(RHOST_DESCRIPTION).ToString, "'", "''")}', ")
          builder.Append("0, 'ECS-2100', ")
          builder.Append($"{lastSelect}, ")
          builder.Append("GETDATE(), GETDATE())")

          database.ExecuteQuery(builder.ToString)
          End Using
          Catch ex As Exception
            ' The catch sits inside the loop, so one bad phone entry is logged and the next index
            ' is still attempted.
            log.Warn(ex)
          End Try
        Next

      End If
      End Using

    Catch ex As Exception
      'No phone numbers were found.  Just skip the remote hosts
      log.Warn(ex)
    End Try

  End Sub

#End Region

#Region "Current Locations"

  ''' <summary>
  ''' Imports each DialProp#n subkey as a CurrentLocations row with ID n; the call-waiting and
  ''' dial-all-as-long flags are converted to integers and stored as numbers.
  ''' </summary>
  Private Shared Sub UpdateCurrentLocations(database As AppDatabase)
    Dim builder As StringBuilder

    Try
      Using locationKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}\DialProp")
      If locationKey IsNot Nothing Then
        Dim numLocations As Integer = Convert.ToInt32(locationKey.GetValue(NUMBER_CURLOC_KEY, 0))

        For locationNumber As Integer = 1 To numLocations
          Try
          Using location As RegistryKey = locationKey.OpenSubKey($"DialProp#{locationNumber}")

          builder = New StringBuilder

          builder.Append("Insert into CurrentLocations (CurrentLocationID, AreaCode, CountryCode, LocalOutsideLine, LongOutsideLine, ")
          builder.Append("HasCallWaiting, CallWaitingNum, DialAllAsLong, Description, CreateDate, LastModified)")
          builder.Append($" values ({locationNumber}, ")
          ' All three integer conversions run before any SQL, so a missing value fails the whole
          ' location with no row written.
          Dim countryCode As Integer = Convert.ToInt32(location.GetValue(CURLOC_COUNTRY_CODE).ToString)
          Dim hasCallWait As Integer = Convert.ToInt32(location.GetValue(CURLOC_CALL_WAIT).ToString)
          Dim dialAllAsLong As Integer = Convert.ToInt32(location.GetValue(CURLOC_ALL_AS_LONG).ToString)
          builder.Append($"'{Replace(location.GetValue(CURLOC_AREA_CODE).ToString, "'", "''")}', ")
          builder.Append($"{countryCode}, ")
          builder.Append($"'{Replace(location.GetValue(CURLOC_LOC_OUT_LINE).ToString, "'", "''")}', ")
          builder.Append($"'{Replace(location.GetValue(CURLOC_LONG_OUT_LINE).ToString, "'", "''")}', ")
          builder.Append($"{hasCallWait}, ")
          builder.Append($"'{Replace(location.GetValue(CURLOC_CALL_WAIT_NUM).ToString, "'", "''")}', ")
          builder.Append($"{dialAllAsLong}, ")
          builder.Append($"'{Replace(location.GetValue(CURLOC_DESCRIPTION).ToString, "'", "''")}', ")
          builder.Append("GETDATE(), GETDATE())")

          database.ExecuteQuery(builder.ToString)
          End Using
          Catch ex As Exception
            log.Warn(ex)
          End Try
        Next

      End If
      End Using

    Catch ex As Exception
      'No locations were found.  Ignore the locations
      log.Warn(ex)
    End Try

  End Sub

#End Region

#Region "App Settings"

  ''' <summary>
  ''' Copies every named value of the User subkey into app settings under the same name, then stores
  ''' the UserInitials subkey's values under one fixed setting. Each subkey has its own Try, so a
  ''' failure in the first does not prevent the second.
  ''' </summary>
  Private Shared Sub UpdateAppSettings(database As AppDatabase)
    Dim builder As New StringBuilder

    Dim name As String = String.Empty
    Dim value As String = String.Empty

    Try
      Using userRegKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}\User")
      If userRegKey IsNot Nothing Then
        Dim values() As String = userRegKey.GetValueNames()

        For Each setValue As String In values

          name = setValue
          ' An empty name is the key's default value; it is skipped because it has no setting
          ' name.
          If name.Length > 0 Then
            value = userRegKey.GetValue(name).ToString
            database.UpdateOrInsertAppSetting(name, value)
          End If

        Next

      End If
      End Using

    Catch ex As Exception
      ' The catch is outside the loop, so the first failing value ends copying for the rest of
      ' this subkey; name and value still hold the last pair reached, although value may be the
      ' previous pair's if GetValue itself failed.
      log.WarnFormat("Unable to copy setting {0} with value {1}", name, value)
    End Try

    Try
      Using userRegKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey($"{_oldRegistryKey}\UserInitials")
      If userRegKey IsNot Nothing Then
        Dim values() As String = userRegKey.GetValueNames()

        For Each setValue As String In values

          name = setValue
          If name.Length > 0 Then
            value = userRegKey.GetValue(name).ToString
            ' Every value is written to the same "UserInitials" setting, so when there are
            ' several, the last one enumerated is the one kept.
            database.UpdateOrInsertAppSetting("UserInitials", value)
          End If

        Next

      End If
      End Using

    Catch ex As Exception
      log.WarnFormat("Unable to copy setting {0} with value {1}", name, value)
    End Try

  End Sub

#End Region


  ''' <summary>
  ''' Finds an alarms.mdb next to, or one level above, a configured folder. It copies the file's
  ''' tables into the app database, turning alarm structure names and descriptions into MLStrings
  ''' rows and linking them back by ID. Any exception abandons the remaining steps, but tables
  ''' already copied stay.
  ''' </summary>
  Private Shared Sub CopyAlarmsDatabase()
    Try

      'Get the config file path in case an alarms.mdb file exists
      Dim configFilePath = AppDatabase.ReadSettingShared(AppSettingsEnum.ConfigurationFilePath, String.Empty)

      If String.IsNullOrEmpty(configFilePath) OrElse configFilePath = "Not Found" Then
        Return
      End If
      'Was there an alarms.mdb file in any of the config directories we want to look in
      Dim alarmSourcePath = String.Empty
      For Each path As String In ParseConfigPaths(configFilePath)
        ' Each path is checked itself, then its parent, before moving to the next path; the first
        ' hit wins.
        If File.Exists($"{path}\alarms.mdb") Then
          alarmSourcePath = $"{path}\alarms.mdb"
          Exit For
        ElseIf File.Exists($"{Directory.GetParent(path).FullName}\alarms.mdb") Then
          alarmSourcePath = $"{Directory.GetParent(path).FullName}\alarms.mdb"
          Exit For
        End If
      Next

      If Not String.IsNullOrEmpty(alarmSourcePath) Then
        'We found a legacy alarm file so go ahead and wrap it with our access layer
        Using LegacyDb = New LegacyAccessDatabase(alarmSourcePath), AlarmDatabase = New AppDatabase
        Dim commandString As String

        'Copy over the controller types
        commandString = LegacyDb.ReadAllDataFromTableCommand("ControllerTypes")
        AlarmDatabase.InsertRecords("ControllerTypes", LegacyDb.ReadData(commandString), Nothing)

        'Now we get into the more fun part.  We want to move all of the structures and descriptions over as mlstrings
        'So we will read the warning, alarms, and global flags all into the AlarmStructures table
        'We will have to add a column to the table first though.
        commandString = "Select *, -1 as MLStringID from AlarmStructures"
        AlarmDatabase.InsertRecords("AlarmStructures", LegacyDb.ReadData(commandString), Nothing)

        'With the command string still set to the structures, read the values and put them in a dictionary
        'after we insert them in the language table
        Using reader = LegacyDb.ReadData(commandString)
          While reader.Read
            Dim name As String = reader("Name").ToString
            AddMlString(AlarmDatabase, "en", name)
          End While
        End Using
        'Get the descriptions
        Dim colMap As New System.Data.Common.DataColumnMapping("OverrideNumber", "OverrideNum")
        commandString = "Select *, 'False' as DisableNotification, -1 as MLStringID from Descriptions"
        AlarmDatabase.InsertRecords("AlarmDescriptions", LegacyDb.ReadData(commandString), {colMap})
        Using reader = LegacyDb.ReadData(commandString)
          While reader.Read
            Dim description As String = reader("Description").ToString
            AddMlString(AlarmDatabase, "en", description)
          End While
        End Using

        ' Columns are used by ordinal: 0 is the ID and 2 the text, matching the column order
        ' AddMlString inserts. Because AddMlString reuses IDs, a structure and a description with
        ' identical text get the same MLStringID.
        Using Table = AlarmDatabase.GetTable(AlarmDatabase.ReadAllDataFromTableCommand("MLStrings"))
          For Each mlString As DataRow In Table.Rows
            'Update the structures so they have the id and the descriptions
            Dim updateCommand As String

            'Update Alarm Structures
            updateCommand = $"Update AlarmStructures set MLStringID = {CInt(mlString.Item(0).ToString)} where Name ='{(mlString.Item(2).ToString).Replace("'", "''")}'"
            AlarmDatabase.ExecuteQuery(updateCommand)

            'Update descriptions
            updateCommand = $"Update AlarmDescriptions set MLStringID = {CInt(mlString.Item(0).ToString)} where Description ='{(mlString.Item(2).ToString).Replace("'", "''")}'"
            AlarmDatabase.ExecuteQuery(updateCommand)
          Next
        End Using

        'Get the alarms.  This table is only used to recover settings after a firmware upgrade like the old CCTools
        Dim alarmMap As New System.Data.Common.DataColumnMapping("OverrideNumber", "OverrideNum")
        ' SortID is supplied as the constant 0 because the source Log table has no such column.
        commandString = "Select *, 0 as SortID from Log"
        AlarmDatabase.InsertRecords("AlarmLog", LegacyDb.ReadData(commandString), {alarmMap})
        End Using

      End If
    Catch ex As Exception
      log.[Error](ex)
    End Try
  End Sub

  ''' <summary>
  ''' Returns nothing but guarantees one MLStrings row for the language and text pair. An existing
  ''' row is reused; otherwise the new ID is MAX plus 1. For example, if the highest ID is 41, the
  ''' new row gets 42; on an empty table MAX returns NULL, which reads as an empty string, so the
  ''' first ID is 1.
  ''' </summary>
  Private Shared Sub AddMlString(ByRef db As AppDatabase, language As String, value As String)
    Dim id As Integer = -1

    Dim command As String = $"Select MLStringID from MLStrings where Language = '{language}' and Value = '{value.Replace("'", "''")}'"
    Using reader = db.ReadData(command)
      While reader.Read
        id = Convert.ToInt32(reader("MLStringID").ToString)
        ' Only the first match is taken, so duplicates already in the table do not change the
        ' result.
        Exit While
      End While
    End Using

    If id < 0 Then
      'Were any found in the app database
      Using reader = db.ReadData("Select MAX(MLStringID) as MLStringID from MLStrings")
        While reader.Read
          Dim idString As String = reader("MLStringID").ToString
          If String.IsNullOrEmpty(idString) Then
            id = 0
          Else
            id = CInt(idString)
          End If
          Exit While
        End While
      End Using

      id += 1

      command = $"Insert into MLStrings (MLStringID, Language, Value) values ({id}, '{language}', '{value.Replace("'", "''")}')"
      db.ExecuteQuery(command)
    End If
  End Sub

  ''' <summary>
  ''' Copies the top-level files of source that match "*.extension" into target, overwriting files
  ''' with the same name; the default "*" gives "*.*". It does nothing if source is missing or is
  ''' the same folder as target (compared case-insensitively).
  ''' </summary>
  Private Shared Sub CopyAll(source As DirectoryInfo, target As DirectoryInfo, Optional extension As String = "*")
    If IO.Directory.Exists(source.FullName) Then

      If source.FullName.ToLower() = target.FullName.ToLower() Then
        Return
      End If

      ' If the target cannot be created, the failure is only logged; each later copy then fails
      ' and is logged separately.
      If Not IO.Directory.Exists(target.FullName) Then
        Try
          IO.Directory.CreateDirectory(target.FullName)
        Catch ex As Exception
          log.Warn(ex)
        End Try
      End If

      Dim ext As String = $"*.{extension}"

      For Each fi As FileInfo In source.GetFiles(ext)
        Try
          ' Errors are caught per file, so one locked or unreadable file does not stop the rest
          ' from copying.
          fi.CopyTo(Path.Combine(target.FullName, fi.Name), True)
        Catch ex As Exception
          log.[Error](ex)
        End Try
      Next
    End If
  End Sub

  ''' <summary>
  ''' Creates the folder if it is missing; a failure is logged, not thrown, so callers continue with
  ''' a folder that may not exist.
  ''' </summary>
  Private Shared Sub CreateFolder(source As DirectoryInfo)
    If Not IO.Directory.Exists(source.FullName) Then
      Try
        IO.Directory.CreateDirectory(source.FullName)
      Catch ex As Exception
        log.[Error](ex)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Splits a semicolon-separated list and keeps only entries that exist as directories. For
  ''' example, "C:\A;;C:\B" with only C:\A present returns just "C:\A", and the empty segment is
  ''' dropped because Directory.Exists("") is false.
  ''' </summary>
  Private Shared Function ParseConfigPaths(path As String) As IList(Of String)
    Dim configPaths As New List(Of String)

    'Spin through all the config paths there may be more than 1
    Dim allPaths As String() = path.Split(";"c)
    For Each onePath As String In allPaths
      If Directory.Exists(onePath) Then
        configPaths.Add(onePath)
      End If
    Next

    Return configPaths
  End Function

#End Region

End Class
