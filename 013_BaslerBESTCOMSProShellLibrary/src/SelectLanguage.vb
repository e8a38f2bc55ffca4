' Implements a language-selection dialog that finds the cultures installed as sub-folders beside
' the executing assembly and lets the user pick one and a startup behaviour. LoadSettingsAndShow
' is the entry point: LoadSettings restores the mode and culture from a per-user isolated-storage
' XML file, the form may then be shown, and SaveSettings writes both values back. Inside the
' dialog, Load fills the list and preselects the closest match to the restored culture. Each
' selection change immediately switches the thread UI culture and relabels the controls through
' UpdateControls. The chosen culture is finally applied to the current thread and copied to
' SelectedLanguage.
Imports System
Imports System.Globalization
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.CustomControls

Public Class SelectLanguage

    '! The logger object
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ShellLibrary.SelectLanguage")

    ''' <summary>
    ''' Behavior of form on startup
    ''' If changing, also update:
    '''   LoadSettings
    ''' </summary>
    Private Enum enumStartupMode
        ''' <summary>
        ''' The member order fixes the integers written by SaveSettings and parsed by LoadSettings
        ''' (0, 1, 2), so reordering would change the meaning of files already saved.
        ''' </summary>
        UseDefaultCulture
        UseSavedCulture
        ShowDialog
    End Enum
    ''' <summary>
    ''' Match indicator between culture of managed CultureInfo list and current or saved user culture.
    ''' </summary>
    Private Enum enumCultureMatch
        ''' <summary>
        ''' Ordered from weakest to strongest, so the Load handler can pick the best candidate with
        ''' a plain greater-than comparison.
        ''' </summary>
        None
        Language
        ''' <summary>
        ''' Language is neutral
        ''' </summary>
        Neutral
        ''' <summary>
        ''' Region-specific
        ''' </summary>
        Region
    End Enum
    ''' <summary>
    ''' Override ToString to provide text binding for listbox to show NativeName
    ''' </summary>
    Private Class CultureListInfo
        Inherits CultureInfo

        Public Sub New(Name As String)
            MyBase.New(Name)
        End Sub

        ''' <summary>
        ''' The list box displays items through ToString, so each culture shows up under its own
        ''' native-language name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return NativeName
        End Function
    End Class

    ''' <summary>
    ''' Set from storage by LoadSettings, then kept in sync by the radio-button handler while the
    ''' dialog is open.
    ''' </summary>
    Private StartupMode As enumStartupMode
    ''' <summary>
    ''' Starts as the thread UI culture or the saved culture, and is replaced whenever the list
    ''' selection changes.
    ''' </summary>
    Private SelectedCulture As CultureInfo

    ''' <summary>
    ''' LoadSettings must run first, because the Load handler ranks list entries against
    ''' SelectedCulture. Settings are saved only when the dialog was actually shown.
    ''' </summary>
    Public Sub LoadSettingsAndShow(Optional ForceShow As Boolean = False)
        LoadSettings()

        ' Show dialog if needed
        If ForceShow OrElse StartupMode = enumStartupMode.ShowDialog Then
            Me.ShowDialog()
            If (Me.uiCulturesList.SelectedItem IsNot Nothing) Then
                'Update selected culture from list selection if OK or ENTER key was pressed
                Me.SelectedCulture = CType(Me.uiCulturesList.SelectedItem, CultureInfo)
            End If
            SaveSettings()
        End If

        ' With UseDefaultCulture nothing is assigned here. Any culture already set by the list
        ' handler while the dialog was open still stays on the thread.
        If Me.StartupMode <> enumStartupMode.UseDefaultCulture AndAlso Me.SelectedCulture IsNot Nothing Then
            Thread.CurrentThread.CurrentUICulture = Me.SelectedCulture
            If ForceShow Then
                MessageBox.Show(MLString.ml_string(152, "The language selection has been saved.") & ControlChars.NewLine & _
                                MLString.ml_string(153, "The language change will take full effect the next time you start the program."),
                    String.Format(MLString.ml_string(90, "{0} Select Language"), "BESTCOMS™Pro"), MessageBoxButtons.OK)
            End If
        End If
        ' Runs on every path, so SelectedLanguage receives whatever UI culture the thread ends up
        ' with, even when no dialog appeared.
        SelectedLanguage.SelectedCulture = Thread.CurrentThread.CurrentUICulture
    End Sub

    ''' <summary>
    ''' Returns True as soon as one sub-folder name is accepted as a culture name. If there are no
    ''' sub-folders, or none of them are accepted, the result stays False.
    ''' </summary>
    Public Shared Function IsMultiLanguageEnabled() As Boolean
        Dim CultureFolder As String
        Dim Cultures As String()

        IsMultiLanguageEnabled = False

        Cultures = Directory.GetDirectories(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))
        For Each CultureFolder In Cultures
            Try
                Dim FolderName As String = Path.GetFileName(CultureFolder)
                ' The CultureInfo constructor throws on a name it does not recognise, so reaching
                ' the next line proves the folder is a culture folder.
                Dim CultureTest As New CultureListInfo(FolderName)
                IsMultiLanguageEnabled = True
                Exit For
            Catch ex As Exception
            End Try
        Next
    End Function

    ''' <summary>
    ''' All three radio buttons share this handler. The Checked tests are written in the same order
    ''' of precedence as LoadSettings' default (ShowDialog first).
    ''' </summary>
    Private Sub OnStartup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uiShow.CheckedChanged, uiDefault.CheckedChanged, uiSelected.CheckedChanged
        If uiShow.Checked Then
            StartupMode = enumStartupMode.ShowDialog
        ElseIf uiSelected.Checked Then
            StartupMode = enumStartupMode.UseSavedCulture
        ElseIf uiDefault.Checked Then
            StartupMode = enumStartupMode.UseDefaultCulture
        End If
    End Sub

    Private Sub SelectLanguage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = String.Format(MLString.ml_string(88, "{0} Select Language"), "BESTCOMS™Pro")
        Me.uiStartup.Text = String.Format(MLString.ml_string(89, "On {0} Startup..."), "BESTCOMS™Pro")

        Dim Cultures As String()
        Dim CultureFolder As String
        Dim MatchMode As enumCultureMatch = enumCultureMatch.None
        Dim Match As enumCultureMatch

        ' The scan is the same as in IsMultiLanguageEnabled, but here every accepted folder is
        ' kept as a list entry instead of stopping at the first one.
        Cultures = Directory.GetDirectories(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))

        ' Add languages present in installed language localization module sub-folders
        For Each CultureFolder In Cultures
            Try
                Dim FolderName As String = Path.GetFileName(CultureFolder)
                Dim CultureTest As New CultureListInfo(FolderName)
                Me.uiCulturesList.Items.Add(CultureTest)
                ' Example: with saved culture de-DE and folders de and de-DE, de matches as
                ' Neutral and is selected first. Then de-DE equals the saved culture and replaces
                ' it as Region. A folder de-AT alone would rank only as Language.
                If Me.SelectedCulture.Equals(CultureTest) Then
                    Match = enumCultureMatch.Region
                ElseIf CultureTest.TwoLetterISOLanguageName = Me.SelectedCulture.TwoLetterISOLanguageName Then
                    Match = If(CultureTest.IsNeutralCulture, enumCultureMatch.Neutral, enumCultureMatch.Language)
                End If
                If Match > MatchMode Then
                    MatchMode = Match
                    ' Setting SelectedItem raises SelectedIndexChanged, so the thread UI culture
                    ' and control captions switch to the best match while the form loads.
                    Me.uiCulturesList.SelectedItem = CultureTest
                End If
            Catch ex As Exception
            End Try
        Next

        ' Setting DialogResult on a modal form closes it, so with no culture folders the dialog
        ' dismisses itself without user input.
        If Me.uiCulturesList.Items.Count < 1 Then
            Me.DialogResult = DialogResult.OK
        Else
            ' Setting Checked fires OnStartup_CheckedChanged, which writes back the same
            ' StartupMode value.
            Select Case (Me.StartupMode)
                Case enumStartupMode.ShowDialog
                    Me.uiShow.Checked = True
                Case enumStartupMode.UseDefaultCulture
                    Me.uiDefault.Checked = True
                Case enumStartupMode.UseSavedCulture
                    Me.uiSelected.Checked = True
            End Select
        End If
    End Sub

    Private Sub uiCulturesList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles uiCulturesList.SelectedIndexChanged
        Me.SelectedCulture = CType(Me.uiCulturesList.SelectedItem, CultureInfo)
        Thread.CurrentThread.CurrentUICulture = Me.SelectedCulture
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Also wired to the list's double-click, so double-clicking an entry confirms it like the OK
    ''' button.
    ''' </summary>
    Private Sub uiOK_Click(sender As System.Object, e As System.EventArgs) Handles uiOK.Click, uiCulturesList.DoubleClick
        If (Me.uiCulturesList.SelectedItem IsNot Nothing) Then
            'Update selected culture from list selection if OK or ENTER key was pressed
            Me.SelectedCulture = CType(Me.uiCulturesList.SelectedItem, CultureInfo)
        End If
        Me.Close()
    End Sub

    Private Sub LoadSettings()
        ' These defaults remain in effect when no settings file exists or reading fails.
        StartupMode = enumStartupMode.ShowDialog
        SelectedCulture = Thread.CurrentThread.CurrentUICulture

        Try
            'Open the domain - specific Isolated Storage of this application
            Using myIsolatedStorage As IsolatedStorageFile = IsolatedStorageFile.GetUserStoreForDomain()
                'Check if the CultureSettings.xml file exists.
                If myIsolatedStorage.GetFileNames("CultureSettings.xml").Length > 0 Then
                    'Open the reader for the CultureSettings.xml file
                    Dim mySr As New StreamReader(New IsolatedStorageFileStream("CultureSettings.xml", FileMode.Open, myIsolatedStorage))
                    'Open the XML reader with the StreamReader just created
                    Using myReader As XmlTextReader = New XmlTextReader(mySr)
                        ' Clearing the resolver stops the reader from fetching external DTDs or
                        ' entities referenced by the stored file.
                        myReader.XmlResolver = Nothing
                        'Read the CultureSettings.xml file 
                        While myReader.Read()
                            ' Elements are matched by name only, not position. If an element
                            ' appears more than once, the last readable value wins.
                            Select Case (myReader.Name)
                                Case "StartupMode"
                                    ' A non-numeric value throws and is caught below, so values
                                    ' read before it are kept and later ones are skipped.
                                    Me.StartupMode = CType(Int32.Parse(myReader.ReadString), enumStartupMode)
                                Case "Culture"
                                    Dim CultureName As String = myReader.ReadString()
                                    ' An unknown culture name throws here, leaving SelectedCulture
                                    ' at the thread's UI culture or an earlier value.
                                    Dim ReadCulture As New CultureInfo(CultureName)
                                    Me.SelectedCulture = ReadCulture
                            End Select
                        End While
                        'Close the reader
                        myReader.Close()
                    End Using
                    'Close the StreamReader
                    mySr.Close()
                    mySr.Dispose()
                End If
                myIsolatedStorage.Close()
            End Using
        Catch ex As Exception
            ' Failures are only logged, so startup continues with whatever settings were loaded.
            log.Error(ex)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            'Open the domain - specific Isolated Storage of this application
            Using myIsolatedStorage As IsolatedStorageFile = IsolatedStorageFile.GetUserStoreForDomain()
                ' FileMode.Create truncates any existing file, so each save fully replaces the
                ' previous settings.
                Using myIsoStream As New IsolatedStorageFileStream("CultureSettings.xml", FileMode.Create, myIsolatedStorage)
                    'Open the XML Writer with the stream just created
                    Using myWriter As XmlTextWriter = New XmlTextWriter(myIsoStream, System.Text.Encoding.UTF8)
                        'Use Indentation
                        myWriter.Formatting = Formatting.Indented
                        ' Write the begining of the Document
                        myWriter.WriteStartDocument()
                        'Write the root Item
                        myWriter.WriteStartElement("CultureSettings")
                        'Write the startup mode
                        myWriter.WriteStartElement("StartupMode")
                        ' The enum is stored as its integer, which is the form LoadSettings parses
                        ' back with Int32.Parse.
                        myWriter.WriteString(CInt(Me.StartupMode).ToString)
                        myWriter.WriteEndElement()
                        'Write the selected culture name
                        myWriter.WriteStartElement("Culture")
                        ' The culture's Name is written so that LoadSettings can rebuild it with
                        ' the CultureInfo constructor.
                        myWriter.WriteString(Me.SelectedCulture.Name)
                        myWriter.WriteEndElement()
                        'Close the root element
                        myWriter.WriteEndElement()
                        ' Write the end of the document
                        myWriter.Flush()
                        'Close the writer
                        myWriter.Close()
                    End Using
                    'Close IsolatedStorageStream
                    myIsoStream.Close()
                    myIsoStream.Dispose()
                End Using
                'Close IsolatedStorage 
                myIsolatedStorage.Close()
            End Using
        Catch ex As Exception
            ' A failed save is logged and otherwise ignored. The in-memory choice still applies
            ' for this session.
            log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Called after the thread UI culture changes, so the MLString lookups return text in the newly
    ''' chosen language while the dialog is still open.
    ''' </summary>
    Private Sub UpdateControls()
        Me.Text = String.Format(MLString.ml_string(90, "{0} Select Language"), "BESTCOMS™Pro")
        Me.uiStartup.Text = String.Format(MLString.ml_string(91, "On {0} Startup..."), "BESTCOMS™Pro")
        Me.uiShow.Text = MLString.ml_string(92, "Show Dialog")
        Me.uiSelected.Text = MLString.ml_string(93, "Use Selected Language")
        Me.uiDefault.Text = MLString.ml_string(94, "Use Default Language")
        Me.uiOK.Text = MLString.ml_string(95, "OK")
    End Sub
End Class
