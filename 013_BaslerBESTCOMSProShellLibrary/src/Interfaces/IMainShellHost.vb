#Region " Imports "

Imports System.Collections.ObjectModel
Imports System.ComponentModel

#End Region

Namespace Interfaces

#Region " IMainShellHost Interface Declaration "

    ''' <summary>
    ''' This interface defines functions and properties available to the plugins from
    ''' the shell it is loaded into.
    ''' </summary>
    Public Interface IMainShellHost

        ''' <summary>
        ''' This method notifies the shell that the plugin has been activated.
        ''' </summary>
        ''' <param name="uniqueIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        ''' <param name="connectionState">True indicates the device is connected.</param>
        Sub ChildFormActivated(ByVal uniqueIdentifier As String, ByVal connectionState As Boolean)

        ''' <summary>
        ''' This method notifies the shell that the plugin is closing.
        ''' </summary>
        ''' <param name="uniqueIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        ''' <param name="e">If the event is cancelled, the plugin will not be allowed to
        ''' close.</param>
        Sub ChildFormClosing(ByVal uniqueIdentifier As String, ByVal e As CancelEventArgs)

        ''' <summary>
        ''' Add the specified file to the Most Recently Used file list.
        ''' </summary>
        ''' <param name="fileName">The name of the file you want to add.</param>
        Sub UpdateMRUList(ByVal fileName As String)

        ''' <summary>
        ''' The MainShellVersion tests to see if we can bridge the connection to the 
        ''' device from this DLL over to version of the BE1131B DLL - in other words is it compatable
        ''' </summary>
        ReadOnly Property MainShellVersion() As String

        ''' <summary>
        ''' The Last Most Recently Used (MRU) path that a file was opened or saved from
        ''' </summary>
        ReadOnly Property LastMRUPath() As String

        ''' <summary>
        ''' Sets the current connection parameters for the device so other plugins have access to it.
        ''' </summary>
        Sub BridgeConnect(ByVal parms As Communications.IConnectionParms)

        ''' <summary>
        ''' Indicates the controller initialization process is complete.
        ''' </summary>
        ''' <param name="pluginIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        Sub PluginInitializationComplete(ByVal pluginIdentifier As String)

        ''' <summary>
        ''' This method causes the plugin to disconnect and reconnect to the controller
        ''' to verify that the controller is operating properly.
        ''' </summary>
        ''' <param name="uniqueIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        ''' <param name="parms">The current connnection parameters.</param>
        Sub Reconnect(ByVal uniqueIdentifier As String, ByVal parms As Communications.IConnectionParms)

        ''' <summary>
        ''' This method notifies the shell that the device security level has changed.
        ''' </summary>
        ''' <param name="uniqueIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        ''' <param name="newSecurityLevel">The new level.</param>
        Sub SecurityLevelChanged(ByVal uniqueIdentifier As String, ByVal newSecurityLevel As Integer)

        ''' <summary>
        ''' This method notifies the shell that the operating state of the device has changed.
        ''' </summary>
        ''' <param name="uniqueIdentifier">The unique identifier of the device the plugin
        ''' instance is associated with.</param>
        ''' <param name="newState">The new operating state of the device.</param>
        Sub StateChanged(ByVal uniqueIdentifier As String, ByVal newState As ccTool.App.ControllerState)

        ''' <summary>
        ''' This method notifies the shell to launch the main ccTool Help file.
        ''' </summary>
        Sub LaunchToolHelp()

        ''' <summary>
        ''' Like LaunchToolHelp, this takes no device identifier, so it cannot tell the shell which
        ''' plugin instance asked. Every per-device notification here passes the uniqueIdentifier of
        ''' its instance, so the shell can route it when several devices are open at once. In
        ''' ChildFormClosing the shell can cancel the CancelEventArgs to stop the plugin from
        ''' closing. The plugin's own debug menu is switched separately through
        ''' IBaseDevicePlugin.DebugMenuEnabled. That property is write-only, so the shell pushes the
        ''' setting and never reads it back.
        ''' </summary>
        Sub ShowDebugMenu()

        ''' <summary>
        ''' Carries out a command line (-forceml, -f file), such as one a later start of the
        ''' program hands on to the running one.
        ''' </summary>
        Sub ProcessCommandLine(ByVal commands As ReadOnlyCollection(Of String))

    End Interface

#End Region

End Namespace
