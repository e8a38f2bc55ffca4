Imports System.Collections.ObjectModel
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Microsoft.Win32

' Mono's WinForms is not made for forms on several threads: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start of the shell: its plug-ins found in its folder, its command line, one running copy.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Each case passes a shell version to FindPlugins; the plug-in here reports a ShellCCVersion
    ''' of 1, so shell version 1 is expected to give Match and shell version 2, one above it,
    ''' PluginOlder.
    ''' </summary>
    <Theory>
    <InlineData(1, ShellVersionCheckType.Match)>
    <InlineData(2, ShellVersionCheckType.PluginOlder)>
    Public Sub PluginsAreFoundInTheProgramFolder(shellVersion As Integer, expected As ShellVersionCheckType)
        ' The search runs in the folder of this test assembly, where TestVersionCheck and
        ' TestStartup are built; Assert.Single below needs exactly one plug-in to be found there.
        Dim folder As String = Path.GetDirectoryName(GetType(TestStartup).Assembly.Location)

        Using plugins As PluginCollection = ShellPlugins.FindPlugins(folder, shellVersion)
            Dim plugin As PluginCollection.PluginItem = Assert.Single(plugins.PluginItems)
            Assert.Equal("Test Device", plugin.DeviceName)
            Assert.Equal(GetType(TestStartup).FullName, plugin.DevicePluginClassName)
            Assert.Equal(ConnectionMethod.Ethernet, plugin.ConnList)
            Assert.True(plugin.IsDefaultPlugin)
            Assert.Equal(expected, plugin.ShellVersionCheck)
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineSetsDeveloperModeAndNamesTheFileToOpen()
        ' The "-f" switch and its value arrive as separate items, and the path holds a space, so
        ' the value must be taken as the next item whole.
        Dim args As New ReadOnlyCollection(Of String)({"-developer", "-f", "C:\Configurations\unit 1.bpf"})

        ' ParseCommandLine sets the developer flag in the shared ShellData; a separate
        ' CommandLineParser over the same items reads the file name that "-f" names.
        ShellUtils.ParseCommandLine(args)
        Dim commandLine As New CommandLineParser(args)

        Assert.True(ShellUtils.ShellData.InDeveloperMode)
        Assert.Equal("C:\Configurations\unit 1.bpf", commandLine("f"))
    End Sub

    <Fact>
    Public Sub SecondStartHandsItsCommandLineToTheRunningOne()
        ' A new GUID key and identifier on each run tie the two handlers only to each other, not
        ' to another run or an installed copy.
        Dim key As String = "Software\BESTCOMSPro Tests\" & Guid.NewGuid().ToString()
        Dim id As String = Guid.NewGuid().ToString()
        Dim starts As New List(Of StartUpEventArgs)
        ' The handler sets this event and the test thread waits on it, so the hand-over can arrive
        ' on another thread.
        Dim handedOn As New ManualResetEvent(False)

        Using first As New SingleInstanceHandler With {.RegistryKey = key, .UniqueIdentifier = id},
              second As New SingleInstanceHandler With {.RegistryKey = key, .UniqueIdentifier = id}
            ' The first handler records every start it is told of, its own and any handed on; only
            ' a start with NewInstance False signals the wait.
            AddHandler first.StartUpEvent, Sub(sender, e)
                                               starts.Add(e)
                                               If Not e.NewInstance Then handedOn.Set()
                                           End Sub
            AddHandler second.StartUpEvent, Sub(sender, e) starts.Add(e)

            ' The first handler starts with no arguments and is marked initialized before the
            ' second starts with "-f unit 1.bpf".
            first.Run(New ReadOnlyCollection(Of String)({}))
            first.Initialized = True
            second.Run(New ReadOnlyCollection(Of String)({"-f", "unit 1.bpf"}))

            ' Waits at most 10000 ms, so a hand-over that never comes fails the test instead of
            ' blocking it.
            Assert.True(handedOn.WaitOne(10000))
        End Using
        ' Runs after both handlers are disposed, removing the per-run key tree.
        Registry.CurrentUser.DeleteSubKeyTree(key)

        ' Two starts are expected in order: the first copy's own new start, then the second's, not
        ' new, carrying its arguments unchanged.
        Assert.Equal(2, starts.Count)
        Assert.True(starts(0).NewInstance)
        Assert.False(starts(1).NewInstance)
        Assert.Equal({"-f", "unit 1.bpf"}, starts(1).Args)
    End Sub

    ''' <summary>
    ''' The first start imports the old tool's Ethernet hosts from its registry key: a host whose IP address is
    ''' missing is left out, and the host after it still comes in.
    ''' </summary>
    <Fact>
    Public Sub OldToolsHostAfterAnIncompleteOneIsImported()
        ' The old tool kept a host count and one subkey per host, Host#1 and Host#2, under this
        ' key of the current user.
        Const oldKey As String = "Software\Basler Electric\CCTool"
        ' The GUID description lets the imported row be found and deleted without touching other
        ' hosts.
        Dim name As String = Guid.NewGuid().ToString()
        Using hosts As RegistryKey = Registry.CurrentUser.CreateSubKey(oldKey & "\Hosts"),
              incomplete As RegistryKey = hosts.CreateSubKey("Host#1"),
              host As RegistryKey = hosts.CreateSubKey("Host#2")
            ' NumberHosts is 2 and Host#1 has a name but no IPAddress, so the import has to move
            ' past it to reach Host#2.
            hosts.SetValue("NumberHosts", 2)
            incomplete.SetValue("HostName", "no address")
            host.SetValue("HostName", name)
            host.SetValue("IPAddress", &H100007F)  ' 127.0.0.1 as the old tool stored it
            host.SetValue("NumModbusAddress", 0)
        End Using
        Try
            Using db As New AppDatabase()
                ' ccToolUpgrade is not public, so it is looked up by name in the namespace of
                ' ShellUtils, and its non-public static UpdateEthernetHosts is invoked with the
                ' open database as its only argument.
                Dim upgrade As Type = GetType(ShellUtils).Assembly.GetType(GetType(ShellUtils).Namespace & ".ccToolUpgrade")
                upgrade.GetMethod("UpdateEthernetHosts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {db})
                Using reader = db.ReadData($"SELECT IP_Address FROM EthernetHosts WHERE Description = '{name}'")
                    Assert.True(reader.Read())
                    Assert.Equal("127.0.0.1", reader("IP_Address").ToString().Trim())
                End Using
                ' Deletes the imported row so the database keeps no test host.
                db.ExecuteQuery($"DELETE FROM EthernetHosts WHERE Description = '{name}'")
            End Using
        Finally
            ' The whole old key tree is deleted even when the import or an assertion fails.
            Registry.CurrentUser.DeleteSubKeyTree(oldKey)
        End Try
    End Sub

    <Fact>
    Public Sub EnglishIsAlwaysAvailableOtherLanguagesOnlyWhenInstalled()
        ' The plug-in lists only French, added with False, which the checks below read as
        ' supported but not installed.
        Dim plugin As New PluginCollection.PluginItem()
        plugin.SupportedLanguages.Add(New PluginCollection.SupportedLanguageItem("fr", False))

        ' English, neutral or regional, counts as supported and installed without being listed;
        ' German, not listed, is unsupported.
        For Each english As String In {"en", "en-US", "en-JM"}
            Dim details = plugin.GetLanguageDetails(english)
            Assert.True(details.IsSupported AndAlso details.IsInstalled, english)
        Next
        Assert.False(plugin.GetLanguageDetails("de").IsSupported)
        Assert.True(plugin.GetLanguageDetails("fr").IsSupported)
        Assert.False(plugin.GetLanguageDetails("fr").IsInstalled)
    End Sub

    ''' <summary>
    ''' The user picks French and "Use Default Language" in the language dialog and saves; at the
    ''' next start the dialog is not shown again and the program's threads take the default language.
    ''' </summary>
    <Fact>
    Public Sub DefaultLanguageChosenIsKeptAtTheNextStart()
        ' The dialog lists the cultures whose folders are beside the program.
        Dim folder As String = Path.Combine(Path.GetDirectoryName(GetType(SelectLanguage).Assembly.Location), "fr")
        ' Recorded before the folder is created, so the cleanup deletes only a folder this test
        ' made.
        Dim made As Boolean = Not Directory.Exists(folder)
        Directory.CreateDirectory(folder)
        ' The current UI culture stands for the default language; the next start and the cleanup
        ' go back to it.
        Dim ui As Globalization.CultureInfo = Thread.CurrentThread.CurrentUICulture
        Dim shown As New List(Of SelectLanguage)
        ' The handler answers each SelectLanguage dialog once, choosing French by the native name
        ' the list shows, then "Use Default Language", then OK; every dialog it answers is counted
        ' in shown.
        Dim choose As EventHandler = Sub(sender, e)
                                         Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of SelectLanguage)().FirstOrDefault()
                                         If dialog Is Nothing OrElse shown.Contains(dialog) Then Return
                                         shown.Add(dialog)
                                         Dim list = CType(dialog.Controls.Find("uiCulturesList", True).Single(), System.Windows.Forms.ListBox)
                                         list.SelectedIndex = list.FindStringExact(New Globalization.CultureInfo("fr").NativeName)
                                         CType(dialog.Controls.Find("uiDefault", True).Single(), System.Windows.Forms.RadioButton).Checked = True
                                         CType(dialog.Controls.Find("uiOK", True).Single(), System.Windows.Forms.Button).PerformClick()
                                     End Sub
        AddHandler System.Windows.Forms.Application.Idle, choose
        Try
            Using dialog As New SelectLanguage()
                ' With True the dialog is shown and the idle handler answers it.
                dialog.LoadSettingsAndShow(True)
            End Using
            ' The next start begins in the default language.
            Thread.CurrentThread.CurrentUICulture = ui
            Using dialog As New SelectLanguage()
                dialog.LoadSettingsAndShow(False)
            End Using

            ' One dialog in all shows that the second start, with False, did not ask again, and
            ' the chosen default language became the selected culture.
            Assert.Equal(1, shown.Count)
            Assert.Equal(ui, SelectedLanguage.SelectedCulture)
        Finally
            ' The handler, the thread's UI culture and the shared SelectedCulture are put back so
            ' later tests do not inherit them.
            RemoveHandler System.Windows.Forms.Application.Idle, choose
            Thread.CurrentThread.CurrentUICulture = ui
            SelectedLanguage.SelectedCulture = ui
            If made Then Directory.Delete(folder)
        End Try
    End Sub

End Class
