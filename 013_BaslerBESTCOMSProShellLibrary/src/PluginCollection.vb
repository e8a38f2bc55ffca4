' Keeps the shell's plugin descriptions, keyed and sorted by device name, and records which UI
' languages each plugin offers. ShellPlugins.FindPlugins fills the collection through Add.
' GetSupportedLanguages then creates each device plugin through ShellPlugins.CreateInstance and
' stores the languages it reports in that item's SupportedLanguages list.
' PluginItem.GetLanguageDetails reads that list, so it reports non-English languages only after
' GetSupportedLanguages has run. Dispose sets the list to Nothing, so the collection must not be
' used after disposal.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.TracerX

Public Class PluginCollection
    Implements IDisposable

    Private ReadOnly Shared log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ShellLibrary.PluginCollection")

    ''' <summary>
    ''' Keys are the DeviceName of each item and must be unique and non-Nothing. The sorted order is
    ''' the order that PluginItems and GetDefaultPlugin see.
    ''' </summary>
    Private _plugins As SortedList(Of String, PluginItem)

    ''' <summary>
    ''' Because this is the default property, collection(name) returns whether the key exists, not
    ''' the item. Use Item to get the item.
    ''' </summary>
    Public ReadOnly Default Property Contains(deviceName As String) As Boolean
        Get
            Return _plugins.ContainsKey(deviceName)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _plugins.Count
        End Get
    End Property

    Public ReadOnly Property Item(deviceName As String) As PluginItem
        Get
            If _plugins.ContainsKey(deviceName) Then
                Return _plugins(deviceName)
            End If
            ' An unknown key raises a plain Exception with a localized message rather than a
            ' KeyNotFoundException.
            Throw New Exception(String.Format(MLString.ml_string(119, "Device Key '{0}' does not exist."), deviceName))
        End Get
    End Property

    Public ReadOnly Property PluginItems As IList(Of PluginItem)
        Get
            ' The list returned is a read-only live view of the sorted values, so later Adds show
            ' up in it.
            Return _plugins.Values
        End Get
    End Property

    Public Sub New()
        _plugins = New SortedList(Of String, PluginItem)()
    End Sub

    Public Sub Add(plugin As PluginItem)
        ' A duplicate DeviceName makes SortedList.Add throw ArgumentException, and a Nothing name
        ' makes it throw ArgumentNullException.
        _plugins.Add(plugin.DeviceName, plugin)
    End Sub

    Public Sub Add(deviceName As String, assemblyPath As String, devicePluginClassName As String, versionCheckClassName As String)
        ' Items built here are marked active and assumed to match the shell version. They skip the
        ' version and connection checks that FindPlugins performs.
        Dim pi = New PluginItem() With { _
            .DeviceName = deviceName, _
            .AssemblyPath = assemblyPath, _
            .DevicePluginClassName = devicePluginClassName, _
            .VersionCheckClassName = versionCheckClassName, _
            .ShellVersionCheck = ShellVersionCheckType.Match, _
            .PluginActive = True _
        }
        _plugins.Add(pi.DeviceName, pi)
        pi = Nothing
    End Sub

    ''' <summary>
    ''' Method that returns the default plugin, or Nothing if no plugin is defined as default.
    ''' </summary>
    ''' <returns>Default Plug in Item object</returns>
    ''' <remarks></remarks>
    Public Function GetDefaultPlugin() As PluginItem
        ' If several plugins are flagged as default, the first one in device-name order is
        ' returned.
        Return (From plugin In _plugins.Values Where plugin.IsDefaultPlugin).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Marks every plugin active without querying any device.
    ''' </summary>
    Public Sub GetDeviceStatus()
        For Each plugin As PluginItem In _plugins.Values
            plugin.PluginActive = True
        Next
    End Sub

    Public Sub GetSupportedLanguages()
        Using log.VerboseCall()
            ' Satellite resources are looked for next to this library, in one subfolder per
            ' culture. For example, language "fr" and device "X" give
            ' appDir\fr\Basler.BESTCOMSPro.X.resources.dll.
            Dim appDir As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
            Const resourcesFileMask As String = "Basler.BESTCOMSPro.{0}.resources.dll"
            Dim allCultures = CultureInfo.GetCultures(CultureTypes.AllCultures)

            For Each plugin In _plugins.Values
                Try
                    ' If CreateInstance returns Nothing, reading SupportedLanguages throws and the
                    ' Catch below handles it. That plugin then gets no languages, and the loop
                    ' moves on to the other plugins.
                    Dim languages = CType(ShellPlugins.CreateInstance(plugin, PluginType.DevicePlugin), IDevicePlugin).SupportedLanguages
                    For Each language In languages
                        ' Names that match no known culture are skipped. This also keeps the
                        ' CultureInfo constructor in SupportedLanguageItem from throwing.
                        If (From c In allCultures Where c.Name = language).FirstOrDefault() Is Nothing Then
                            log.WarnFormat("The supported language string '{0}' is invalid.", language)
                            Continue For
                        End If
                        Dim isInstalled As Boolean = (Directory.Exists(Path.Combine(appDir, language)) AndAlso _
                                                      File.Exists(Path.Combine(appDir, language, String.Format(resourcesFileMask, plugin.DeviceName))))
                        ' Entries are appended and the list is never cleared, so each repeated
                        ' call adds duplicate entries.
                        plugin.SupportedLanguages.Add(New SupportedLanguageItem(language, isInstalled))
                    Next
                Catch ex As Exception
                    ' A failure part-way through keeps the languages already added for this
                    ' plugin.
                    log.WarnFormat("Could not read the supported languages of plugin '{0}': {1}", plugin.DeviceName, ex)
                End Try
            Next
        End Using
    End Sub

    Public Structure LanguageDetails
        Public IsSupported As Boolean
        Public IsInstalled As Boolean
    End Structure

    Public Class PluginItem

        Public Property AssemblyPath As String = String.Empty
        Public Property ConnList As ConnectionMethod = 0
        Public Property DeviceName As String = String.Empty
        Public Property DevicePluginClassName As String = String.Empty
        Public Property IsDefaultPlugin As Boolean = False
        Public Property PluginActive As Boolean
        Public Property ShellVersionCheck As ShellVersionCheckType = ShellVersionCheckType.Match
        ''' <summary>
        ''' Empty until GetSupportedLanguages fills it.
        ''' </summary>
        Public Property SupportedLanguages As New List(Of SupportedLanguageItem)
        Public Property VersionCheckClassName As String = String.Empty

        Public Function GetLanguageDetails(languageID As String) As LanguageDetails
            Dim result = New LanguageDetails()
            ' English ("en" and every "en-*" culture, such as "en-US" or "en-JM") always reports
            ' supported and installed, without consulting SupportedLanguages.
            If languageID = "en" OrElse languageID.StartsWith("en-") Then
                result.IsSupported = True
                result.IsInstalled = True
                Return result
            End If

            ' Matches on the exact culture name. For example, a request for "fr-FR" does not match
            ' a stored "fr", so it is reported as unsupported.
            Dim langItem = SupportedLanguages.FirstOrDefault(Function(lang) lang.Culture.Name = languageID)
            If langItem Is Nothing Then
                result.IsSupported = False
                result.IsInstalled = False
            Else
                result.IsSupported = True
                result.IsInstalled = langItem.IsInstalled
            End If
            Return result
        End Function

    End Class

    Public Class SupportedLanguageItem

        Private _isInstalled As Boolean
        Private _culture As CultureInfo

        Public ReadOnly Property IsInstalled As Boolean
            Get
                Return _isInstalled
            End Get
        End Property

        Public ReadOnly Property Culture As CultureInfo
            Get
                Return _culture
            End Get
        End Property

        Public Sub New(languageID As String, isInstalled As Boolean)
            _culture = New CultureInfo(languageID)
            _isInstalled = isInstalled
        End Sub

    End Class

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The first disposal empties and releases the list. Later calls change nothing further.
        If Not Me.disposedValue Then
            If disposing Then
                If _plugins IsNot Nothing Then
                    _plugins.Clear()
                    _plugins = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
