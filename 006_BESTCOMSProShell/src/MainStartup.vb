' Program entry point. It passes the command line to a single-instance handler, which raises
' StartUp. On the first start, StartUp sets up exception handlers and logging, and may let the
' user pick a language. It then keeps a splash screen up while device plugins are found, builds
' the main window and runs the message loop until that window closes. On later starts, the command
' line is handed to the running window on its own thread instead. The module fields hold the
' handler, the main window and the verbose-logging flag for the whole run, and the cleanup at exit
' reads all three.
Imports DevExpress.LookAndFeel
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports ConfigSettings = Basler.ConfigSettings

Friend Module MainStartup
    Private ReadOnly log As Logger = Logger.GetLogger("MainStartup")
    Private _handler As New SingleInstanceHandler
    Private _bestcomsProVersion As String = String.Empty
    ''' <summary>
    ''' WithEvents lets FormClosed be handled below. Later starts also use this field to reach the
    ''' running window.
    ''' </summary>
    Private WithEvents _mainForm As MainShell
    ''' <summary>
    ''' Set by InitLogging when verbose logging was on at launch, so that the exit cleanup turns it
    ''' off again and it lasts for one session only.
    ''' </summary>
    Private _disableVerboseLogging As Boolean

    <STAThread>
    Public Sub Main(args As String())
        Try
            ' Exceptions that escape startup are only logged here.
            Main(New ReadOnlyCollection(Of String)(args))
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Public Sub Main(args As ReadOnlyCollection(Of String))
        _handler.RegistryKey = "Software\Basler Electric\BestcomsPro Shell"
        _handler.UniqueIdentifier = "fb2e131e-73f4-4644-867d-21130c5e6440"
        ' StartUp gets the arguments through StartUpEvent, so the handler is attached before Run.
        AddHandler _handler.StartUpEvent, AddressOf StartUp
        _handler.Run(args)
    End Sub

    Public Sub StartUp(sender As Object, event_args As StartUpEventArgs)
        Dim plugins As PluginCollection = Nothing
        Try
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException, True)

            If event_args.NewInstance Then

                AddHandler Application.ThreadException, AddressOf OnThreadException
                AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledThreadException
                ' Enabling visual style will draw and paint all controls in a modern way.
                Application.EnableVisualStyles()

                ' Give the splash screen form a chance to paint itself
                Application.DoEvents()

                ' Set the thread name so that we can know from the log which 
                ' thread we are running in
                Thread.CurrentThread.Name = "Main Thread"

                ' Must come before the first log call, because it configures and opens the binary
                ' log file.
                InitLogging()
                log.Info("=================== start ======================")

                ' The language is chosen before any localized text is shown, so the splash screen
                ' and ml_string lookups use the chosen culture.
                If SelectLanguage.IsMultiLanguageEnabled() Then
                    Using frm = New SelectLanguage()
                        frm.LoadSettingsAndShow(False)
                    End Using
                End If
                log.InfoFormat("Selected UI Culture: {0}", Thread.CurrentThread.CurrentUICulture.EnglishName)

                ' Read before the splash screen, because GetSplashScreenInfo formats this value.
                _bestcomsProVersion = GetShellVersion()

                Using splash As New SplashScreen()
                    splash.Initialize(GetSplashScreenInfo())
                    splash.Show()
                    splash.Refresh()
                    ' Plugins are searched for in the executable's folder while the splash screen
                    ' is visible.
                    plugins = ShellPlugins.FindPlugins(Path.GetDirectoryName(Application.ExecutablePath), ShellSystem.Parts)

                    If plugins.Count = 0 Then
                        ' Having no plugins is reported, but startup goes on and the main window
                        ' is built with the empty collection.
                        CustomMessageBoxController.ShowMessage(ml_string(125, "No device plugins found!"), String.Empty, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
                    Else
                        plugins.GetDeviceStatus()
                        plugins.GetSupportedLanguages()
                    End If

                    _mainForm = New MainShell(plugins)
                    ShellUtils.Initialize(_mainForm, event_args.Args)
                    _mainForm.ProcessCommandLine(event_args.Args)

                    MainShell.BESTCOMSProVersion = _bestcomsProVersion
                    splash.Close()
                End Using

                ' Set only once the window exists, right before the message loop. Application.Run
                ' blocks until the main window closes.
                _handler.Initialized = True
                Application.Run(_mainForm)
            Else 'Another instance was started.  Handle the command line arguments.
                ' The collection is wrapped in an Object array so Invoke passes it as the single
                ' argument. Invoke runs ProcessCommandLine on the thread that owns the window.
                Dim args() As Object = {event_args.Args}
                _mainForm.Invoke(New ProcessCommandLineDelegate(AddressOf _mainForm.ProcessCommandLine), args)
            End If
        Catch ex As Exception
            log.Error(ex)
            CustomMessageBoxController.ShowMessage(ex.Message, ex.StackTrace, String.Format(ml_string(126, "Application Exception Occurred in {0} Shell"), "BESTCOMS™Pro"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
            If _handler IsNot Nothing Then
                ' End stops the process at once, so the Finally cleanup does not run on this path.
                _handler.Dispose()
                End
            End If
        Finally
            ' Runs once Application.Run returns, after the main window closes; a forwarded command
            ' line leaves the handler listening for the next start.
            If event_args.NewInstance Then
                ' Stays Nothing if the failure came before plugin discovery.
                If plugins IsNot Nothing Then
                    plugins.Dispose()
                    plugins = Nothing
                End If
                If _handler IsNot Nothing Then
                    _handler.Dispose()
                End If
                ' Restores the saved setting so verbose logging does not carry over to the next
                ' launch.
                If _disableVerboseLogging Then
                    ConfigSettings.UserSettings.Get.Core.VerboseLoggingEnabled = False
                    log.Info("Verbose logging disabled.")
                End If
                log.Info("=================== finish ======================")
            End If
        End Try
    End Sub

    Private Function GetSplashScreenInfo() As SplashScreenInfo
        ' Version is the value stored by StartUp, reformatted for display. vbCrLf puts the two
        ' device names on separate lines.
        Dim info = New SplashScreenInfo With {
            .Version = VersionUtils.FormatVerForBasler(_bestcomsProVersion, False),
            .CompanyName = "Basler Electric",
            .ProductName = "BESTCOMS™Pro",
            .CopyrightYears = "2010-2022",
            .Device = "DECS-2100" & vbCrLf & "ECS-2100"
        }
        Return info
    End Function

    Private Function GetShellVersion() As String
        ' Returned unchanged when the file version cannot be read. The error is also logged and
        ' shown to the user.
        Dim version As String = "0.00.00.00"
        Try
            version = VersionUtils.FormatProdVerForBasler(FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location), True)
        Catch ex As Exception
            log.Error(ex)
            CustomMessageBoxController.ShowMessage(ex.Message, ex.StackTrace, String.Format(ml_string(126, "Application Exception Occurred in {0} Shell"), "BESTCOMS™Pro"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
        End Try
        Return version
    End Function

    Private Sub _mainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles _mainForm.FormClosed
        ' Once the main window is closed, exceptions are no longer routed to these handlers.
        RemoveHandler Application.ThreadException, AddressOf OnThreadException
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledThreadException
    End Sub

    ''' <summary>
    ''' The order matters: load the XML configuration, override the binary file settings, raise the
    ''' level if verbose, open the file, write the header entries, then start circular logging.
    ''' Returns whether the file opened.
    ''' </summary>
    Private Function InitLogging() As Boolean
        ' Do TracerX Xml configuration
        Logger.Xml.Configure(Path.Combine(My.Application.Info.DirectoryPath, "LoggerConfig.xml"))

        ' Modify the default binary log file settings from the values in the XML file. (because reading
        ' the XML file requires a binary logger at the outset and the XML file is not read until after
        ' the binary logger is initialized)
        With Logger.DefaultBinaryFile
            .Name = "BESTCOMSPro_Log"
            .MaxSizeMb = 10
            .CircularStartSizeKb = 2
            .CircularStartDelaySeconds = 0
        End With

        'If VerboseLoggingEnabled then override the binary trace level
        If ConfigSettings.UserSettings.Get.Core.VerboseLoggingEnabled Then
            ' Verbose mode overrides the level from the XML file and records that the setting must
            ' be cleared at exit.
            Logger.Root.BinaryFileTraceLevel = Basler.TracerX.TraceLevel.Verbose
            _disableVerboseLogging = True
        End If

        Dim logFileDidOpen As Boolean = Logger.DefaultBinaryFile.Open()
        ' The header entries are written only when the file opened, and before
        ' StartCircularLogging, so they are written before circular logging begins.
        If logFileDidOpen Then
            LogStandardData()
            log.InfoFormat("VerboseLoggingEnabled: {0}", ConfigSettings.UserSettings.Get.Core.VerboseLoggingEnabled)
            log.InfoFormat("Log level: {0}", Logger.Root.BinaryFileTraceLevel)
            log.InfoFormat("Start BESTCOMSPro version {0}", GetShellVersion())

            Logger.DefaultBinaryFile.StartCircularLogging()
        End If
        Return logFileDidOpen
    End Function

    Private Sub LogStandardData()
        Dim StandardData As Logger = Logger.StandardData
        Using StandardData.InfoCall
            Dim Key As Microsoft.Win32.RegistryKey
            With Thread.CurrentThread
                StandardData.Info("Thread.CurrentThread.CurrentCulture = ", .CurrentCulture)
                StandardData.Info("Thread.CurrentThread.CurrentUICulture = ", .CurrentUICulture)

                ' Log the decimal separator
                Dim DecimalSeparator As String = .CurrentUICulture.NumberFormat.NumberDecimalSeparator
                ' Period and comma are also spelled out in words, since a lone punctuation mark is
                ' easy to misread in a log.
                If DecimalSeparator = "." Then
                    StandardData.Info("NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = Period (", DecimalSeparator, ")")
                ElseIf DecimalSeparator = "," Then
                    StandardData.Info("NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = Comma (", DecimalSeparator, ")")
                Else
                    StandardData.Info("NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = ", DecimalSeparator)
                End If

                'Log the CPU speed
                Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0", False)
                ' Opened read-only for the first processor. The speed line is skipped when the key
                ' is absent.
                If (Not IsNothing(Key)) Then
                    StandardData.InfoFormat("Processor Speed: {0} mHz", Key.GetValue("~Mhz").ToString)
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' This method is invoked whenever an unhandled .net thread exception 
    ''' occurs.
    ''' </summary>
    Public Sub OnThreadException(sender As Object, t As System.Threading.ThreadExceptionEventArgs)
        Using log.ErrorCall
            ' Only logs the message and stack trace. Unlike UnhandledThreadException, it shows
            ' nothing to the user.
            log.ErrorFormat("Application Thread Exception:{0}{1}Stack Trace:{2}", t.Exception.Message, vbCrLf, t.Exception.StackTrace)
            If t.Exception.StackTrace.Contains("System.IO.Ports") Then
                ' Intentionally ignoring SerialException from System.IO.Ports as per instruction from
                'the developer of System.IO.Ports which ships with .Net framework
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This method is invoked whenever an unhandled exception 
    ''' occurs in the application domain.
    ''' </summary>
    Public Sub UnhandledThreadException(sender As Object, u As UnhandledExceptionEventArgs)
        Using log.ErrorCall
            log.Error(CType(u.ExceptionObject, Exception))
            ' Exceptions whose stack trace mentions System.IO.Ports are logged but not shown. All
            ' others also get an error dialog.
            If CType(u.ExceptionObject, Exception).StackTrace.Contains("System.IO.Ports") Then
                ' Intentionally ignoring SerialException from System.IO.Ports as per instruction from
                'the developer of System.IO.Ports which ships with .Net framework
            Else
                Dim detail As String = CType(u.ExceptionObject, Exception).ToString
                If TypeOf u.ExceptionObject Is ExternalException Then
                    detail = CType(u.ExceptionObject, ExternalException).ToString
                End If
                CustomMessageBoxController.ShowMessage(CType(u.ExceptionObject, Exception).Message, detail, String.Format(ml_string(126, "Application Exception Occurred in {0} Shell"), "BESTCOMS™Pro"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
            End If
        End Using
    End Sub

End Module

''' <summary>
''' Matches ProcessCommandLine's signature, so Invoke can call it on the window's thread.
''' </summary>
Friend Delegate Sub ProcessCommandLineDelegate(Commands As ReadOnlyCollection(Of String))
