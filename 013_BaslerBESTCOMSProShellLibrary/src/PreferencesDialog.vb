' Loads the user's preferences from two stores, the shared UserSettings object and an application
' settings database reached through AppDatabase, and writes edited values back to them. The
' constructor reads every value into private fields, the Shown handler copies those fields into
' the controls, and the OK handler reads the controls and writes each value back to the store it
' came from. SetViewsForSecurityLevel must run before ReadAllAppSettings because the read uses the
' captured security level to choose which RAM interval and edit mask apply. Three FileTypes
' objects carry the directory choices and are shared by the file-type combo box, the browse button
' and the folder validation handlers. Each handler edits them in place, and OK saves them, while
' Cancel closes without writing anything.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Partial Public Class PreferencesDialog

#Region "Private"
    ''' <summary>
    ''' RAM and meter intervals are kept in seconds while the dialog is open. The stores hold
    ''' milliseconds, so values are divided by 1000 on load and multiplied by 1000 on save.
    ''' </summary>
    Private _ramRefreshEnable As Boolean = False
    Private _ramRefreshInterval As Double = 0D
    Private _meterRefreshEnable As Boolean = False
    Private _meterRefreshInterval As Double = 0D
    Private _memoryRefreshEnable As Boolean = False
    Private _memoryRefreshInterval As Integer = 0
    Private _bodeRefreshEnable As Boolean = False
    Private _bodeRefreshInterval As Integer = 0
    Private _refreshHistoryList As Boolean
    Private _onlyUpdateActiveCont As Boolean
    Private _defaultFindBlocks As Boolean
    Private _defaultFindInputs As Boolean
    Private _defaultFindOutputs As Boolean
    Private _usrDescStatusBar As Boolean
    Private _usrDescOutputOnInput As Boolean
    Private _usrDescInActSearch As Boolean
    Private _DblClickInputsSpecial As Boolean
    Private _SaveAlarmsHistory As Boolean
    Private _readMemAfterWrite As Boolean
    Private _resolve As Boolean
    Private _readTablesAfterWrite As Boolean
    Private _validateOnConnect As Boolean
    Private _validationStyle As String
    Private _communicationRetries As Integer
    ''' <summary>
    ''' Read timeout as parsed from its stored string; it becomes 0 when the stored text is not a
    ''' number.
    ''' </summary>
    Private _commnicationReadTimeout As Double
    ''' <summary>
    ''' Bridge address parsed from a hexadecimal string and shown again in hexadecimal by the Shown
    ''' handler.
    ''' </summary>
    Private _defaultAddrBridgeTOT As Integer
    Private _displayChnlNames As Boolean
    Private _snapCursorDataPt As Boolean
    Private _displayDataPoints As Boolean
    Private _highlightSelectedChnl As Boolean
    Private _channelColorsInList As Boolean
    Private _hideGrid As Boolean
    ''' <summary>
    ''' Held in milliseconds for the editor, while the core setting is in microseconds.
    ''' </summary>
    Private _tintTime As Double
    Private _waveHeight As Integer
    Private _dynamicDataSize As Integer
    ''' <summary>
    ''' Stored code for the graph line style: "0" none, "1" stepped, "2" interpolated, "3" smooth.
    ''' </summary>
    Private _connectingLines As String
    Private _verticleScale As String
    Private _changesInGraphSaved As Boolean = False
    ''' <summary>
    ''' These instances are the same objects placed in the file-type combo box, so edits made
    ''' through the combo box are saved from these fields.
    ''' </summary>
    Private _configFiles As FileTypes
    Private _evntRcdrFiles As FileTypes
    Private _workspaceFiles As FileTypes
    ''' <summary>
    ''' Captured in SetViewsForSecurityLevel and later used by the load and save code to pick the
    ''' admin or normal RAM interval.
    ''' </summary>
    Private _securityLevel As Integer
    ''' <summary>
    ''' Created on first use by the database helpers and disposed at the end of the OK handler.
    ''' </summary>
    Private _database As AppDatabase
    Private _rtmPollInterval As Integer
    Private _autoTunePollInterval As Integer
    Private _sseHeaderRefresh As Integer
    Private _sseDataRefresh As Integer
    Private _alarmRefreshInterval As Integer
    Private _alarmHistoryInterval As Integer
#End Region

    ''' <summary>
    ''' Creates a new instance of the <see cref="T:Basler.BESTCOMSPro.ShellLibrary.PreferencesDialog"/> class.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Must come before ReadAllAppSettings, which depends on _securityLevel having been set
        ' here.
        SetViewsForSecurityLevel()
        ' Add any initialization after the InitializeComponent() call.
        ReadAllAppSettings()


    End Sub

    ''' <summary>
    ''' Fills the private fields from both stores, leaving most controls for the Shown handler to
    ''' fill. The exceptions are the RAM interval mask, the post-upgrade option's visibility and the
    ''' two alarm interval editors, which are set directly here.
    ''' </summary>
    Private Sub ReadAllAppSettings()
        'Core Settings

        _ramRefreshEnable = UserSettings.Get.Core.RAMRefreshEnabled

        ' Level 5 and above reads the admin interval, and its mask allows a fractional part; other
        ' levels get a digits-only mask. Example: a stored 2500 ms becomes 2.5 s in the editor.
        If _securityLevel >= 5 Then
            _ramRefreshInterval = Convert.ToDouble(UserSettings.Get.Core.RAMRefreshInterval_Admin) / 1000D
            uiRamRefreshInterval.Properties.Mask.EditMask = "\d{1,3}\R.\d{0,3}|[0]+\R.\d{0,3}"
        Else
            _ramRefreshInterval = Convert.ToDouble(UserSettings.Get.Core.RAMRefreshInterval) / 1000D
            uiRamRefreshInterval.Properties.Mask.EditMask = "([5-9]|([1-9][0-9])[0-9])"
        End If

        _meterRefreshEnable = UserSettings.Get.Core.MeterRefreshEnabled
        ' Milliseconds converted to seconds through TimeSpan, so 1500 becomes 1.5.
        _meterRefreshInterval = TimeSpan.FromMilliseconds(UserSettings.Get.Core.MeterRefreshInterval).TotalSeconds
        _rtmPollInterval = UserSettings.Get.RealTimeMonitor.PollRate_msec

        ' The setting comes back as text. When it is not numeric, the field keeps its previous
        ' value, which is 0 on a new dialog.
        Dim stringValue As String = ReadAppSetting(AppSettingsEnum.AutoTuneCheckTimerInterval, "250")
        If IsNumeric(stringValue) Then
            _autoTunePollInterval = Convert.ToInt32(stringValue)
        End If

        stringValue = ReadAppSetting(AppSettingsEnum.SseHeaderRefresh, "5000")
        If IsNumeric(stringValue) Then
            _sseHeaderRefresh = Convert.ToInt32(stringValue)
        End If

        stringValue = ReadAppSetting(AppSettingsEnum.SseDataRefresh, "5000")
        If IsNumeric(stringValue) Then
            _sseDataRefresh = Convert.ToInt32(stringValue)
        End If

        'General
        _usrDescStatusBar = ReadAppSetting(AppSettingsEnum.UserDescriptors_StatusBar, True)
        ' Passing a Boolean default selects the Boolean overload of ReadAppSetting, so the result
        ' needs no parsing here.
        _usrDescInActSearch = ReadAppSetting(AppSettingsEnum.UserDescriptors_InActSearch, False)
        _usrDescOutputOnInput = UserSettings.Get.AppConfigView.ShowOutputUserDescr
        _SaveAlarmsHistory = ReadAppSetting(AppSettingsEnum.SaveAlarmsHistory, False)

        'Verification
        _readMemAfterWrite = UserSettings.Get.Core.Communications.WriteVerification
        _readTablesAfterWrite = ReadAppSetting(AppSettingsEnum.ReadTablesAfterWrite, False)
        _validateOnConnect = ReadAppSetting(AppSettingsEnum.ValidateSettingsOnConnect, False)
        ' Only "ErrorsOnly" is matched specially in the Shown handler; any other text selects the
        ' all-results option.
        _validationStyle = ReadAppSetting(AppSettingsEnum.ValidateSettingsOnConnect_AllResult, "ErrorsOnly")
        _communicationRetries = UserSettings.Get.Core.Communications.CommunicationRetries
        ' An unparsable value falls back to 0 here, not to the "5" passed as the setting's
        ' default.
        If Not Double.TryParse(ReadAppSetting(AppSettingsEnum.CommReadTimeout, "5"), _commnicationReadTimeout) Then
            _commnicationReadTimeout = 0
        End If

        ' Parsed as hexadecimal with the invariant culture, so text such as "1A" gives 26. The
        ' Shown handler turns 26 back into "1A". A "0x" prefix is not accepted by the HexNumber
        ' style and falls back to 0.
        If Not Integer.TryParse(ReadAppSetting(AppSettingsEnum.CommDefaultAddressBridgeTOT, "B0000"), System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, _defaultAddrBridgeTOT) Then
            _defaultAddrBridgeTOT = 0
        End If

        'Graph
        _displayChnlNames = ReadAppSetting(AppSettingsEnum.DisplayChannelNameInGraph, True)
        _snapCursorDataPt = ReadAppSetting(AppSettingsEnum.CursorSnapsToDataPoint, False)
        _displayDataPoints = ReadAppSetting(AppSettingsEnum.ShowDataPoints, False)
        _highlightSelectedChnl = ReadAppSetting(AppSettingsEnum.HighlightSelectedChnl, True)
        _changesInGraphSaved = ReadAppSetting(AppSettingsEnum.ChangesMadeInGraph, False)
        _hideGrid = ReadAppSetting(AppSettingsEnum.HideGridLines, False)
        ' Microseconds to milliseconds, so 2500 becomes 2.5; the OK handler multiplies by 1000
        ' again.
        _tintTime = UserSettings.Get.Core.TINTusec / 1000D
        ' Falls back to 1000 rather than 0 when the stored text is not an integer.
        If Not Integer.TryParse(ReadAppSetting(AppSettingsEnum.DynamicDataDownloadSize_Graph, "1000"), _dynamicDataSize) Then
            _dynamicDataSize = 1000
        End If
        _connectingLines = ReadAppSetting(AppSettingsEnum.ConnectingLines, "2")

        'Directories
        Dim filePath As String = GetFilePath()
        Dim fileName As String = MLString.ml_string(191, "BESTCOMSPro Configuration Files (*.bpf)")
        ' Uses only the first configured configuration path. FirstOrDefault gives Nothing for an
        ' empty list, which the next check replaces with the default folder.
        Dim directory As String = UserSettings.Get.Core.ConfigFilePaths.Items.Select(Function(strPath) strPath).FirstOrDefault()
        If String.IsNullOrWhiteSpace(directory) Then
            ' GetFilePath always ends in a backslash, so this forms a subfolder of the application
            ' folder under Documents.
            directory = $"{filePath}Configurations"
        End If
        Dim description As String = MLString.ml_string(179, "Configuration files contain information about a specific controller. This includes software block, input assignments, execution strategies, and diagram data.")
        _configFiles = New FileTypes(fileName, directory, description)

        fileName = MLString.ml_string(143, "Event Recorder Files (*.evt)")
        directory = UserSettings.Get.Core.EventFilePath
        If String.IsNullOrWhiteSpace(directory) Then
            directory = $"{filePath}Event Files"
        End If
        description = MLString.ml_string(180, "Event Recorder files store data captured from an event as well as the information pertaining to graphical display of the data")
        _evntRcdrFiles = New FileTypes(fileName, directory, description)

        fileName = MLString.ml_string(181, "Workspace File (*.wks)")
        directory = UserSettings.Get.Core.WorkspaceFilePath
        If String.IsNullOrWhiteSpace(directory) Then
            directory = $"{filePath}Workspace Files"
        End If

        description = MLString.ml_string(182, "Workspace files store the data relating to the layout of the windows on the screen")
        _workspaceFiles = New FileTypes(fileName, directory, description)

        'only show the Post-Firmware Upgrade option for administrators
        If CBool(AppDatabase.ReadSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.FalseString)) And ShellUtils.SecurityLevel = 1 Then
            uiResetActivationNotice.Visible = True
        Else
            uiResetActivationNotice.Visible = False
        End If

        ' The alarm intervals go straight into their editors here and fall back to 5 when the
        ' stored text is not an integer.
        stringValue = ReadAppSetting(AppSettingsEnum.AlarmRefreshInterval, "5")
        If Not Integer.TryParse(stringValue, _alarmRefreshInterval) Then _alarmRefreshInterval = 5
        uiAlarmRefreshInterval.EditValue = _alarmRefreshInterval

        stringValue = ReadAppSetting(AppSettingsEnum.AlarmHistoryRefreshInterval, "5")
        If Not Integer.TryParse(stringValue, _alarmHistoryInterval) Then _alarmHistoryInterval = 5
        uiAlarmHistoryInterval.EditValue = _alarmHistoryInterval
    End Sub

    ''' <summary>
    ''' Builds the per-user root under the Documents folder, adding a backslash only when one is
    ''' missing so the result always ends in a separator.
    ''' </summary>
    Private Function GetFilePath() As String
        Dim filepath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If Microsoft.VisualBasic.Right(filepath, 1) <> "\" Then filepath &= "\"
        filepath &= "Basler Electric\BESTCOMSPro\"
        Return filepath
    End Function

    ''' <summary>
    ''' Below level 4, hides the validation, bridge address and real-time poll controls and removes
    ''' the alarms tab. Below level 2, it also disables the verification checkboxes and removes the
    ''' refresh tab. Hidden or removed controls still receive values in Shown, so OK writes those
    ''' values back as loaded.
    ''' </summary>
    Private Sub SetViewsForSecurityLevel()
        _securityLevel = ShellUtils.ccToolWrapper.AppSecurity.SecurityLevel
        If _securityLevel < 4 Then
            uiValidateAll.Visible = False
            uiValidateErrorsOnly.Visible = False
            uiValidateOnConnect.Visible = False
            uiDefaultBridgeAddr.Visible = False
            uiDefaultBrideAddrLbl.Visible = False
            uiRTPollGroup.Visible = False
            uiTabControl.TabPages.Remove(uiAlarmsTab)
        End If
        If _securityLevel < 2 Then
            uiReadMemAfterWrite.Enabled = False
            uiReadTablesAfterWrite.Enabled = False
            uiTabControl.Controls.Remove(uiRefreshTab)
        End If
    End Sub

    Private Sub InitializeControls()

    End Sub

    ''' <summary>
    ''' Copies the loaded fields into the controls each time the dialog is shown.
    ''' </summary>
    Private Sub PreferencesDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Core Settings
        uiRamRefreshEnable.Checked = _ramRefreshEnable
        uiRamRefreshInterval.Text = _ramRefreshInterval.ToString()

        uiMeterRefreshEnable.Checked = _meterRefreshEnable
        uiMeterRefreshInterval.Text = _meterRefreshInterval.ToString()

        uiRtmInterval.Text = _rtmPollInterval.ToString()
        uiAutoTuneInterval.Text = _autoTunePollInterval.ToString()
        uiSseDataRefresh.Text = _sseDataRefresh.ToString()
        uiSseHeaderRefresh.Text = _sseHeaderRefresh.ToString()

        'General
        uiUsrDescStatus.Checked = _usrDescStatusBar
        uiUsrDescShowOutOnIn.Checked = _usrDescOutputOnInput
        uiUsrDescInACTSearch.Checked = _usrDescInActSearch
        uiSaveAlarmsHistory.Checked = _SaveAlarmsHistory

        'Verification
        uiReadMemAfterWrite.Checked = _readMemAfterWrite
        uiReadTablesAfterWrite.Checked = _readTablesAfterWrite
        uiValidateOnConnect.Checked = _validateOnConnect
        ' Sets both radio buttons explicitly so exactly one is checked for any stored text.
        Select Case _validationStyle
            Case "ErrorsOnly"

                uiValidateAll.Checked = False
                uiValidateErrorsOnly.Checked = True
            Case "AllResults"
                uiValidateAll.Checked = True
                uiValidateErrorsOnly.Checked = False
            Case Else
                uiValidateAll.Checked = True
                uiValidateErrorsOnly.Checked = False
        End Select
        uiCommRetries.Text = _communicationRetries.ToString()
        uiCommTimeout.Text = _commnicationReadTimeout.ToString()
        ' Written as uppercase hexadecimal with no prefix, the same form the load parses and the
        ' validator checks.
        uiDefaultBridgeAddr.Text = _defaultAddrBridgeTOT.ToString("X")

        'Graph
        uiDisplayChnlNames.Checked = _displayChnlNames
        uiSnapCursorToDataPt.Checked = _snapCursorDataPt
        uiDisplayDataPoints.Checked = _displayDataPoints
        uiHighlightSelChnl.Checked = _highlightSelectedChnl
        uiHideGrid.Checked = _hideGrid
        uiChangesInGraphSaved.Checked = _changesInGraphSaved
        uiTINTTime.EditValue = _tintTime
        ' An unrecognised code falls back to the None option.
        Select Case _connectingLines
            Case "0"
                uiConnLinesNone.Checked = True
                uiConnLinesStepped.Checked = False
                uiConnLinesInterp.Checked = False
                uiConnLinesSmooth.Checked = False
            Case "1"
                uiConnLinesNone.Checked = False
                uiConnLinesStepped.Checked = True
                uiConnLinesInterp.Checked = False
                uiConnLinesSmooth.Checked = False
            Case "2"
                uiConnLinesNone.Checked = False
                uiConnLinesStepped.Checked = False
                uiConnLinesInterp.Checked = True
                uiConnLinesSmooth.Checked = False
            Case "3"
                uiConnLinesNone.Checked = False
                uiConnLinesStepped.Checked = False
                uiConnLinesInterp.Checked = False
                uiConnLinesSmooth.Checked = True
            Case Else
                uiConnLinesNone.Checked = True
                uiConnLinesStepped.Checked = False
                uiConnLinesInterp.Checked = False
        End Select

        ' The combo box shows each item through FileTypes.ToString, so the list displays the
        ' names. Setting SelectedIndex to 0 raises SelectedIndexChanged, which fills the
        ' description and folder for configuration files.
        uiFileType.Items.AddRange(New Object() {_configFiles, _evntRcdrFiles, _workspaceFiles})
        uiFileType.SelectedIndex = 0


    End Sub
#Region "Database Helpers"


    ''' <summary>
    ''' Opens the database on first use. The overload is chosen by the type of the default value.
    ''' </summary>
    Private Function ReadAppSetting(ByVal settingName As AppSettingsEnum, Optional ByVal defaultValue As String = "") As String
        If _database Is Nothing Then _database = New AppDatabase()
        Return _database.ReadSetting(settingName, defaultValue)
    End Function

    Private Function ReadAppSetting(ByVal settingName As AppSettingsEnum, ByVal defaultValue As Boolean) As Boolean
        If _database Is Nothing Then _database = New AppDatabase()
        Return _database.ReadSetting(settingName, defaultValue)
    End Function

    ''' <summary>
    ''' Writes the value as text, replacing an existing entry or adding a new one, and returns the
    ''' database's result.
    ''' </summary>
    Private Function UpdateOrInsertAppSetting(ByVal settingName As AppSettingsEnum, ByVal value As String) As Boolean
        If _database Is Nothing Then _database = New AppDatabase()
        Return _database.UpdateOrInsertAppSetting(settingName, value)
    End Function

