' Hosts the application's main MDI window: it sets up the menus, toolbars and status captions,
' handles menu clicks, and starts device plugins that open their own child windows. Live
' connections and configuration files both go through LaunchPlugin, which picks a plugin from the
' loaded PluginCollection (for a live connection, inside a wait dialog that runs
' DoConnectBackground), registers it in ActivePlugins, initializes it and shows its form. Plugins
' then call back through the IMainShellHost members to report activation, closing, state and
' security-level changes, which update ActivePlugins and the status captions. Startup order
' matters: command-line requests that arrive before Load finishes are stored and acted on at the
' end of Load, and Shown then runs the logon, last-file and activation steps. Closing runs
' CleanUp, and FormClosed saves the recent-file list.
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection
Imports System.Collections.ObjectModel

Imports Basler.TracerX
Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.ShellUtils
Imports EventType = Basler.BESTCOMSPro.ShellLibrary.ShellUtils.EventType
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.SparkleDotNET
Imports Basler.BESTCOMSPro.ccTool.App
Imports DevExpress.XtraBars

Partial Friend Class MainShell
    Inherits Form
    Implements IMainShellHost

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' Format for section banners in the About text; for example, "Available Device Plug-ins"
    ''' becomes "===== Available Device Plug-ins =====".
    ''' </summary>
    Private Const _aboutSectionHeader As String = "===== {0} ====="
    ''' <summary>
    ''' Created in MainShell_Load, not in the constructor, so it is Nothing until the form loads;
    ''' LastMRUPath and the MRU handlers depend on Load having run first.
    ''' </summary>
    Private _mruMenu As MRUMenuDX
    Private _pluginsList As New List(Of IDevicePlugin)
    ''' <summary>
    ''' Every plugin the shell can choose from. It is searched by LaunchPlugin and
    ''' DoConnectBackground and listed in the About text, and CleanUp disposes it and sets it to
    ''' Nothing.
    ''' </summary>
    Private _availablePlugins As PluginCollection
    ''' <summary>
    ''' True until the last step of MainShell_Load. While it is True, ProcessCommandLine only
    ''' records requests in _forceMLSelect and _fileToOpen, because the MRU menu and other UI pieces
    ''' do not exist yet.
    ''' </summary>
    Private _initialStartup As Boolean = True
    ''' <summary>
    ''' Set by a "forceml" command-line request received before Load completes; Load clears it and
    ''' shows the language dialog once.
    ''' </summary>
    Private _forceMLSelect As Boolean
    ''' <summary>
    ''' Bitwise union of the connection methods of every plugin item, built in the constructor,
    ''' which is the only place a ReadOnly field may still be assigned. It is passed to
    ''' ConnectDialog to describe the available methods.
    ''' </summary>
    Private ReadOnly _connList As ConnectionMethod = ConnectionMethod.None
    ''' <summary>
    ''' Starts at the enum default, Normal, so the first change to Minimized is detected and the
    ''' later restore can be reported to the active plugin.
    ''' </summary>
    Private _lastWindowState As FormWindowState
    ''' <summary>
    ''' A file named on the command line before Load finishes. Load opens it and adds it to the MRU
    ''' list.
    ''' </summary>
    Private _fileToOpen As String = String.Empty
    Private ReadOnly log As Logger = Logger.GetLogger("MainShell")

    Public Sub New(ByVal plugins As PluginCollection)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Loads the window icon from an embedded resource instead of from the designer, so it is
        ' set before the form is first shown.
        Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")
        _availablePlugins = plugins

        ' ORs together each plugin's ConnList. Two plugins with bit values 1 and 4 give 5, so the
        ' connect dialog is offered both methods.
        For Each item As PluginCollection.PluginItem In plugins.PluginItems
            _connList = _connList Or item.ConnList
        Next
    End Sub

    ''' <summary>
    ''' Hidden route to the debug menu, active only after BarManager_Merge sets AllowDrop on this
    ''' dock control. KeyState bit 4 is Shift and bit 8 is Ctrl, so the mask 12 passes only when
    ''' both are held. Example: KeyState 13 (left button, Shift, Ctrl) gives 13 And 12 = 12 and
    ''' calls ShowDebugMenu.
    ''' </summary>
    Private Sub barDockControlTop_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles barDockControlTop.DragDrop
        ' Look for the keys pressed while the form is being dropped.
        If (e.KeyState And 12) = 12 Then ShowDebugMenu()
    End Sub

    ''' <summary>
    ''' A drop is accepted only when Copy is set here. Mask 14 requires the right-button bit (2)
    ''' together with Shift (4) and Ctrl (8); for KeyState 13, 13 And 14 = 12, which is not 14, so
    ''' Effect keeps its default.
    ''' </summary>
    Private Sub barDockControlTop_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles barDockControlTop.DragEnter
        ' Look for the keys pressed while the drop application is performed.
        If (e.KeyState And 14) = 14 Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Runs after FormClosing has decided to close. The MRU list is written first, and only after
    ''' that is the menu object disposed.
    ''' </summary>
    Private Sub MainShell_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' save recent file list
        _mruMenu.SaveMRUToRegistry()
        _mruMenu.Dispose()
    End Sub

    ''' <summary>
    ''' Shuts the shell down unless closing was already cancelled while plugins are still open.
    ''' Example: e.Cancel = True with two active plugins keeps the window open, while e.Cancel =
    ''' True with zero plugins still runs CleanUp and clears the cancel.
    ''' </summary>
    Private Sub MainShell_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        log.VerboseFormat("e.Cancel={0}, plugin count={1}", e.Cancel, ActivePlugins.Count)
        If e.Cancel = False OrElse ActivePlugins.Count = 0 Then
            ' CleanUp releases the timer, plugins and shared utilities. Forcing e.Cancel back to
            ' False then makes sure the form really closes after that release.
            CleanUp()
            ' tell framework to shutdown
            e.Cancel = False
        Else
            log.Verbose("Cancel MainShell closing")
        End If
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Set only while the View Event Log check item is on. CloseEventViewer resets it to Nothing,
    ''' which is how a later close request knows there is nothing to close.
    ''' </summary>
    Private WithEvents _eventViewer As EventLogView

    ''' <summary>
    ''' Gets whether the Shell is in Test Mode.
    ''' </summary>
    ''' <value> true if in test mode, false if not </value>
    ''' <remarks> </remarks>
    Public Shared ReadOnly Property InTestMode() As Boolean
        Get
            ' Forwards to the shared ShellData flag; the same flag is pushed into each plugin in
            ' LaunchPlugin.
            Return ShellData.InTestMode
        End Get
    End Property
    ''' <summary>
    ''' Gets the main shell version.
    ''' </summary>
    ''' <value> MainShellVersion </value>
    ''' <remarks> </remarks>
    Public ReadOnly Property MainShellVersion() As String Implements IMainShellHost.MainShellVersion
        Get
            ' Reads the version string stored in ShellData, which the shared BESTCOMSProVersion
            ' property below also reads and writes, so both always agree.
            Return ShellData.BESTCOMSProVersion
        End Get
    End Property

    ''' <summary>
    ''' The location of most recently used file
    ''' </summary>
    ''' <value>the path or empty string if file isn't there or doesn't exist</value>
    ''' <returns></returns>
    Public ReadOnly Property LastMRUPath() As String Implements IMainShellHost.LastMRUPath
        Get
            ' Read through _mruMenu, so it needs MainShell_Load to have run first.
            Return _mruMenu.LastFilePath
        End Get
    End Property

    ''' <summary>
    ''' The shell's security level (ShellUtils.SecurityLevel), named here because the imported
    ''' Utilities namespace also has a SecurityLevel.
    ''' </summary>
    Private Shared ReadOnly Property SecurityLevel As Byte
        Get
            Return ShellUtils.SecurityLevel
        End Get
    End Property

    ''' <summary>
    ''' Shared pass-through to ShellData, so the version can be set before any MainShell instance
    ''' exists.
    ''' </summary>
    Public Shared Property BESTCOMSProVersion() As String
        Get
            Return Basler.BESTCOMSPro.ShellLibrary.ShellUtils.ShellData.BESTCOMSProVersion
        End Get
        Set(ByVal value As String)
            Basler.BESTCOMSPro.ShellLibrary.ShellUtils.ShellData.BESTCOMSProVersion = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    Private Sub MainShell_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Me.Text = "BESTCOMS™Pro"

        ' Registry section under which MRUMenuDX saves the recent-file list; MainShell_Shown reads
        ' the first entry back through RegistryKeyName.
        Dim section As String = String.Format("{0}\MRU", "Software\Basler Electric\BestcomsPro Shell")
        ' MRUMenuDX fills uiMRUFileList and calls MRUMenuClickHandler with the entry's number and
        ' path when an item is chosen.
        _mruMenu = New MRUMenuDX(uiMRUFileList,
                                     AddressOf MRUMenuClickHandler,
                                     section,
                                     10,
                                     True,
                                     5)
        _mruMenu.MaxShortenPathLength = 64

        ' Initialize the status line
        uiConnectionStatus.Caption = String.Empty

        ' The language menu item appears only when multi-language support is on.
        If Not IsMultiLanguageEnabled() Then
            uiToolsSelectLang.Visibility = BarItemVisibility.Never
        Else
            uiToolsSelectLang.Visibility = BarItemVisibility.Always
        End If

        ' Levels 5 and above show the stay-in-boot command; the debug menu also requires developer
        ' mode. Example: level 5 in developer mode shows both, level 5 outside it shows only
        ' stay-in-boot, and level 4 shows neither.
        If SecurityLevel > 4 Then
            uiStayInBootCommand.Visibility = BarItemVisibility.Always
        Else
            uiStayInBootCommand.Visibility = BarItemVisibility.Never
        End If

        If SecurityLevel > 4 AndAlso ShellData.InDeveloperMode Then
            uiDebugMenu.Visibility = BarItemVisibility.Always
        Else
            uiDebugMenu.Visibility = BarItemVisibility.Never
        End If

        'Launch the specified config file
        If _fileToOpen IsNot Nothing AndAlso Not String.IsNullOrEmpty(_fileToOpen) Then
            LaunchConfigFile(_fileToOpen)
            _mruMenu.AddFile(_fileToOpen, True)
        End If

        ' The flag is cleared before the dialog opens so the language selection is shown only
        ' once.
        If _forceMLSelect Then
            _forceMLSelect = False
            ShowMLSelectForm()
        End If

        ' From here on, ProcessCommandLine acts at once instead of deferring.
        _initialStartup = False
    End Sub

    ''' <summary>
    ''' Set as the updater's internal-update callback in MainShell_Shown and cleared in CleanUp; it
    ''' makes the hidden menu item visible.
    ''' </summary>
    Private Sub InternalUpdateFound()
        uiInternalUpdateAvailable.Visibility = BarItemVisibility.Always
    End Sub

    Private Sub MainShell_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Hooked here rather than in the constructor so the callback can only touch menu items
        ' after the form is on screen.
        SUUpdater.SharedUpdater.IntUpdateFoundDelegate = AddressOf InternalUpdateFound

        ' A nonzero Integer converts to True, so with the value 1 the logon dialog below is shown
        ' on each start.
        Dim displayOnStartup As Integer = 1

        ' display engineer 
        uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
        log.VerboseFormat("Security Level: {0} set.", SecurityLevel)

        If displayOnStartup Then
            Using logonForm As New LogonDialog
                If logonForm.ShowDialog() = DialogResult.OK Then
                    ' The initials are stored only when the logon dialog returns OK; on cancel any
                    ' earlier value is kept.
                    ShellUtils.ccToolWrapper.UserInitials = logonForm.UserInitials
                End If
            End Using
        End If

        ' VSTS 136959 - Run last config again at launch if enabled
        If ShellUtils.ShellData.RunLastFile Then
            ' MRUMenuClickHandler with the matching entry number then moves the file to the top of
            ' the list and opens it, or removes the entry if the file is gone.
            Beep()

            ' File1 under the MRU menu's registry key is the last file of the previous run (LastMRUPath
            ' is only its folder). A missing file is dropped from the MRU list.
            Dim lastFile As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\" & _mruMenu.RegistryKeyName, "File1", Nothing))
            If Not String.IsNullOrEmpty(lastFile) Then MRUMenuClickHandler(_mruMenu.FindFilenameNumber(lastFile), lastFile)
        End If

        ' display the activate controller form after the logon form if it is not activated.
        If ShellUtils.SecurityLevel = 1 Then
            ' Level 1 asks for activation right after logon, before the menus and logging settings
            ' are applied.
            ActivationRequiredDialog.ShowDialog(Me)
        End If

        ' allows seperate parts of menu, 32864
        BarManager.AllowMergeInvisibleLinks = True

        'show debug menu if in test mode
        InitializeDebugMenu()

        'Enable Verbose Logging
        If UserSettings.Get.Core.VerboseLoggingEnabled Then
            ' PerformClick acts like a user click on the check item, so
            ' uiEnableVerboseLogging_CheckedChanged applies the saved setting to the logger
            ' through the same path the menu uses.
            uiEnableVerboseLogging.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to changes of WindowState, not to plain resizes. Example: Normal to Minimized
    ''' just records Minimized; Minimized to Maximized then sends MainShellRestored to the active
    ''' plugin and records Maximized.
    ''' </summary>
    Private Sub MainShell_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        If Me.WindowState <> _lastWindowState Then
            If _lastWindowState = FormWindowState.Minimized Then
                'restore it
                SendPluginMessage(ShellCommands.Command.MainShellRestored)
            End If

            ' remember for next time
            _lastWindowState = Me.WindowState
        End If
    End Sub

#Region "File menu"

    'This method is called from the Main Shell's Views that pass the command line arguments
    Public Sub ProcessCommandLine(ByVal commands As ReadOnlyCollection(Of String)) Implements IMainShellHost.ProcessCommandLine
        ' Runs for each command line passed in by the shell's views. "forceml" requests the
        ' language dialog and "f" names a configuration file; both are deferred while
        ' _initialStartup is True and carried out at once afterwards.
        Dim commandLine As CommandLineParser = New CommandLineParser(commands)

        ' Brings the shell to the front so the dialogs or the plugin window opened next are
        ' visible.
        ActivateMainShell()

        Try
            ' The wait cursor is reset in Finally, so it is not left on if opening the file
            ' throws.
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Select the language specified on the command line
            If commandLine("forceml") IsNot Nothing Then
                If _initialStartup Then
                    _forceMLSelect = True
                Else
                    ShowMLSelectForm()
                End If
            End If

            'Launch the specified config file
            If commandLine("f") IsNot Nothing Then
                If _initialStartup Then
                    ' Only stored here; MainShell_Load opens it once the MRU menu exists.
                    _fileToOpen = commandLine("f")
                Else
                    LaunchConfigFile(commandLine("f"))
                End If
            End If

        Catch ex As Exception
            ' A failure is only logged and the command line is otherwise ignored, so a bad
            ' argument does not stop the shell.
            log.ErrorFormat("Processing Command Line exception trip.{0}", ex.Message)
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the menu and toolbar Connect items. LaunchPlugin runs only after the dialog has
    ''' returned OK and yielded parameters.
    ''' </summary>
    Private Sub uiConnect_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiTBConnect.ItemClick, uiToolbarConnect.ItemClick
        Dim parms As IConnectionParms = Nothing

        Using dlg As New ConnectDialog()
            If DialogResult.OK = dlg.ShowDialog(Me, False, SecurityLevel, _connList, False, HostList) Then
                ' The clone is kept past the Using block that disposes the dialog; an invalid
                ' address gives no parameters and so no connection.
                parms = CType(dlg.ConnectionParms?.Clone(), IConnectionParms)
            End If
        End Using

        If parms IsNot Nothing Then
            ' Parameters whose ConnectionCommand is Connect take LaunchPlugin's live-connection
            ' path through the wait dialog.
            LaunchPlugin(parms)
        End If
    End Sub

    ''' <summary>
    ''' Opens the same ConnectDialog as uiConnect_ItemClick but passes True as the fifth argument
    ''' and launches no plugin from the result; the menu item is visible only above level 4 (see
    ''' MainShell_Load).
    ''' </summary>
    Private Sub uiStayInBoot_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiStayInBootCommand.ItemClick
        Using dlg As New ConnectDialog()
            dlg.ShowDialog(Me, False, SecurityLevel, _connList, True, HostList)
        End Using
    End Sub

    Private Sub uiOpenConfiguration_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiTBOpenConfiguration.ItemClick
        ' An empty result, such as a cancelled file dialog, changes nothing.
        Dim filename As String = Basler.BESTCOMSPro.ShellLibrary.ShellUtils.GetConfigFile()

        If Not String.IsNullOrEmpty(filename) Then
            ' save recent file list
            _mruMenu.AddFile(filename, True)
            ' The file is already in the MRU list before LaunchConfigFile runs, so it stays listed
            ' even if no plugin opens it.
            UpdateMRUList(filename)

            'load configuration
            LaunchConfigFile(filename)

        End If
    End Sub

    Private Sub uiExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiExit.ItemClick
        ' Goes through the normal close sequence, so MainShell_FormClosing decides whether the
        ' shell really shuts down.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Callback from MRUMenuDX and from the last-file step in MainShell_Shown. The file's existence
    ''' is checked at click time, so an entry whose file has been deleted is dropped instead of
    ''' opened.
    ''' </summary>
    Private Sub MRUMenuClickHandler(ByVal number As Integer, ByVal filename As String)

        If File.Exists(filename) Then

            ' Moves the chosen entry to the top before the file is loaded.
            _mruMenu.SetFirstFile(number)

            ' save recent file list
            UpdateMRUList(filename)

            'load configuration
            LaunchConfigFile(filename)
        Else

            ' The entry number from the menu identifies which entry to drop.
            _mruMenu.RemoveFile(number, True)

        End If
    End Sub

    Private Sub uiPreferences_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
        uiPreferences.ItemClick, uiTBPreferences.ItemClick
        ' Preferences are handled by the shared utility, so the menu and toolbar items behave the
        ' same.
        ShellUtils.OpenPreferencesDialog()
    End Sub

    Private Sub uiImportDataLog_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiImportDataLog.ItemClick
        ' The Import and Open handlers for each log type differ only in the last argument passed
        ' to OpenDataLogFile.
        OpenDataLogFile(Me, EventType.DataLogger, False)
    End Sub

    Private Sub uiImportEventFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiImportEventFile.ItemClick
        OpenDataLogFile(Me, EventType.EventRecorder, False)
    End Sub

    Private Sub uiImportSSEPlot_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiImportSSEPlot.ItemClick
        OpenDataLogFile(Me, EventType.SSE, False)
    End Sub

    Private Sub uiOpenDataLogFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiOpenDataLogFile.ItemClick
        OpenDataLogFile(Me, EventType.DataLogger, True)
    End Sub

    Private Sub uiOpenEventRecorderFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiOpenEventRecorderFile.ItemClick
        OpenDataLogFile(Me, EventType.EventRecorder, True)
    End Sub

    Private Sub uiOpenSSEPlot_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiOpenSSEPlot.ItemClick
        OpenDataLogFile(Me, EventType.SSE, True)
    End Sub

#End Region

    ''' <summary>
    ''' The captions and debug items depend on the level, so they are refreshed right after it may
    ''' have changed.
    ''' </summary>
    Private Sub uiSetSecurityLevel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiSetSecurityLevel.ItemClick
        SetSecurityLevel()
        uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
        ' The alarm database viewer item depends on the level being exactly 5, so it is
        ' reevaluated here.
        UpdateDebugMenu()
    End Sub

    Private Sub uiPageSetup_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiPageSetup.ItemClick
        Basler.BESTCOMSPro.Utilities.PageSetupDialog.ShowDialog(Me)
    End Sub

    Private Sub uiViewAlarms_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewAlarms.ItemClick
        ShellUtils.ViewAlarms(Me)
    End Sub

#Region "Window menu"

    Private Sub uiWindowCascade_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiWindowCascade.ItemClick
        CascadeMyWindows()
    End Sub

    Private Sub uiWindowMaximize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiWindowMaximize.ItemClick
        ' Maximizes every child window, not only the active one.
        Dim childForm As Form
        For Each childForm In Me.MdiChildren
            childForm.WindowState = FormWindowState.Maximized
        Next childForm
    End Sub

    Private Sub uiWindowTileHorizontal_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiWindowTileHorizontal.ItemClick
        HorizontallyTileMyWindows()
    End Sub

    Private Sub uiWindowTileVertical_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiWindowTileVertical.ItemClick
        VerticallyTileMyWindows()
    End Sub

    Private Sub CascadeMyWindows()
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub HorizontallyTileMyWindows()
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub VerticallyTileMyWindows()
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' Walks backwards because MdiChildren is read again on each pass and shrinks as forms close.
    ''' Going forwards from 0 with three children would close index 0, then index 1 of the remaining
    ''' two, and skip one form.
    ''' </summary>
    Private Sub uiWindowCloseAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiWindowCloseAll.ItemClick
        Dim i As Integer
        For i = Me.MdiChildren.Length - 1 To 0 Step -1
            Me.MdiChildren(i).Close()
        Next i
        ' A forced collection after the windows close lets the released plugin views be reclaimed
        ' at once; waiting for finalizers lets their finalization finish before the handler
        ' returns.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

#End Region

#Region "Tools Menu"

    Private Sub uiCompareConfigFiles_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiCompareConfigFiles.ItemClick
        Basler.BESTCOMSPro.ShellLibrary.ShellUtils.OpenConfigFileCompareView()
    End Sub

#Region "Language Menu"
    Private Sub uiToolsSelectLang_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsSelectLang.ItemClick
        ' The same dialog can also be requested through the "forceml" command-line switch.
        ShowMLSelectForm()
    End Sub

#End Region

#Region "Event Log Menu"
    ''' <summary>
    ''' Keeps the saved user setting and the root logger's binary-file level in step; unchecking
    ''' lowers the level to Info instead of turning logging off. MainShell_Shown reapplies the saved
    ''' setting at start.
    ''' </summary>
    Private Sub uiEnableVerboseLogging_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiEnableVerboseLogging.CheckedChanged
        If uiEnableVerboseLogging.Checked Then
            UserSettings.Get.Core.VerboseLoggingEnabled = True
            Logger.Root.BinaryFileTraceLevel = Basler.TracerX.TraceLevel.Verbose
            'log
            log.Info("Verbose logging enabled via Tools Menu.")
        Else
            UserSettings.Get.Core.VerboseLoggingEnabled = False
            Logger.Root.BinaryFileTraceLevel = Basler.TracerX.TraceLevel.Info
            'log
            log.Info("Verbose logging disabled via Tools Menu.")

        End If
    End Sub

    ''' <summary>
    ''' Checking the item opens a new 800 by 600 event log window; unchecking closes it through
    ''' CloseEventViewer.
    ''' </summary>
    Private Sub uiToolsViewEventLog_CheckChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiToolsViewEventLog.CheckedChanged
        If uiToolsViewEventLog.Checked Then
            _eventViewer = New EventLogView
            _eventViewer.Size = New System.Drawing.Size(800, 600)
            ' Closing the window directly also has to clear the menu check, which
            ' EventViewer_Closed does.
            AddHandler _eventViewer.FormClosed, AddressOf EventViewer_Closed
            _eventViewer.Show()
        Else
            CloseEventViewer()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user closes the viewer window. PerformClick unchecks the menu item, whose
    ''' handler then calls CloseEventViewer.
    ''' </summary>
    Private Sub EventViewer_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        uiToolsViewEventLog.PerformClick()
    End Sub

    ''' <summary>
    ''' The handler is removed before Close so the explicit close does not call EventViewer_Closed
    ''' and toggle the menu item a second time. Setting the field to Nothing makes a second call do
    ''' nothing.
    ''' </summary>
    Private Sub CloseEventViewer()
        If _eventViewer IsNot Nothing Then
            RemoveHandler _eventViewer.FormClosed, AddressOf EventViewer_Closed
            _eventViewer.Close()
            _eventViewer.Dispose()
            _eventViewer = Nothing
        End If
    End Sub
#End Region

#End Region

#Region "Help Menu"
    Private Sub uiHelpMenu_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelpTool.ItemClick
        ' Same action as the public LaunchToolHelp member that plugins can call.
        ShellUtils.LaunchToolHelp(Me)
    End Sub

    Private Sub uiHelpAbout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelpAbout.ItemClick
        ' Any failure while building the About text or showing the view is logged and shown with
        ' its stack trace, and the shell keeps running.
        Try
            Using helpView As New AboutView(ShellData.InTestMode)
                ' Company, product and build texts are built on each open, so plugin activation
                ' and version text are current.
                helpView.Initialize(GetCompanyInfo(), GetProductInfo(), GetBuildInfo(), String.Format(MLString.ml_string(119, "About {0}"), "BESTCOMS™Pro"), GetCompanyImage())
                helpView.ShowDialog()
            End Using

        Catch ex As Exception
            log.Error(ex)
            CustomMessageBoxController.ShowMessage(Me, ex.Message, ex.StackTrace, MLString.ml_string(120, "Error Initializing Help/About View"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End Try
    End Sub
#End Region

    Private Sub uiRemoveActivation_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiRemoveActivation.ItemClick
        ' Removing the activation keys can change the security level, so the caption is rebuilt
        ' afterwards.
        RemoveActivationKeys(Me)
        uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
    End Sub

    Private Sub uiRequestActivation_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiRequestActivation.ItemClick
        ' A new activation key can change the security level, so the caption is rebuilt
        ' afterwards.
        RequestActivationKey(Me)
        uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
    End Sub

    Private Sub uiHelpCheckUpdates_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelpCheckUpdates.ItemClick
        SUUpdater.SharedUpdater().CheckForUpdates()
    End Sub

    Private Sub uiHelpCheckUpdateSettings_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHelpCheckUpdateSettings.ItemClick
        SUUpdater.SharedUpdater().UpdateUserSettings()
    End Sub

    Private Sub uiInternalUpdateAvailable_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiInternalUpdateAvailable.ItemClick
        ' Visible only after InternalUpdateFound ran; clicking it runs the normal update check.
        SUUpdater.SharedUpdater().CheckForUpdates()
    End Sub

#End Region

#Region "Helper Functions"
    Private Sub ActivateMainShell()
        Activate()
    End Sub

    ''' <summary>
    ''' Called from MainShell_FormClosing. Each owned resource is released and set to Nothing, so
    ''' running it a second time skips work already done.
    ''' </summary>
    Private Sub CleanUp()
        If _processTimer IsNot Nothing Then
            _processTimer.Stop()
            _processTimer.Dispose()
            _processTimer = Nothing
        End If
        ' Clears the updater callback so a late update notice cannot call into a form that is
        ' closing.
        SUUpdater.SharedUpdater.IntUpdateFoundDelegate = Nothing
        If _pluginsList IsNot Nothing Then
            _pluginsList.Clear()
            _pluginsList = Nothing
        End If
        If _availablePlugins IsNot Nothing Then
            _availablePlugins.Dispose()
            _availablePlugins = Nothing
        End If
        ' Shared utilities are released last, after the plugin collections that may still use
        ' them.
        ShellUtils.Dispose()
    End Sub

    Private Shared Function GetCompanyImage() As System.Drawing.Image
        Return ResourceUtilities.GetEmbeddedImage("BElogoVERTICAL_RGBblue_100x75.gif")
    End Function

    ''' <summary>
    ''' Fixed contact details for the About view.
    ''' </summary>
    Private Shared Function GetCompanyInfo() As AboutView.CompanyInformation
        Dim companyWebsiteInfo As New AboutView.CompanyWebsiteInformation
        companyWebsiteInfo.DisplayDescription = "www.company.example"
        companyWebsiteInfo.Url = "http://www.company.example"

        Dim companyInfo As New AboutView.CompanyInformation
        companyInfo.Name = "Basler Electric"
        companyInfo.Address = "100 Example Road" & vbCrLf & "Springfield, ST  00000  USA"
        companyInfo.Phone = "555-0100"
        companyInfo.Fax = "555-0101"
        companyInfo.WebsiteInfo = companyWebsiteInfo

        Return companyInfo
    End Function

    Private Shared Function GetProductInfo() As AboutView.ProductInformation
        Dim productInfo As New AboutView.ProductInformation
        productInfo.Name = "BESTCOMS™Pro"
        productInfo.Description = ShellData.DESCRIPTION
        productInfo.CopyrightYears = "2010-2022"
        productInfo.CatalogNumber = "BESTCOMS™Pro"

        Return productInfo
    End Function

    ''' <summary>
    ''' Builds four texts for the About view: basic and detailed build information, each with short
    ''' and full version strings, so the view can switch between them without rebuilding.
    ''' </summary>
    Private Function GetBuildInfo() As AboutView.BuildInformation
        Dim buildInfo As New AboutView.BuildInformation
        buildInfo.AllowDetailedInfo = True
        buildInfo.HideFullVersions = True
        buildInfo.BasicInfo = GetBasicBuildInfo()
        buildInfo.BasicInfoFullVersions = GetBasicBuildInfo(True)
        buildInfo.DetailedInfo = GetDetailedBuildInfo()
        buildInfo.DetailedInfoFullVersions = GetDetailedBuildInfo(True)

        Return buildInfo
    End Function
    ''' <summary>
    ''' Starts with the shell's version line, then lists each plugin whose assembly file exists. If
    ''' an error occurs, the message is shown and the text built so far is returned.
    ''' </summary>
    Private Function GetBasicBuildInfo(Optional ByVal showFullVersion As Boolean = False) As String
        Dim sb As New StringBuilder
        Try
            Dim buildVersion As String = VersionUtils.FormatVerForBasler(ShellUtils.ShellData.BESTCOMSProVersion, showFullVersion)
            sb.Append(String.Format(MLString.ml_string(87, "{0} Version {1}"), "BESTCOMS™Pro", buildVersion) & vbCrLf)
            sb.Append(vbCrLf)

            'Show DeviceList available
            sb.Append(String.Format(_aboutSectionHeader, MLString.ml_string(88, "Available Device Plug-ins")) & vbCrLf)
            For Each pluginItem As PluginCollection.PluginItem In _availablePlugins.PluginItems
                ' A plugin listed in the collection whose assembly file is missing is left out of
                ' the list instead of causing a version lookup error.
                If File.Exists(pluginItem.AssemblyPath) Then
                    ' The version comes from the assembly file's version resource, formatted short
                    ' or full depending on showFullVersion.
                    Dim assemblyversion As String = VersionUtils.FormatProdVerForBasler(FileVersionInfo.GetVersionInfo(pluginItem.AssemblyPath), showFullVersion)
                    Dim extra As String = MLString.ml_string(89, "(Activated)")
                    If Not pluginItem.PluginActive Then
                        extra = MLString.ml_string(90, "(Not Activated)")
                    End If
                    sb.Append(String.Format(MLString.ml_string(91, "{0} Version {1}"), pluginItem.DeviceName, assemblyversion) & vbCrLf)
                End If
            Next
        Catch ex As Exception
            CustomMessageBoxController.ShowMessage(Me, ex.Message, ex.StackTrace, MLString.ml_string(92, "Error Getting Build Info"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End Try

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Scans the application folder for .exe and .dll files and splits them by the CompanyName in
    ''' each file's version resource. The company's own files are always listed; the others only in
    ''' info mode.
    ''' </summary>
    Private Function GetDetailedBuildInfo(Optional ByVal showFullVersion As Boolean = False) As String
        Dim sb As New StringBuilder
        Try
            ' Get all the file names
            Dim allBaslerApps As New ArrayList
            Dim allBaslerAssemblies As New ArrayList
            Dim all3rdPartyAssemblies As New ArrayList
            Dim appPath As String = Path.GetDirectoryName(Application.ExecutablePath)

            allBaslerApps.AddRange(Directory.GetFiles(appPath, "*.exe"))
            allBaslerApps.AddRange(Directory.GetFiles(appPath, "*.dll"))

            ' Segregate assemblies by company name
            For Each fileName As String In allBaslerApps
                ' A file whose CompanyName differs in any way, including a missing version
                ' resource, goes to the third-party list.
                If FileVersionInfo.GetVersionInfo(fileName).CompanyName = "Basler Electric" Then
                    allBaslerAssemblies.Add(fileName)
                Else
                    all3rdPartyAssemblies.Add(fileName)
                End If
            Next

            ' This routine will show verison information of all DLLs
            sb.Append(String.Format(_aboutSectionHeader, String.Format(MLString.ml_string(93, "{0} Components"), "Basler Electric")) & vbCrLf)
            sb.Append(vbCrLf)
            For Each assmblyFile As String In allBaslerAssemblies
                VersionUtils.AppendProdVersionToInfo(assmblyFile, showFullVersion, sb)
            Next

            If ShellData.InInfoMode Then
                sb.Append(String.Format(_aboutSectionHeader, MLString.ml_string(94, "3rd-Party Components")) & vbCrLf)
                sb.Append(vbCrLf)
                For Each assmblyFile As String In all3rdPartyAssemblies
                    VersionUtils.AppendProdVersionToInfo(assmblyFile, showFullVersion, sb)
                Next
            End If

        Catch ex As Exception
            CustomMessageBoxController.ShowMessage(Me, ex.Message, ex.StackTrace, MLString.ml_string(95, "Error Getting Detailed Build Info"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End Try

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Passed between LaunchPlugin and DoConnectBackground through the wait dialog's Object
    ''' argument. The connection goes in; success and plugin come back out.
    ''' </summary>
    Private Class ConnectionArgs
        Public connection As IConnection
        Public success As Boolean
        Public plugin As IDevicePlugin
    End Class

    ''' <summary>
    ''' Starts a plugin for the given parameters. A Connect command opens a live connection and
    ''' matches a plugin against it; any other command, such as a file open, matches plugins against
    ''' the parameters themselves, with the default plugin as the last resort. canContinue decides
    ''' whether the closing "no plugin" notice is shown.
    ''' </summary>
    Private Function LaunchPlugin(ByVal connectionParms As IConnectionParms) As Boolean
        'new and verify
        Dim canContinue As Boolean = False
        Dim success As Boolean = False

        Try
            Dim plugin As IDevicePlugin
            If connectionParms.ConnectionCommand = ConnectionCommand.Connect Then
                'unfortunately, establishing a connection does not recognize active controllers so treat them as new connections
                Dim args As New ConnectionArgs
                ' The connection is made here on the shell, but the actual Connect call and plugin
                ' matching run in DoConnectBackground under the wait dialog.
                args.connection = New ModbusConnection(connectionParms)
                args.connection.Owner = Me

                'get connection
                Using waitDialog As New WaitView

                    'initialize the waitview dialog
                    Dim caption As String = MLString.ml_string(184, "Connecting...")
                    Dim message As String = String.Format(MLString.ml_string(185, "Connecting to {0}..."), connectionParms.ToString)
                    ' DoConnectBackground receives args, fills in success and plugin, and closes
                    ' the dialog when it is done.
                    waitDialog.InitializeStatus(caption, message, "*EMPTY*", False, 100, 1, True, AddressOf DoConnectBackground, args)
                    waitDialog.UseWaitCursor = True
                    ' Reading Handle makes the dialog's window handle exist before ShowDialog; the
                    ' value itself is not used further.
                    Dim viewHandle As IntPtr = waitDialog.Handle

                    'show the waitview modally and wait for completion
                    waitDialog.ShowDialog(Me)

                End Using

                'if successful use it
                If args.success AndAlso args.plugin IsNot Nothing Then
                    ' DoConnectBackground made the wait dialog the owner, and that dialog is
                    ' disposed by now, so ownership returns to the shell.
                    args.connection.Owner = Me

                    ' Set on both outcomes of a finished connection attempt, since each shows its
                    ' own message and the "no plugin" notice would be redundant.
                    canContinue = True

                    ' The plugin is registered before Initialize, so ActivePlugins can find it
                    ' during initialization; if Initialize sets Aborted, the entry is removed
                    ' again.
                    Dim identifier As String = ActivePlugins.GenerateUniqueIdentifier()
                    ActivePlugins.Add(identifier, args.plugin)

                    args.plugin.DisplayBetaString = ShellData.DisplayBetaString
                    args.plugin.InEditMode = ShellData.InEditMode
                    args.plugin.InTestMode = ShellData.InTestMode
                    args.plugin.InDeveloperMode = ShellData.InDeveloperMode
                    args.plugin.InEmulationMode = ShellData.InEmulationMode
                    ' Plugins get the debug menu state as it is shown right now, not the security
                    ' level itself.
                    args.plugin.DebugMenuEnabled = uiDebugMenu.Visibility = BarItemVisibility.Always
                    args.plugin.Initialize(Me, identifier, args.connection)

                    If args.plugin.Aborted Then
                        ActivePlugins.Remove(identifier)
                    Else
                        ' If the plugin does not ask to wait for initialization, its child form is
                        ' shown now. Cascading is done only when another MDI child was already
                        ' active, so a single window keeps its layout.
                        If Not args.plugin.WaitForInitializationComplete Then
                            Dim cascadeViews As Boolean = False
                            If ActiveMdiChild IsNot Nothing Then
                                cascadeViews = True
                            End If
                            args.plugin.ShowChildForm(Me)
                            If cascadeViews Then CascadeMyWindows()
                        End If
                    End If
                Else
                    canContinue = True

                    'display an error message
                    Dim message As String = String.Format(MLString.ml_string(116, "Unable to establish communication. Please check the following:{0}{1}physical connections{0}{1}COM port number{0}{1}baud rate{0}{1}controller address for multi-point connection{0}{1}default controller address for point-point connection{0}{1}proper security authorization."), ControlChars.NewLine, "  -- ")
                    ' Reached on a connection failure, when no plugin matched, or when the matched
                    ' plugin was cleared for lack of a translation.
                    CustomMessageBoxController.ShowMessage(Me, message, "", MLString.ml_string(118, "Connection Error"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
                End If
            Else
                'find a match
                For Each pluginDetails As PluginCollection.PluginItem In _availablePlugins.PluginItems
                    plugin = ShellPlugins.CreateInstance(pluginDetails, PluginType.DevicePlugin)
                    If plugin.IsSelectedPlugin(ShellUtils.ccToolWrapper, connectionParms) Then
                        canContinue = True

                        'check to see if the plugin is available for the locale
                        Dim details As PluginCollection.LanguageDetails = pluginDetails.GetLanguageDetails(System.Threading.Thread.CurrentThread.CurrentUICulture.Name)
                        ' A matching plugin without a supported and installed translation for the
                        ' current UI culture is not started. canContinue is already True, so only
                        ' the translation notice appears, not the "no plugin" message.
                        If Not details.IsSupported Or Not details.IsInstalled Then
                            ShowNoTranslationMessage(plugin.Name, pluginDetails.SupportedLanguages)
                            Exit For
                        End If

                        Dim identifier As String = ActivePlugins.GenerateUniqueIdentifier()
                        ActivePlugins.Add(identifier, plugin)
                        plugin.DisplayBetaString = ShellData.DisplayBetaString
                        plugin.InEditMode = ShellData.InEditMode
                        plugin.InTestMode = ShellData.InTestMode
                        plugin.InDeveloperMode = ShellData.InDeveloperMode
                        plugin.InEmulationMode = ShellData.InEmulationMode
                        plugin.DebugMenuEnabled = uiDebugMenu.Visibility = BarItemVisibility.Always
                        plugin.Initialize(Me, identifier, connectionParms)

                        If plugin.Aborted Then
                            ActivePlugins.Remove(identifier)
                        Else
                            If Not plugin.WaitForInitializationComplete Then
                                Dim cascadeViews As Boolean = False
                                If ActiveMdiChild IsNot Nothing Then
                                    cascadeViews = True
                                End If
                                plugin.ShowChildForm(Me)
                                If cascadeViews Then CascadeMyWindows()
                            End If
                        End If
                        Exit For
                    End If
                Next

                ' Only when no plugin in the collection claimed the parameters; if there is also
                ' no default plugin, canContinue stays False.
                If Not canContinue Then
                    'check the default plugin
                    Dim detail As PluginCollection.PluginItem = _availablePlugins.GetDefaultPlugin
                    If detail IsNot Nothing Then
                        log.Info("Using default plugin")
                        canContinue = True

                        plugin = ShellPlugins.CreateInstance(detail, PluginType.DevicePlugin)
                        Dim identifier As String = ActivePlugins.GenerateUniqueIdentifier()
                        ActivePlugins.Add(identifier, plugin)

                        plugin.DisplayBetaString = ShellData.DisplayBetaString
                        plugin.InEditMode = ShellData.InEditMode
                        plugin.InTestMode = ShellData.InTestMode
                        plugin.InDeveloperMode = ShellData.InDeveloperMode
                        plugin.InEmulationMode = ShellData.InEmulationMode
                        plugin.DebugMenuEnabled = uiDebugMenu.Visibility = BarItemVisibility.Always
                        plugin.Initialize(Me, identifier, connectionParms)

                        If plugin.Aborted Then
                            ActivePlugins.Remove(identifier)
                        Else
                            If Not plugin.WaitForInitializationComplete Then
                                Dim cascadeViews As Boolean = False
                                If ActiveMdiChild IsNot Nothing Then
                                    cascadeViews = True
                                End If
                                plugin.ShowChildForm(Me)
                                If cascadeViews Then CascadeMyWindows()
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' An exception is logged and reported as a launch error; canContinue keeps whatever
            ' value it had reached, so the "no plugin" notice may follow.
            log.ErrorFormat("LaunchPlugin Exception:{0}{1}Stack Trace:{2}", ex.Message, ControlChars.NewLine, ex.StackTrace)
            CustomMessageBoxController.ShowMessage(Me, MLString.ml_string(82, "Error launching application plugin."), "", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
        End Try

        ' Shown when neither a matching plugin nor a default plugin was found, or when an
        ' exception struck before any of them was chosen.
        If Not canContinue Then
            Dim message As String = MLString.ml_string(193, "No plugin is available for the selected connection")
            CustomMessageBoxController.ShowMessage(Me, message, "", MLString.ml_string(175, "Plugin not available"), MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
        End If

        Return success
    End Function

    ''' <summary>
    ''' Runs under the wait dialog. It connects, then tries each plugin's IsSelectedPlugin against
    ''' the live connection, falling back to the default plugin only if none matched. It reports
    ''' through the ConnectionArgs fields and always closes the dialog in Finally.
    ''' </summary>
    Private Sub DoConnectBackground(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal statusView As IStatusView, ByVal args As Object)
        Using log.VerboseCall()
            Try
                Dim connectArgs As ConnectionArgs = TryCast(args, ConnectionArgs)
                ' Anything other than a ConnectionArgs with a connection skips straight to
                ' Finally, leaving success False.
                If connectArgs IsNot Nothing AndAlso connectArgs.connection IsNot Nothing Then
                    log.InfoFormat("Connecting to {0}, address {1} ...", connectArgs.connection.ConnectionParms.ToString, connectArgs.connection.ConnectionParms.ModBusAddress)
                    ' Making the wait dialog the connection's owner ties any windows the
                    ' connection opens to the dialog; LaunchPlugin sets the shell back as owner
                    ' afterwards.
                    connectArgs.connection.Owner = CType(statusView, Form)
                    If connectArgs.connection.Connect() Then
                        'find a match
                        For Each pluginDetails As PluginCollection.PluginItem In _availablePlugins.PluginItems
                            connectArgs.plugin = ShellPlugins.CreateInstance(pluginDetails, PluginType.DevicePlugin)
                            log.VerboseFormat("Checking {0}", connectArgs.plugin.Name)
                            ' Each plugin instance that does not claim the connection is set back
                            ' to Nothing, so no rejected instance is left in args.
                            If connectArgs.plugin.IsSelectedPlugin(connectArgs.connection) Then
                                connectArgs.success = True

                                'check to see if the plugin is available for the locale
                                Dim details As PluginCollection.LanguageDetails = pluginDetails.GetLanguageDetails(System.Threading.Thread.CurrentThread.CurrentUICulture.Name)
                                ' success stays True while plugin becomes Nothing, so LaunchPlugin
                                ' shows its communication error after the translation notice.
                                If Not details.IsSupported Or Not details.IsInstalled Then
                                    ShowNoTranslationMessage(connectArgs.plugin.Name, pluginDetails.SupportedLanguages)
                                    connectArgs.plugin = Nothing
                                End If
                                Exit For
                            End If
                            connectArgs.plugin = Nothing
                        Next

                        ' Reached when the connection failed is excluded: this runs only after a
                        ' successful Connect in which no plugin claimed the device.
                        If Not connectArgs.success Then
                            'check the default plugin
                            Dim detail As PluginCollection.PluginItem = _availablePlugins.GetDefaultPlugin
                            If detail IsNot Nothing Then
                                log.Info("Using default plugin")
                                connectArgs.plugin = ShellPlugins.CreateInstance(detail, PluginType.DevicePlugin)
                                connectArgs.success = True
                            End If
                        End If
                    End If
                End If
            Finally
                ' When running off the UI thread, reading the dialog's Handle is marshalled to the
                ' shell's thread before it is logged.
                If Me.InvokeRequired Then
                    Me.Invoke(New VoidAction(Sub()
                                                 Dim windowHandle As IntPtr = CType(statusView, Form).Handle
                                                 log.Verbose("Window handle: {0}", windowHandle)
                                             End Sub))
                End If
                log.Verbose("closing the WaitView")
                ' Always called, even after an exception, so the modal dialog in LaunchPlugin
                ' returns.
                closeFormDelegate.Invoke()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A file open goes through LaunchPlugin's non-Connect path: plugins are asked whether they
    ''' claim the file, then the default plugin is used.
    ''' </summary>
    Private Sub LaunchConfigFile(ByVal fileName As String)
        Dim parms As New ConnectionParameters
        parms.ConnectionMethod = ConnectionMethod.File
        parms.ConnectionCommand = ConnectionCommand.Open
        parms.FileName = fileName

        LaunchPlugin(parms)
    End Sub

    ''' <summary>
    ''' Sends a command only to the plugin ActivePlugins reports as active, and only when an MDI
    ''' child is active. Refresh repaints the shell before the plugin handles the command.
    ''' </summary>
    Private Sub SendPluginMessage(ByVal message As ShellCommands.Command)

        If ActiveMdiChild IsNot Nothing Then

            Dim activePlugin As IDevicePlugin = ActivePlugins.GetActivePlugin
            If activePlugin IsNot Nothing Then
                Refresh()
                activePlugin.ShellCommand(message)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike SendPluginMessage, every registered plugin gets the command, whether or not it has
    ''' the active window.
    ''' </summary>
    Private Sub SendPluginMessageAllPlugins(ByVal message As ShellCommands.Command)
        ' send message to all active plugins
        Using (log.VerboseCall())
            For Each pluginItem As IDevicePlugin In ActivePlugins.Items
                pluginItem.ShellCommand(message)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Shared, so it can run from ProcessCommandLine, MainShell_Load or the menu without instance
    ''' state.
    ''' </summary>
    Private Shared Sub ShowMLSelectForm()
        Using dlg As SelectLanguage = New SelectLanguage()
            dlg.LoadSettingsAndShow(True)
        End Using
    End Sub

    ''' <summary>
    ''' Modal notice listing the languages the requested plugin supports; called from both
    ''' plugin-matching paths when the current UI culture is not available.
    ''' </summary>
    Private Sub ShowNoTranslationMessage(ByVal requestedPlugin As String, ByVal supportedLangauges As List(Of PluginCollection.SupportedLanguageItem))
        Using frm As NoTranslationsView = New NoTranslationsView(requestedPlugin, supportedLangauges)
            frm.ShowDialog()
        End Using
    End Sub

#End Region

#Region "Active Plugin"

    ''' <summary>
    ''' When a child form's bar manager merges, its "Tools" bar and main menu are merged into the
    ''' shell's and hidden on the child, so the commands appear once. Without a "Tools" bar nothing
    ''' merges, but dropping on the top dock is enabled either way.
    ''' </summary>
    Private Sub BarManager_Merge(ByVal sender As Object, ByVal e As BarManagerMergeEventArgs) Handles BarManager.Merge

        If e.ChildManager IsNot Nothing Then
            Dim toolsBar As Bar = e.ChildManager.Bars("Tools")
            If toolsBar IsNot Nothing Then
                Dim menu As Bar = e.ChildManager.MainMenu
                uiMainToolbar.Merge(toolsBar)
                uiMainMenu.Merge(menu)
                toolsBar.Visible = False
                menu.Visible = False
            End If
            ' Enables the drag handlers on the top dock that lead to ShowDebugMenu.
            barDockControlTop.AllowDrop = True
        End If

    End Sub

    ''' <summary>
    ''' Reverses BarManager_Merge: the shell bars lose the child's items and the child's own bars
    ''' become visible again.
    ''' </summary>
    Private Sub BarManager_UnMerge(ByVal sender As Object, ByVal e As BarManagerMergeEventArgs) Handles BarManager.UnMerge

        If e.ChildManager IsNot Nothing Then
            Dim toolsBar As Bar = e.ChildManager.Bars("Tools")
            If toolsBar IsNot Nothing Then
                Dim menu As Bar = e.ChildManager.MainMenu
                uiMainToolbar.UnMerge()
                uiMainMenu.UnMerge()
                toolsBar.Visible = True
                menu.Visible = True
            End If
        End If

    End Sub

#End Region

#Region "MDI Events"
    ''' <summary>
    ''' Called by a plugin whose child form is closing. The plugin is removed from ActivePlugins and
    ''' the status captions return to the shell's own level text.
    ''' </summary>
    Public Sub ChildFormClosing(ByVal childIdentifier As String, ByVal e As System.ComponentModel.CancelEventArgs) Implements IMainShellHost.ChildFormClosing
        log.Verbose("MainShell::ChildFormClosing")

        ActivePlugins.Remove(childIdentifier)

        RefreshAlarms()

        'clear fields
        uiConnectionStatus.Caption = String.Empty
        uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
    End Sub

    ''' <summary>
    ''' Makes the plugin owning the activated window the active one, so SendPluginMessage reaches
    ''' it, and shows that plugin's title and device state in the status bar.
    ''' </summary>
    Public Sub ChildFormActivated(ByVal childIdentifier As String, ByVal connectionState As Boolean) Implements IMainShellHost.ChildFormActivated
        ActivePlugins.ActivePluginIdentifier = childIdentifier
        uiControllerType.Caption = DirectCast(ActivePlugins(childIdentifier), IBaseDevicePlugin).ControllerTitle
        uiConnectionStatus.Caption = DirectCast(ActivePlugins(childIdentifier), IBaseDevicePlugin).DeviceState.ToString
    End Sub

    ''' <summary>
    ''' Plugins call this after saving or opening files so their paths appear in the recent-file
    ''' list.
    ''' </summary>
    Public Sub UpdateMRUList(ByVal fileName As String) Implements IMainShellHost.UpdateMRUList
        ' refresh recent file list
        _mruMenu.AddFile(fileName, True)
    End Sub

    ''' <summary>
    ''' Called by a plugin when its initialization finishes. With several plugins the windows are
    ''' cascaded; a lone child is cascaded and then maximized. Layout is suspended so the
    ''' rearrangement is applied in one pass.
    ''' </summary>
    Public Sub PluginInitializationComplete(ByVal pluginIdentifier As String) Implements IMainShellHost.PluginInitializationComplete
        Me.SuspendLayout()

        If ActivePlugins.Count > 1 Then
            CascadeMyWindows()
        ElseIf ActiveMdiChild IsNot Nothing Then
            CascadeMyWindows()
            ActiveMdiChild.WindowState = FormWindowState.Maximized
        End If

        Me.ResumeLayout()

        'update the Alarm Indicators but don't update the banner area
        RefreshAlarms()
    End Sub

    ''' <summary>
    ''' The old plugin is removed before the new launch so the replacement gets its own identifier
    ''' and the alarm banners no longer count the old one.
    ''' </summary>
    Public Sub Reconnect(ByVal childIdentifier As String, ByVal parms As IConnectionParms) Implements IMainShellHost.Reconnect
        'remove the previous connection
        ActivePlugins.Remove(childIdentifier)

        'refresh the banners
        RefreshAlarms()

        'attempt to launch the new view
        LaunchPlugin(parms)
    End Sub

    Public Sub BridgeConnect(parms As IConnectionParms) Implements IMainShellHost.BridgeConnect

        ' Goes through the same plugin selection as a Connect click; the parameters'
        ' ConnectionCommand decides which path is taken.
        LaunchPlugin(parms)

    End Sub

    ''' <summary>
    ''' An empty identifier means the shell's own level changed, so the caption shows the level;
    ''' otherwise the caption shows that plugin's title, but only if the plugin is still registered.
    ''' The debug items are reevaluated in both cases.
    ''' </summary>
    Public Sub SecurityLevelChanged(ByVal uniqueIdentifier As String, ByVal newSecurityLevel As Integer) Implements IMainShellHost.SecurityLevelChanged
        If String.IsNullOrEmpty(uniqueIdentifier) Then
            uiControllerType.Caption = String.Format(MLString.ml_string(115, "(Level: {0})"), SecurityLevel)
        ElseIf ActivePlugins(uniqueIdentifier) IsNot Nothing Then
            uiControllerType.Caption = DirectCast(ActivePlugins(uniqueIdentifier), IBaseDevicePlugin).ControllerTitle
        End If

        UpdateDebugMenu()
    End Sub

    Public Sub StateChanged(uniqueIdentifier As String, newState As ControllerState) Implements IMainShellHost.StateChanged
        ' State changes from plugins that are no longer registered, or with no state, are ignored.
        If ActivePlugins(uniqueIdentifier) IsNot Nothing AndAlso newState IsNot Nothing Then
            uiConnectionStatus.Caption = newState.ToString
        End If
    End Sub
#End Region

    ''' <summary>Show tool help</summary>
    Public Sub LaunchToolHelp() Implements IMainShellHost.LaunchToolHelp
        ' Plugins call this host member; it shows the same help as the Help menu item.
        Basler.BESTCOMSPro.ShellLibrary.ShellUtils.LaunchToolHelp(Me)
    End Sub

    ''' <summary>
    ''' display the debug menu
    ''' </summary>
    ''' <remarks>
    ''' Called when shift-control-left in drop area.
    ''' </remarks>
    Public Sub ShowDebugMenu() Implements IMainShellHost.ShowDebugMenu
        ' Shows the menu regardless of security level and tells every registered plugin so each
        ' can show its own debug items.
        Using log.VerboseCall()
            uiDebugMenu.Visibility = BarItemVisibility.Always
            SendPluginMessageAllPlugins(ShellCommands.Command.DebugMenu)
        End Using
    End Sub

#Region "Debug Menu"

    ''' <summary>
    ''' Called when first showing the form. 
    ''' This method initializes the debug menu and sets the status of the debug items.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDebugMenu()
        ' Called once from MainShell_Shown. The check items are synchronized from the current
        ' EventUtils flags before the visibility of the debug items is decided.
        Using log.VerboseCall()
            ' Initialize debug menu items
            ' Log LogComm
            uiDebugBridgeCommunications.Checked = EventUtils.DebugBridgeCommunications
            ' LogComm
            uiDebugCommunications.Checked = EventUtils.DebugCommunications
            ' display the debug menu items if necessary
            UpdateDebugMenu()
        End Using
    End Sub

    ''' <summary>
    ''' Display debug menu item if necessary
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDebugMenu()
        ' Shows the alarm database viewer item only when ShowAlarmDatabaseViewMenuItem allows it;
        ' run at start and after each security-level change.
        Using log.VerboseCall()
            'db viewer
            If ShowAlarmDatabaseViewMenuItem() Then
                uiAlarmsDatabaseViewer.Visibility = BarItemVisibility.Always
            Else
                uiAlarmsDatabaseViewer.Visibility = BarItemVisibility.Never
            End If
        End Using
    End Sub

    Private Sub uiAlarmsDatabaseViewer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiAlarmsDatabaseViewer.ItemClick
        ShowAlarmsDatabaseView()
    End Sub

#Region "Event Log"
    ''' <summary>
    ''' The check state is written straight through to the shared flag, so it takes effect for every
    ''' plugin at once.
    ''' </summary>
    Private Sub uiDebugBridgeCommunications_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDebugBridgeCommunications.CheckedChanged
        ' LogBridgeComm
        EventUtils.DebugBridgeCommunications = uiDebugBridgeCommunications.Checked
    End Sub

    Private Sub uiDebugCommunications_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiDebugCommunications.CheckedChanged
        EventUtils.DebugCommunications = uiDebugCommunications.Checked
    End Sub
#End Region

#End Region

#Region "Method for tracking the objects that are taking up memory"
    ''' <summary>
    ''' Interval is 120000 ms, so each tick comes two minutes after the last. CleanUp stops and
    ''' disposes this timer when the shell closes.
    ''' </summary>
    Private WithEvents _processTimer As System.Windows.Forms.Timer = New System.Windows.Forms.Timer With {.Interval = 120000}

    ''' <summary>
    ''' Logs the process's private bytes, current working set and peak working set with thousands
    ''' separators; under an English culture 123456789 prints as "123,456,789".
    ''' </summary>
    Private Sub _processTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _processTimer.Tick
        Using log.InfoCall()
            Dim proc As Process = Process.GetCurrentProcess()
            Dim sb As New StringBuilder
            sb.AppendFormat("Private Bytes: current = {0}.", proc.PrivateMemorySize64.ToString("N0"))
            sb.AppendLine()
            sb.AppendFormat("Working Set: current = {0}.   peak = {1} bytes", proc.WorkingSet64.ToString("N0"), proc.PeakWorkingSet64.ToString("N0"))
            log.Info(sb.ToString)
        End Using
    End Sub

#End Region

#Region "Show Alarm Views"

    ''' <summary>
    ''' True only at security level 5 with the alarms assembly loadable. AndAlso keeps the assembly
    ''' from being loaded at other levels, and a load failure is logged and leaves the item hidden.
    ''' </summary>
    Private Function ShowAlarmDatabaseViewMenuItem() As Boolean
        Using log.VerboseCall()
            Dim show As Boolean = False

            'check the condition
            Try
                If SecurityLevel = 5 AndAlso Assembly.Load("Basler.BESTCOMSPro.Alarms") IsNot Nothing Then show = True

            Catch ex As Exception
                log.Error(ex)

            End Try

            Return show
        End Using
    End Function

    ''' <summary>
    ''' Loads the alarms assembly by name and uses reflection to find the view type, create it
    ''' through its parameterless constructor (public or not), and call its ShowDialog(MainMDIView)
    ''' overload with the shell.
    ''' </summary>
    Private Sub ShowAlarmsDatabaseView()
        'load the assembly
        Dim asm As Assembly = Assembly.Load("Basler.BESTCOMSPro.Alarms")

        If asm IsNot Nothing Then
            Dim obj As Object = Nothing

            'find the constructor and then invoke it
            For Each asmType As Type In asm.GetTypes()
                ' Matches on the full type name, so a class with the same name in another
                ' namespace is not used.
                If asmType.FullName.Equals(String.Format("{0}.{1}", "Basler.BESTCOMSPro.Alarms", "AlarmsDatabaseView")) Then
                    Dim info As ConstructorInfo = asmType.GetConstructor(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing)
                    If info IsNot Nothing Then
                        'create an instance of the view
                        Try
                            obj = info.Invoke(Nothing)

                            'invoke a show dialog
                            Dim method As MethodInfo = asmType.GetMethod("ShowDialog", New Type() {GetType(MainMDIView)})
                            If method IsNot Nothing Then
                                method.Invoke(obj, New Object() {Me})
                            End If

                        Catch ex As Exception
                            log.Error(ex)
                        Finally
                            ' Disposed in Finally, so the view is released even when ShowDialog
                            ' throws.
                            If TypeOf obj Is IDisposable Then DirectCast(obj, IDisposable).Dispose()
                        End Try
                    End If

                    ' Stops after the first matching type, whether or not it could be created.
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens the device library view by reflection, the same way as ShowAlarmsDatabaseView, but
    ''' with the ShowDialog(IWin32Window) overload. Errors while creating or showing it are logged.
    ''' </summary>
    Private Sub uiDeviceLibrary_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiDeviceLibrary.ItemClick
        Using log.VerboseCall()
            'load the assembly
            Dim asm As Assembly = Assembly.Load("Basler.BESTCOMSPro.DeviceLibrary")

            If asm IsNot Nothing Then
                Dim obj As Object = Nothing

                'find the constructor and then invoke it
                For Each asmType As Type In asm.GetTypes()
                    If asmType.FullName.Equals(String.Format("{0}.{1}", "Basler.BESTCOMSPro.DeviceLibrary", "MainView")) Then
                        Dim info As ConstructorInfo = asmType.GetConstructor(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing)
                        If info IsNot Nothing Then
                            'create an instance of the view
                            Try
                                obj = info.Invoke(Nothing)

                                'invoke a show dialog
                                Dim method As MethodInfo = asmType.GetMethod("ShowDialog", New Type() {GetType(IWin32Window)})
                                If method IsNot Nothing Then
                                    method.Invoke(obj, New Object() {Me})
                                End If

                            Catch ex As Exception
                                log.Error(ex)
                            End Try
                        End If

                        Exit For
                    End If
                Next
            End If
        End Using
    End Sub
#End Region

End Class
