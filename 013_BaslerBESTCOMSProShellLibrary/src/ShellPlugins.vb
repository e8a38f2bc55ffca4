Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.TracerX

Public NotInheritable Class ShellPlugins

    Private Shared ReadOnly log As Logger = Logger.GetLogger("ShellLibrary.ShellPlugins")

    ''' <summary>
    ''' Every member is Shared, so the private constructor keeps the class from being created.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates an instance of the device plugin class or the version check class of the plugin passed in.
    ''' Returns Nothing if the plugin is Nothing or the instance could not be created.
    ''' </summary>
    Public Shared Function CreateInstance(plugin As PluginCollection.PluginItem, pluginType As PluginType) As Object
        ' Returns Nothing for a Nothing plugin and on any exception. Assembly.CreateInstance
        ' also returns Nothing when the class name is not found, so callers must expect
        ' Nothing.
        Dim Instance As Object = Nothing
        Dim workingDLL As Assembly
        Dim className As String

        If plugin Is Nothing Then
            Return Nothing
        End If
        Try
            ' Refreshes cached culture data so the culture logged below, and seen by the
            ' plugin constructor, reflects the current settings.
            Thread.CurrentThread.CurrentUICulture.ClearCachedData()

            ' Have the plugin create a device object
            Dim cultureInfo = Thread.CurrentThread.CurrentUICulture
            log.VerboseFormat("Plugin {0}, CultureInfo: Name {1}, LCID {2}", plugin.DeviceName, cultureInfo.Name, cultureInfo.LCID)
            ' FindPlugins loads files reflection-only, which cannot create objects, so the
            ' file is loaded again here for execution.
            workingDLL = Assembly.LoadFrom(plugin.AssemblyPath)
            If pluginType = PluginType.DevicePlugin Then
                ' Create device plugin
                className = plugin.DevicePluginClassName
                ' Needs a public parameterless constructor on the named class.
                Instance = (workingDLL.CreateInstance(className))
            Else
                ' Create version plugin
                className = plugin.VersionCheckClassName
                Instance = (workingDLL.CreateInstance(className))
            End If

        Catch ex As Exception
            ' Few chances to deal with exceptions in a pleasing way
            Return Nothing
        End Try
        Return Instance
    End Function

    ''' <summary>
    ''' Looks for plugins in the specified folder and returns a PluginCollection containing a
    ''' PluginCollection.PluginItem object for each plugin found.
    ''' </summary>
    ''' <param name="path">String containing the path to the plugin folder.</param>
    ''' <param name="shellCCVersion">Version of the shell used to check the plugin compatibility.</param>
    Public Shared Function FindPlugins(path As String, shellCCVersion As Integer) As PluginCollection

        Dim plugins As New PluginCollection()

        ' Reflection-only loads do not resolve dependencies on their own, and GetTypes would
        ' fail on unresolved references. The handler is removed in Finally, so it is active
        ' only during the scan.
        AddHandler AppDomain.CurrentDomain.ReflectionOnlyAssemblyResolve, AddressOf CurrentDomainAssemblyResolve
        Try

            Dim plugin As PluginCollection.PluginItem
            Dim workingDLL As Assembly
            ' GetFileSystemEntries can also return directories that match the mask. Loading
            ' one throws, and the catch below skips it.
            Dim pluginFiles As String() = System.IO.Directory.GetFileSystemEntries(path, "Basler.BESTCOMSPro*.dll")
            For count As Integer = 0 To pluginFiles.Length - 1
                ' The order matters. ExamineAssembly sets AssemblyPath, which CreateInstance
                ' needs. CheckShellCCVersion sets DeviceName, the collection key. A Nothing
                ' instance, a failed cast or a duplicate device name throws, and the file is
                ' silently dropped.
                Try

                    ' Load dll
                    workingDLL = Assembly.ReflectionOnlyLoadFrom(pluginFiles(count))

                    ' Create a plugin item
                    plugin = New PluginCollection.PluginItem()

                    ' Find the tpye and assembly path of the interface being used
                    ' for communication between the shell and the device plugin
                    ' If it is not the correct plugin, ExamineAssembly sets the return value to false, and we eliminate it from the list
                    If ExamineAssembly(workingDLL, PluginType.VersionCheck, plugin) Then

                        ' Get Device interface class type and assembly path and save it in our type-to-assemblyPath table
                        GetDevicePluginClassName(workingDLL, plugin)

                        ' Determine if plugin supports current shell
                        CheckShellCCVersion(plugin, shellCCVersion)

                        ' determine supported connection types of device by caling the plugin method
                        GetConnectionList(plugin)

                        ' Add completed plugin to list
                        plugins.Add(plugin)
                    End If
                Catch e As System.Reflection.ReflectionTypeLoadException
                    ' LoaderExceptions holds one entry per type that failed to load. They are
                    ' logged and the DLL is skipped.
                    For Each load_e As Exception In e.LoaderExceptions
                        log.ErrorFormat("{0} - {1}", load_e.ToString(), load_e.Message)
                    Next load_e
                    ' Skip this DLL.
                Catch ex As Exception
                End Try
            Next
            ' Returns an empty collection when no file qualifies.
            Return plugins
        Finally
            RemoveHandler AppDomain.CurrentDomain.ReflectionOnlyAssemblyResolve, AddressOf CurrentDomainAssemblyResolve
        End Try
    End Function

    ''' <summary>
    ''' Resolves each dependency by its display name into the reflection-only context. With no
    ''' args, it returns Nothing and the load fails.
    ''' </summary>
    Public Shared Function CurrentDomainAssemblyResolve(sender As Object, args As ResolveEventArgs) As Assembly
        If args IsNot Nothing Then
            Return Assembly.ReflectionOnlyLoad(args.Name)
        Else
            Return Nothing
        End If
    End Function

    Private Shared Sub CheckShellCCVersion(plugin As PluginCollection.PluginItem, shellCCVersion As Integer)

        ' If the instance is Nothing, reading Name throws, and FindPlugins drops the file.
        Dim Instance = CType(CreateInstance(plugin, PluginType.VersionCheck), IVersionCheck)
        plugin.DeviceName = Instance.Name

        ' Example: for shell 5, a plugin reporting 6 is PluginNewer and one reporting 4 is
        ' PluginOlder. The plugin is added whatever the result.
        If Instance.ShellCCVersion = shellCCVersion Then
            plugin.ShellVersionCheck = ShellVersionCheckType.Match
        Else
            If Instance.ShellCCVersion > shellCCVersion Then
                plugin.ShellVersionCheck = ShellVersionCheckType.PluginNewer
            Else
                plugin.ShellVersionCheck = ShellVersionCheckType.PluginOlder
            End If
        End If
    End Sub

    '''<summary>
    '''Set to fetch the interface type being utilized by the plugin, and save the type with its assembly path in a dictionary
    '''</summary>
    Private Shared Function ExamineAssembly(workingDLL As Assembly, pluginType As PluginType, plugin As PluginCollection.PluginItem) As Boolean
        ' The first public, non-abstract type implementing the interface wins. Interface types
        ' are abstract, so they are never chosen. GetInterface matches the full name ignoring
        ' case. Returns False without changing the plugin if no type matches.
        Dim moduleType As Type
        Dim strInterface As String

        ' Set to fetch the interface type being utilized by the plugin
        If pluginType = PluginType.DevicePlugin Then
            strInterface = "Basler.BESTCOMSPro.ShellLibrary.Interfaces.IDevicePlugin"
        Else
            strInterface = "Basler.BESTCOMSPro.ShellLibrary.Interfaces.IVersionCheck"
        End If
        ' Once we find it, save the type with its assembly path in our table of types
        For Each moduleType In workingDLL.GetTypes()
            If moduleType.IsPublic Then
                If Not ((moduleType.Attributes And TypeAttributes.Abstract) = TypeAttributes.Abstract) Then
                    If Not moduleType.GetInterface(strInterface, True) Is Nothing Then
                        ' For a reflection-only load, Location is the file path that
                        ' CreateInstance later loads with LoadFrom.
                        plugin.AssemblyPath = workingDLL.Location
                        If pluginType = PluginType.DevicePlugin Then
                            plugin.DevicePluginClassName = moduleType.FullName
                        Else
                            plugin.VersionCheckClassName = moduleType.FullName
                        End If
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    '''<summary>
    '''Use to locate the DevicePlugin Interface within the plugin to then create a new device plugin object 
    '''</summary>
    Private Shared Sub GetDevicePluginClassName(workingDLL As Assembly, plugin As PluginCollection.PluginItem)
        Try

            ' Exceptions are swallowed and DevicePluginClassName may stay empty.
            ' GetConnectionList then gets Nothing, and FindPlugins drops the file.
            If ExamineAssembly(workingDLL, PluginType.DevicePlugin, plugin) Then
                plugin.DevicePluginClassName = plugin.DevicePluginClassName
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Method that uses the CreateInstance method to get the connection list to add to the plugin item.
    ''' </summary>
    ''' <param name="plugin"></param>
    ''' <remarks></remarks>
    Private Shared Sub GetConnectionList(plugin As PluginCollection.PluginItem)
        ' Each call creates a new plugin object, separate from the one created for the version
        ' check.
        Dim Instance = CType(CreateInstance(plugin, PluginType.DevicePlugin), IDevicePlugin)
        plugin.ConnList = Instance.ConnList
        plugin.IsDefaultPlugin = Instance.IsDefaultPlugin
    End Sub

End Class