#End Region

    ''' <summary>
    ''' Leaves both stores untouched; directory edits made in this dialog live only in the FileTypes
    ''' objects and are discarded.
    ''' </summary>
    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click

        'Core Settings

        _ramRefreshInterval = Convert.ToDouble(uiRamRefreshInterval.Text) * 1000

        ' The seconds value has already been scaled to milliseconds, e.g. 2.5 becomes 2500, and it
        ' goes to the same admin or normal setting that was read.
        If _securityLevel >= 5 Then
            UserSettings.Get.Core.RAMRefreshInterval_Admin = _ramRefreshInterval
        Else
            UserSettings.Get.Core.RAMRefreshInterval = _ramRefreshInterval
        End If

        UserSettings.Get.Core.RAMRefreshEnabled = uiRamRefreshEnable.Checked


        _meterRefreshInterval = Convert.ToDouble(uiMeterRefreshInterval.Text) * 1000

        ' Fractions of a millisecond are dropped, so 1.2345 s becomes 1234.5 and is stored as
        ' 1234.
        UserSettings.Get.Core.MeterRefreshInterval = Math.Truncate(_meterRefreshInterval)
        UserSettings.Get.Core.MeterRefreshEnabled = uiMeterRefreshEnable.Checked


        ' These editors hold milliseconds, so the TimeSpan round trip leaves the number unchanged,
        ' e.g. "250" stays 250. Convert.ToInt32 rounds any fraction.
        _rtmPollInterval = Convert.ToInt32(TimeSpan.FromMilliseconds(Convert.ToDouble(uiRtmInterval.Text)).TotalMilliseconds)
        UserSettings.Get.RealTimeMonitor.PollRate_msec = _rtmPollInterval

        _autoTunePollInterval = Convert.ToInt32(TimeSpan.FromMilliseconds(Convert.ToDouble(uiAutoTuneInterval.Text)).TotalMilliseconds)
        UpdateOrInsertAppSetting(AppSettingsEnum.AutoTuneCheckTimerInterval, _autoTunePollInterval.ToString())

        _sseDataRefresh = Convert.ToInt32(TimeSpan.FromMilliseconds(Convert.ToDouble(uiSseDataRefresh.Text)).TotalMilliseconds)
        UpdateOrInsertAppSetting(AppSettingsEnum.SseDataRefresh, _sseDataRefresh.ToString())

        _sseHeaderRefresh = Convert.ToInt32(TimeSpan.FromMilliseconds(Convert.ToDouble(uiSseHeaderRefresh.Text)).TotalMilliseconds)
        UpdateOrInsertAppSetting(AppSettingsEnum.SseHeaderRefresh, _sseHeaderRefresh.ToString())

        'General
        UpdateOrInsertAppSetting(AppSettingsEnum.UserDescriptors_StatusBar, uiUsrDescStatus.Checked.ToString)
        UserSettings.Get.AppConfigView.ShowOutputUserDescr = uiUsrDescShowOutOnIn.Checked
        UpdateOrInsertAppSetting(AppSettingsEnum.UserDescriptors_InActSearch, uiUsrDescInACTSearch.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.SaveAlarmsHistory, uiSaveAlarmsHistory.Checked.ToString)

        'Verification
        UserSettings.Get.Core.Communications.WriteVerification = uiReadMemAfterWrite.Checked
        UpdateOrInsertAppSetting(AppSettingsEnum.ReadTablesAfterWrite, uiReadTablesAfterWrite.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.ValidateSettingsOnConnect, uiValidateOnConnect.Checked.ToString)
        ' Mirrors the load: errors-only writes "ErrorsOnly", and every other state writes
        ' "AllResults".
        If uiValidateErrorsOnly.Checked Then
            UpdateOrInsertAppSetting(AppSettingsEnum.ValidateSettingsOnConnect_AllResult, "ErrorsOnly")
        Else
            UpdateOrInsertAppSetting(AppSettingsEnum.ValidateSettingsOnConnect_AllResult, "AllResults")
        End If
        UserSettings.Get.Core.Communications.CommunicationRetries = uiCommRetries.Text
        ' Stored as the raw editor text; the load parses it back, falling back to 0 if that fails.
        UpdateOrInsertAppSetting(AppSettingsEnum.CommReadTimeout, uiCommTimeout.Text)
        ' Saved as the hexadecimal text typed by the user, matching the hex parse on load.
        UpdateOrInsertAppSetting(AppSettingsEnum.CommDefaultAddressBridgeTOT, uiDefaultBridgeAddr.Text)

        'Graph
        UpdateOrInsertAppSetting(AppSettingsEnum.DisplayChannelNameInGraph, uiDisplayChnlNames.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.CursorSnapsToDataPoint, uiSnapCursorToDataPt.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.ShowDataPoints, uiDisplayDataPoints.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.HighlightSelectedChnl, uiHighlightSelChnl.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.HideGridLines, uiHideGrid.Checked.ToString)
        UpdateOrInsertAppSetting(AppSettingsEnum.ChangesMadeInGraph, uiChangesInGraphSaved.Checked.ToString)
        ' Milliseconds back to microseconds, so 2.5 becomes 2500.
        UserSettings.Get.Core.TINTusec = CType(uiTINTTime.EditValue, Double) * 1000D
        ' The first checked option wins, and "3" is written when none of the first three is
        ' checked.
        If uiConnLinesNone.Checked Then
            UpdateOrInsertAppSetting(AppSettingsEnum.ConnectingLines, "0")
        ElseIf uiConnLinesStepped.Checked Then
            UpdateOrInsertAppSetting(AppSettingsEnum.ConnectingLines, "1")
        ElseIf uiConnLinesInterp.Checked Then
            UpdateOrInsertAppSetting(AppSettingsEnum.ConnectingLines, "2")
        Else
            UpdateOrInsertAppSetting(AppSettingsEnum.ConnectingLines, "3")
        End If

        'Directorires
        UserSettings.Get.Core.ConfigFilePaths.Clear()
        UserSettings.Get.Core.ConfigFilePaths.Add(_configFiles.Directory)
        UserSettings.Get.Core.EventFilePath = _evntRcdrFiles.Directory
        UserSettings.Get.Core.WorkspaceFilePath = _workspaceFiles.Directory
        UpdateOrInsertAppSetting(AppSettingsEnum.ConfigFilePaths, _configFiles.Directory)
        UpdateOrInsertAppSetting(AppSettingsEnum.EventFilePath, _evntRcdrFiles.Directory)
        UpdateOrInsertAppSetting(AppSettingsEnum.WorkspaceFilePath, _workspaceFiles.Directory)

        'Post-Firmware Upgrade     
        If uiResetActivationNotice.Checked Then
            AppDatabase.UpdateOrInsertSystemSettingShared(SystemSettingEnum.uiActivationMessageVisibility, Boolean.FalseString)
        End If

        UpdateOrInsertAppSetting(AppSettingsEnum.AlarmHistoryRefreshInterval, uiAlarmHistoryInterval.Text)
        UpdateOrInsertAppSetting(AppSettingsEnum.AlarmRefreshInterval, uiAlarmRefreshInterval.Text)

        ' By this point the helper calls above have created the database, so it is not Nothing
        ' when disposed.
        _database.Dispose()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Shows the selected file type's description and current directory.
    ''' </summary>
    Private Sub uiFileType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiFileType.SelectedIndexChanged
        If uiFileType.SelectedItem IsNot Nothing Then
            Dim fileTypeConfiguration As FileTypes = DirectCast(uiFileType.SelectedItem, FileTypes)
            uiFileTypeInfo.Text = fileTypeConfiguration.Description
            uiFolderLocation.Text = fileTypeConfiguration.Directory
        End If
    End Sub

    ''' <summary>
    ''' Starts the folder browser at the current folder when it exists, otherwise at Documents. A
    ''' confirmed, existing choice is copied into the selected FileTypes at once.
    ''' </summary>
    Private Sub uiBrowse_Click(sender As Object, e As EventArgs) Handles uiBrowse.Click
        Dim rootFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If IO.Directory.Exists(uiFolderLocation.Text) Then
            rootFolder = uiFolderLocation.Text
        End If

        Using folderDialog As New FolderBrowserDialog() With {
            .SelectedPath = rootFolder,
            .Description = uiFileTypeInfo.Text
        }

            If folderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If IO.Directory.Exists(folderDialog.SelectedPath) Then
                    uiFolderLocation.Text = folderDialog.SelectedPath
                    SetCurrentFileTypeDirectory()
                End If
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Edits the shared FileTypes instance, which is the same object held in one of the three
    ''' fields, so OK saves the change.
    ''' </summary>
    Private Sub SetCurrentFileTypeDirectory()

        If uiFileType.SelectedItem IsNot Nothing Then
            Dim fileTypeConfiguration As FileTypes = DirectCast(uiFileType.SelectedItem, FileTypes)
            fileTypeConfiguration.Directory = uiFolderLocation.Text
        End If
    End Sub

    ''' <summary>
    ''' Only warns. Because e.Cancel is not set, Validated still runs and a missing directory is
    ''' still stored.
    ''' </summary>
    Private Sub uiFolderLocation_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiFolderLocation.Validating
        If Not System.IO.Directory.Exists(uiFolderLocation.Text) Then
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(147, "The directory does not exist."), uiFolderLocation.Text, MLString.ml_string(148, "Invalid Directory"), MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
        End If
    End Sub

    Private Sub uiFolderLocation_Validated(sender As Object, e As EventArgs) Handles uiFolderLocation.Validated
        SetCurrentFileTypeDirectory()
    End Sub

    ''' <summary>
    ''' Runs three checks in order, and each later check runs only if the earlier ones passed: every
    ''' character must be a hex digit, the text may have at most 8 characters, and the value must
    ''' lie from 0 to 7FFFFFFF. Empty text passes the digit check because the loop never runs.
    ''' Example: "123456789" fails the length check. Setting e.Cancel keeps focus in the editor.
    ''' </summary>
    Private Sub uiDefaultBridgeAddr_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim validKey As Boolean = True
        For Each c As Char In uiDefaultBridgeAddr.Text.ToCharArray
            validKey = validKey And BinaryUtils.IsHexDigit(c)
        Next

        If Not validKey Then
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(149, "Value must be a valid hexidecimal number."), "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
            e.Cancel = True
        End If

        If Not e.Cancel Then
            If uiDefaultBridgeAddr.Text.Length > 8 Then
                CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(150, "Value must be between 0x0 and 0x7FFFFFFF."), "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
                e.Cancel = True
            End If
        End If

        If Not e.Cancel Then
            If (BinaryUtils.HexToInt32(uiDefaultBridgeAddr.Text) > BinaryUtils.HexToInt32(MLString.ml_string(151, "7FFFFFFF")) Or BinaryUtils.HexToInt32(uiDefaultBridgeAddr.Text) < 0) Then
                CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(150, "Value must be between 0x0 and 0x7FFFFFFF."), "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
                e.Cancel = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' The two result-style options are usable only while validation on connect is checked.
    ''' </summary>
    Private Sub uiValidateOnConnect_CheckedChanged(sender As Object, e As EventArgs) Handles uiValidateOnConnect.CheckedChanged
        uiValidateErrorsOnly.Enabled = uiValidateOnConnect.Checked
        uiValidateAll.Enabled = uiValidateOnConnect.Checked
    End Sub

#Region "FileTypes Class"
    ''' <summary>
    ''' Holds a file kind's display name, default directory and description. ToString returns the
    ''' name, so the combo box displays it, and Directory is changed in place by the browse and
    ''' validation handlers.
    ''' </summary>
    Private Class FileTypes
        Public Property Description() As String

        Public Property Directory() As String

        Public Property Name() As String

        Public Sub New(ByVal name As String, ByVal directory As String, ByVal description As String)
            Me.Name = name
            Me.Directory = directory
            Me.Description = description
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class
#End Region

End Class
