' Provides process-wide shell services as shared members: startup and shutdown, activation-key
' security, file-open dialogs, help, alarms, preferences and a single config compare window.
' Initialize must run first, since it stores the owner form used by the message-box handler and
' the compare view, and it derives the security level from stored activation keys. Much of the
' work goes through the lazily created ccToolWrapper instance, which holds the security level,
' user initials and last-used folders. Dispose then releases that instance, the plugin list, any
' open compare view, the host connections and the application database.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.DataLoggers
Imports Basler.BESTCOMSPro.DeviceLibrary
Imports Basler.BESTCOMSPro.DeviceLibrary.Devices
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.Events
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.CustomControls

Public NotInheritable Class ShellUtils

    ''' <summary>
    ''' The tracer name is fixed, so log output from this class is grouped under that name.
    ''' </summary>
    Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ShellLibrary.ShellUtils")
    ''' <summary>
    ''' Set only by Initialize; it owns the message boxes raised by ccTool events and the compare
    ''' view, so it is Nothing until Initialize has run.
    ''' </summary>
    Private Shared _owner As Form
    ''' <summary>
    ''' Declared WithEvents so that _ccTool_OnShowMessageBox is attached whenever an instance is
    ''' assigned here, including the lazy creation in ccToolWrapper.
    ''' </summary>
    Private Shared WithEvents _ccTool As ccTool.Shell.IccTool
    Private Shared _mainShellData As MainShellData
    Private Shared _activePlugins As New ActivePluginCollection
    Private Shared _compareConfigFileDialog As ConfigFileCompareView

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Order matters: the version upgrade runs before any settings are read, and command-line
    ''' parsing runs before the security level is logged. The ccTool settings are copied before the
    ''' stored default paths and the activation-derived level are applied to the instance.
    ''' </summary>
    Public Shared Sub Initialize(owner As Form, commands As ReadOnlyCollection(Of String))
        _owner = owner

        VersionUpgrade.UpgradeBestcomsPro()
        ParseCommandLine(commands)

        ' Reading SecurityLevel goes through ccToolWrapper, so this is the first access that
        ' creates the ccTool instance under the current UI culture.
        log.Info("Current SecurityLevel: {0}", SecurityLevel)

        ccToolUpgrade.CopyccToolSettings()

        ccToolWrapper.LastAdminPath = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath, String.Empty)
        ccToolWrapper.LastEventPath = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath, String.Empty)

        InitializeSecurity()
        Dim defaultComTimeOutValue As String = "5000"
        Dim defaultLongComTimeOutValue As String = "5000"
        Dim defaultXferXmodemMsgTimeout As String = "240"
        AppDatabase.ReadSettingShared(AppSettingsEnum.ComtradeTimeout, defaultLongComTimeOutValue)
        AppDatabase.ReadSettingShared(AppSettingsEnum.ComTimeout, defaultComTimeOutValue)
        AppDatabase.ReadSettingShared(AppSettingsEnum.XferXmodemMsgTimeout, defaultXferXmodemMsgTimeout)
        ' Clears edit locks left in the database by an earlier session before any monitor view can
        ' take one again.
        ResetMonitorLocks()

        UserInitials = AppDatabase.ReadSettingShared(AppSettingsEnum.UserInitials, String.Empty)

        ' A failure to start the port watcher is logged and reported to the user, but it does not
        ' stop the rest of startup.
        Try
            BaseHost.InitializePortWatcher()
        Catch ex As Exception
            log.Error(ex)
            Dim caption As String = ml_string(217, "Basler USB Device Driver Error")
            MessageBox.Show(ml_string(218, "The Basler USB Device Driver may not be installed.  Please re-install the application or contact Basler Electric for support."), caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After this runs, ActivePlugins returns Nothing, and the next use of ccToolWrapper would
    ''' create a fresh instance.
    ''' </summary>
    Public Shared Sub Dispose()
        If _ccTool IsNot Nothing Then
            _ccTool.Close()
            _ccTool = Nothing
        End If

        If _activePlugins IsNot Nothing Then
            _activePlugins.Clear()
            _activePlugins = Nothing
        End If

        If _compareConfigFileDialog IsNot Nothing Then
            ' A local copy is kept because Close raises FormClosing, and
            ' ConfigFileCompareView_Closing then sets the shared field to Nothing before Dispose
            ' is reached.
            Dim compareView As ConfigFileCompareView = _compareConfigFileDialog
            compareView.Close()
            compareView.Dispose()
            _compareConfigFileDialog = Nothing
        End If

        BaseHost.Close()
        AppDatabase.Cleanup()
    End Sub

    ''' <summary>
    ''' Parses the application commands and sets shell data based off of the information received from the command line. 
    ''' Only one command is recognized: Developer.
    ''' </summary>
    ''' <param name="commands">The commands.</param>
    Public Shared Sub ParseCommandLine(commands As ReadOnlyCollection(Of String))
        ' Only the presence of "developer" is checked. Developer mode is switched on here and
        ' never switched off, and a parser exception is logged rather than rethrown.
        Dim cmd As New CommandLineParser(commands)
        Try
            If cmd("developer") IsNot Nothing Then
                ShellData.InDeveloperMode = True
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Public Shared ReadOnly Property ActivePlugins() As ActivePluginCollection
        Get
            Return _activePlugins
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="ccTool" /> instance
    ''' </summary>
    ''' <value>The <see cref="IccTool" /> instance.</value>
    Public Shared ReadOnly Property ccToolWrapper As ccTool.Shell.IccTool
        Get
            If _ccTool Is Nothing Then
                ' The UI culture of the thread that first touches the property is the one handed
                ' to the instance, and later culture changes don't reach it.
                _ccTool = New ccTool.Shell.ccTool(Threading.Thread.CurrentThread.CurrentUICulture)
            End If

            Return _ccTool
        End Get
    End Property

    ''' <summary>
    ''' Gets the host list.
    ''' </summary>
    ''' <value>The host list.</value>
    Public Shared ReadOnly Property HostList() As IList(Of IHost)
        Get
            Return BaseHost.HostList
        End Get
    End Property


    ''' <summary>
    ''' Gets the <see cref="MainShellData" />
    ''' </summary>
    ''' <value>The <see cref="MainShellData" />.</value>
    Public Shared ReadOnly Property ShellData() As MainShellData
        Get
            ' Created on first access, so callers never get Nothing, even before Initialize.
            If _mainShellData Is Nothing Then
                _mainShellData = New MainShellData
            End If
            Return _mainShellData
        End Get
    End Property

    Public Shared ReadOnly Property SecurityLevel() As Byte
        Get
            Return ccToolWrapper.AppSecurity.SecurityLevel
        End Get
    End Property

    Public Shared Property UserInitials() As String
        Get
            Return ccToolWrapper.UserInitials
        End Get
        Set(value As String)
            ' The value goes to ccTool and is also persisted, and Initialize reads it back at the
            ' next start.
            ccToolWrapper.UserInitials = value
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.UserInitials, value)
        End Set
    End Property


    Public Shared Sub RemoveActivationKeys(mainScreen As IMainShellHost)
        Dim message As New StringBuilder
        message.Append(ml_string(120, "This will remove all Activation Keys for this product.  Do you wish to continue?"))
        ' TryCast gives Nothing as the owner when mainScreen isn't a Form, and the keys are kept
        ' unless the answer is Yes.
        If CustomMessageBoxController.ShowMessage(TryCast(mainScreen, Form), message.ToString, String.Empty, "BESTCOMS™Pro Message", MessageBoxButtons.YesNo, MessageBoxIcon.Information, False, True) = DialogResult.Yes Then
            Using database As New ActivationDatabase
                database.ExecuteQuery("Delete from ActivationKeys")
            End Using
            ' With the table emptied, InitializeSecurity finds no keys and drops the level to its
            ' base value of 1, which is then reported to the host.
            InitializeSecurity()
            If mainScreen IsNot Nothing Then
                mainScreen.SecurityLevelChanged(String.Empty, SecurityLevel)
            End If
        End If
    End Sub


    Public Shared Sub RequestActivationKey(mainScreen As IMainShellHost)
        Using dialog As New ActivationDialog
            ' On OK the level returned by the dialog is applied directly, without rereading the
            ' activation database.
            If dialog.ShowDialog(ShellData.InDeveloperMode, SecurityLevel) = Windows.Forms.DialogResult.OK Then
                SetSecurityLevel(dialog.SecurityLevel)
                If mainScreen IsNot Nothing Then
                    mainScreen.SecurityLevelChanged(String.Empty, SecurityLevel)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The security level dialog offers the levels from 1 up to the one in effect, so that is first set
    ''' to what the stored activation grants (as at the start); Cancel leaves that level.
    ''' </summary>
    Public Shared Sub SetSecurityLevel()
        InitializeSecurity()
        ccToolWrapper.SetSecurityLevel()
    End Sub


    Public Shared Sub LaunchToolHelp(owner As Form)
        ' Starts from the English help file; for example, with a UI culture of "de" it switches to
        ' Help\BESTCOMSPro\de\BESTCOMSProHelp.chm only if that file exists, otherwise it keeps the
        ' English path.
        Dim helpPath As String = String.Format("{0}\Help\BESTCOMSPro\{1}\{2}", My.Application.Info.DirectoryPath, "en", "BESTCOMSProHelp.chm")
        If Not CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "en" Then
            Dim localPath As String = String.Format("{0}\Help\BESTCOMSPro\{1}\{2}", My.Application.Info.DirectoryPath, CultureInfo.CurrentUICulture.TwoLetterISOLanguageName, "BESTCOMSProHelp.chm")
            If File.Exists(localPath) Then
                helpPath = localPath
            End If
        End If

        If File.Exists(helpPath) Then
            Help.ShowHelp(owner, helpPath)
        Else
            Dim message As String
            message = ml_string(154, "Help file not found.")
            CustomMessageBoxController.ShowMessage(message, String.Empty, "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
        End If
    End Sub

    Public Shared Sub ViewAlarms(owner As IWin32Window)
        AlarmsDialog.ShowDialog(owner)
    End Sub

    Public Shared Sub RefreshAlarms()
        ' Skips the refresh when the alarms dialog isn't currently active.
        If AlarmsDialog.IsActive Then
            AlarmsDialog.RefreshAlarms()
        End If
    End Sub

    Public Shared Sub OpenPreferencesDialog()
        ' The stored defaults are captured before the dialog so that, after OK, the last-used
        ' folder is replaced only when a default actually changed. This keeps the folder the user
        ' last browsed to.
        Dim adminPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath, String.Empty)
        Dim eventPath As String = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath, String.Empty)
        Using dialog As New PreferencesDialog
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Update the last file paths to the new defaults
                If adminPath <> AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath, String.Empty) Then
                    ccToolWrapper.LastAdminPath = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath, String.Empty)
                End If
                If eventPath <> AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath, String.Empty) Then
                    ccToolWrapper.LastEventPath = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath, String.Empty)
                End If
            End If
        End Using
    End Sub

    Public Shared Function GetControllerType(configFileName As String) As String
        Return ccToolWrapper.GetControllerType(configFileName)
    End Function

    Public Shared Function GetConfigFile() As String
        Dim filter As String
        Dim title As String = String.Empty
        ' The initial folder is the last admin path, then the stored default admin path if that
        ' directory exists, and otherwise an empty string, which leaves the choice to the dialog.
        Dim dialogpath As String = ccToolWrapper.LastAdminPath
        Dim filename As String = String.Empty

        filter = ml_string(201, "BESTCOMSPro Configuration File (*.bpf)|*.bpf")
        filter &= "|"
        filter &= ml_string(202, "Controller Configuration File (*.ccf)|*.ccf")
        title = ml_string(121, "Open Configuration File")

        If String.IsNullOrEmpty(dialogpath) Then
            If Directory.Exists(AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath)) Then
                dialogpath = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultAdminPath)
            End If
        End If

        Using dlg As New OpenFileDialog With {
            .Filter = filter,
            .FilterIndex = 1,
            .Title = title,
            .InitialDirectory = dialogpath
        }
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                filename = dlg.FileName
            End If
        End Using

        ' Returns String.Empty when the dialog is cancelled, so callers must check for empty
        ' rather than Nothing.
        Return filename
    End Function

    Public Shared Function IsMultiLanguageEnabled() As Boolean
        Return SelectLanguage.IsMultiLanguageEnabled()
    End Function


    Private Shared Sub SetSecurityLevel(level As Byte)
        ccToolWrapper.AppSecurity.SecurityLevel = level
    End Sub

    ''' <summary>
    ''' Recomputes the level from scratch: it starts at 1 and keeps the highest level granted by any
    ''' valid, unexpired key that matches this installation.
    ''' </summary>
    Private Shared Sub InitializeSecurity()
        Dim level As Byte = 1
        Dim badList As New List(Of String)

        Dim mKey As String = ccToolWrapper.Key
        Dim mIV As String = ccToolWrapper.IV

        Using db As New ActivationDatabase
            Dim companyName As String = AppDatabase.ReadSettingShared(AppSettingsEnum.CompanyName)

            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("ActivationKeys"))
                While reader.Read
                    ' Each stored key is parsed with the key and IV held by the ccTool instance,
                    ' and keys that fail to parse are queued for deletion.
                    Dim parms As ActivationParms = ActivationUtils.ParseKey(reader("ActivationKey").ToString, mKey, mIV)
                    If Not parms.Valid Then
                        badList.Add(reader("ID").ToString)
                        Continue While
                    End If
                    Dim now As DateTime = DateTime.Now
                    ' The comparison is strictly greater, so a key whose ExpirationDate is today
                    ' at midnight still counts.
                    If now.Date > parms.ExpirationDate Then
                        badList.Add(reader("ID").ToString)
                        Continue While
                    End If
                    If parms.KeyType = ActivationKeyType.Corporate Then
                        ' A corporate key matches any company when its name is "*", or else
                        ' matches the stored company name, ignoring case and surrounding spaces.
                        ' For example, corporate level 3 and PC level 2 keys that both match yield
                        ' level 3.
                        If (parms.CompanyName = "*" OrElse companyName.ToUpper.Trim = parms.CompanyName.ToUpper.Trim) AndAlso CUInt(parms.SecurityLevel) > level Then
                            level = parms.SecurityLevel
                        End If
                    ElseIf parms.KeyType = ActivationKeyType.PC Then
                        ' A PC key counts only on the machine whose name matches its
                        ' WorkstationID, ignoring case and surrounding spaces.
                        If parms.WorkstationID.ToUpper.Trim = My.Computer.Name.ToUpper.Trim AndAlso CUInt(parms.SecurityLevel) > level Then
                            level = parms.SecurityLevel
                        End If
                    End If
                End While
            End Using

            ' Deletions wait until the reader's Using block has closed, so the table is not
            ' changed while it is being read. IDs that don't parse as Long are skipped, which
            ' keeps the delete text numeric.
            For Each key As String In badList
                Dim id As Long
                If Long.TryParse(key, id) Then
                    Dim deleteText As String = String.Format(CultureInfo.InvariantCulture, "delete from ActivationKeys where ID = {0}", id)
                    db.ExecuteQuery(deleteText)
                End If
            Next
        End Using

        SetSecurityLevel(level)
    End Sub

    Private Shared Sub ResetMonitorLocks()
        Using db As New AppDatabase()
            ' Unconditionally clears EditLock on every row of MonitorViews.
            db.ExecuteQuery("UPDATE MonitorViews SET EditLock=0")
        End Using
    End Sub

    ''' <summary>
    ''' Shows ccTool's message requests in the shell's own message box, owned by _owner. The chosen
    ''' button is written back into args so that ccTool can read the answer after the event returns.
    ''' </summary>
    Private Shared Sub _ccTool_OnShowMessageBox(args As MessageBoxEventArgs) Handles _ccTool.OnShowMessageBox
        Dim result As DialogResult = DialogResult.Cancel

        result = CustomMessageBoxController.ShowMessage(_owner, args.Prompt, String.Empty, "BESTCOMS™Pro Message", args.Buttons, args.Icon, False, True)

        args.Result = result
    End Sub

    Public Shared Sub OpenConfigFileCompareView()
        ' Only one compare view exists at a time: Show runs only when a view is created, and later
        ' calls just bring the existing view to the front.
        If _compareConfigFileDialog Is Nothing Then
            _compareConfigFileDialog = New ConfigFileCompareView
            AddHandler _compareConfigFileDialog.FormClosing, AddressOf ConfigFileCompareView_Closing
            _compareConfigFileDialog.Show(_owner, SecurityLevel)
        End If
        _compareConfigFileDialog.BringToFront()
    End Sub

    Private Shared Sub ConfigFileCompareView_Closing( _
        sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Unhooking and clearing the field lets the next OpenConfigFileCompareView call build a
        ' new view instead of reusing a closed one.
        RemoveHandler _compareConfigFileDialog.FormClosing, AddressOf ConfigFileCompareView_Closing
        _compareConfigFileDialog = Nothing
    End Sub

    Public Shared Sub OpenDataLogFile(owner As Form, type As EventType, Optional binaryFile As Boolean = True)
        Dim filter As String = String.Empty
        Dim title As String = String.Empty
        ' The starting folder comes from the user settings, with the stored default event path as
        ' the fallback when that setting is empty and the directory exists.
        Dim initDir As String = UserSettings.Get().Core.EventFilePath
        Dim latestFile As String = String.Empty
        Dim docType As IEventDocument.EventDataType

        If String.IsNullOrEmpty(initDir) Then
            If Directory.Exists(AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath)) Then
                initDir = AppDatabase.ReadSettingShared(AppSettingsEnum.DefaultEventPath)
                If String.IsNullOrEmpty(initDir) Then
                    initDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
            End If
        End If

        ' For text files the filter ignores type, but type still selects the document kind opened
        ' afterwards.
        If Not binaryFile Then
            filter = ml_string(203, "Text Files (*.txt)|*.txt")
            title = ml_string(204, "Open File")
        Else
            Select Case type
                Case ShellUtils.EventType.DataLogger
                    filter = ml_string(205, "Data Logger Files (*.dlg)|*.dlg")
                    title = ml_string(206, "Open Data Logger File")
                Case ShellUtils.EventType.EventRecorder
                    filter = ml_string(207, "Event Recorder Files (*.evt)|*.evt")
                    title = ml_string(208, "Open Event Recorder File")
                Case ShellUtils.EventType.SSEBlockEvent
                    filter = ml_string(209, "SSE Plot Files (*.sse)|*.sse")
                    title = ml_string(210, "Open SSE Plot File")
                Case Else
                    ' An unrecognized type for a binary file throws before any dialog is shown.
                    Throw New NotImplementedException(String.Format(ml_string(211, "File command {0} is not recognized."), type))
            End Select
        End If

        Using dlg As New OpenFileDialog With {
            .Filter = filter,
            .FilterIndex = 1,
            .Title = title,
            .InitialDirectory = initDir
        }
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                latestFile = dlg.FileName
            End If
        End Using

        ' Cancelling the dialog leaves latestFile empty, so nothing is opened and the remembered
        ' folder is not changed.
        If Not String.IsNullOrEmpty(latestFile) Then
            Select Case type
                Case ShellUtils.EventType.DataLogger
                    docType = IEventDocument.EventDataType.DataLogger
                Case ShellUtils.EventType.EventRecorder
                    docType = IEventDocument.EventDataType.EventRecorder
                Case ShellUtils.EventType.SSEBlockEvent
                    docType = IEventDocument.EventDataType.SSEBlockEvent
                Case Else
                    docType = IEventDocument.EventDataType.UndefinedEvent
            End Select
            ' Remembers the chosen file's folder as the starting folder for the next call.
            UserSettings.Get.Core.EventFilePath = New System.IO.FileInfo(latestFile).DirectoryName
            DocumentFactory.ShowDocument(latestFile, owner, docType)
        End If
    End Sub

    ''' <summary>
    ''' Maps one-to-one onto the IEventDocument.EventDataType values chosen in OpenDataLogFile.
    ''' </summary>
    Public Enum EventType
        UndefinedEvent = 0
        EventRecorder = 1
        DataLogger = 2
        SSEBlockEvent = 3
        ''' <summary>
        ''' SSE is an alias with the same value, 3, so it follows the SSEBlockEvent branches
        ''' everywhere.
        ''' </summary>
        SSE = SSEBlockEvent
    End Enum

End Class


Friend Class ConfigFilePaths
    Public configPath As String
    Public eventPath As String
    Public workspacePath As String
    Public firmwarePath As String
    Public monitorPath As String

    ''' <summary>
    ''' Every path starts as an empty string rather than Nothing, so string methods can be called on
    ''' the fields without a null check.
    ''' </summary>
    Public Sub New()
        configPath = String.Empty
        eventPath = String.Empty
        workspacePath = String.Empty
        firmwarePath = String.Empty
        monitorPath = String.Empty
    End Sub
End Class
