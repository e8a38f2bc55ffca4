#Region " Imports "

Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.MainLibrary

#End Region

Namespace Interfaces

#Region " IBaseDevicePlugin Interface Declaration "

    ''' <summary>
    ''' Contract that every device plugin implements for the shell. Initialize is called first,
    ''' before any other member is used. One overload starts from connection parameters; the other
    ''' attaches to a connection that already exists. The childFormIdentifier passed in is what the
    ''' shell uses to keep one child form per device in MDI mode, so it must be unique among open
    ''' plugins. The mode flags DebugMenuEnabled, DisplayBetaString, InEditMode, InTestMode,
    ''' InDeveloperMode and InEmulationMode are write-only. The shell pushes them and has no way to
    ''' read them back, so the plugin keeps its own copy and reacts when each one is set.
    ''' PluginState is the only read-write property, so both the shell and the plugin can move it
    ''' through Initializing, Valid and Closing. WaitForInitializationComplete tells the shell how
    ''' ShowChildForm is to be called. The end of initialization is reported back through
    ''' IMainShellHost.PluginInitializationComplete.
    ''' </summary>
    Public Interface IBaseDevicePlugin

#Region " Properties "

        ''' <summary>
        ''' This is the name of the plugin (i.e., DLL name).
        ''' </summary>
        ReadOnly Property Name() As String

        ''' <summary>
        ''' This property should be set to True to enable the Debug Menu in the plugin.
        ''' </summary>
        WriteOnly Property DebugMenuEnabled() As Boolean

        ''' <summary>
        ''' This property should be set to True to display the Beta string in the Notes bar in the plugin.
        ''' </summary>
        WriteOnly Property DisplayBetaString() As Boolean

        ''' <summary>
        ''' This property indicates whether the plugin is in "EDIT" mode.
        ''' </summary>
        WriteOnly Property InEditMode() As Boolean

        ''' <summary>
        ''' This property indicates whether the plugin is in "TEST" mode.
        ''' </summary>
        WriteOnly Property InTestMode() As Boolean

        ''' <summary>
        ''' This property indicates whether the plugin is in "DEVELOPER" mode.
        ''' </summary>
        WriteOnly Property InDeveloperMode() As Boolean

        ''' <summary>
        ''' This property indicates whether the plugin is in "EMULATION" mode.
        ''' </summary>
        WriteOnly Property InEmulationMode() As Boolean

        ''' <summary>
        ''' This method is used as a unique identifier for the plugin. This is especially
        ''' useful when running multiple tools in Multiple Document Interface (MDI) mode.
        ''' For example, it prevents accidentally opening a child plugin multiple times.
        ''' </summary>
        ReadOnly Property ChildFormIdentifier() As String

        ''' <summary>
        ''' This method gets the data stored in the registry for the value called
        ''' "Original_LastMRUPath"
        ''' This value is set every time it is read and saved when the application
        ''' closes.  It is read on load up of the plugin
        ''' </summary>
        ReadOnly Property GetLastMRUPath() As String

        ''' <summary>
        ''' This'll check to see how a "Show Form" function will be called
        ''' </summary>
        ReadOnly Property WaitForInitializationComplete() As Boolean

        ''' <summary>
        ''' This property is controls the main form text. This is currently a duplicate of 
        ''' <see cref="LayoutMainForm.ControllerTitle">LayoutMainForm.ControllerTitle.</see>
        ''' </summary>
        ReadOnly Property ControllerTitle() As String

        ''' <summary>
        ''' This property is controls the main form, current state (i.e., status bar). This is 
        ''' currently a duplicate of <see cref="LayoutMainForm.DeviceState">LayoutMainForm.DeviceState.</see>
        ''' </summary>
        ReadOnly Property DeviceState() As App.ControllerState

        ''' <summary>
        ''' This property represents the aborted status of the uploading archive file
        ''' to the flash memory..
        ''' </summary>
        ReadOnly Property Aborted() As Boolean

        ''' <summary>
        ''' This property is used to query whether the device is connected or not.
        ''' </summary>
        ReadOnly Property ConnList() As Communications.ConnectionMethod

        ''' <summary>
        ''' This property represents the current domain object that is associated with the form.
        ''' </summary>
        ReadOnly Property Domain() As MainLibrary.IApplication

        ''' <summary>
        ''' This property identifies the current state of the plugin.
        ''' </summary>
        Property PluginState() As PluginState

        ''' <summary>
        ''' This method gets all local cultures supported in this Plugin
        ''' </summary>
        ReadOnly Property SupportedLanguages() As List(Of String)

#End Region

#Region " Function Declarations "

        ''' <summary>
        ''' This is used to initialize the Plugin. 
        '''   It should be the first line in all the plugins.
        ''' </summary>
        ''' <param name="host">IMainShellHost object.</param>
        ''' <param name="childFormIdentifier">Unique identifier.</param>
        ''' <param name="connectionParms">Connection parameters.</param>
        Sub Initialize(ByVal host As IMainShellHost,
                       ByVal childFormIdentifier As String,
                       ByVal connectionParms As IConnectionParms)

        ''' <summary>
        ''' This is used to initialize the Plugin based on an existing connection.
        '''   It should be the first line in all the plugins.
        ''' </summary>
        ''' <param name="host">IMainShellHost object.</param>
        ''' <param name="childFormIdentifier">Unique identifier.</param>
        ''' <param name="connection">Current connection parameters.</param>
        Sub Initialize(ByVal host As IMainShellHost,
                       ByVal childFormIdentifier As String,
                       ByVal connection As Communications.IConnection)

        ''' <summary>
        ''' This method is called from Main to show a Form of the current Plugin.  Since there 
        '''    can only be one DLL open of a particular Plugin type at a time, it allows
        '''    the main shell to centralize the open and close windows behavior
        ''' </summary>
        ''' <param name="owner">Owner of this form. </param>
        Sub ShowChildForm(ByVal owner As Form)

        ''' <summary>
        ''' This function implements passing commands from main shell to the child DLL forms
        ''' </summary>
        ''' <param name="command"></param>
        Sub ShellCommand(ByVal command As MainLibrary.ShellCommands.Command)

        ''' <summary>
        ''' This function implements updating the registry photo of the String[] _MRU
        ''' </summary>
        Sub UpdateDeviceMRU(ByVal fileName As String)

#End Region

    End Interface

#End Region

End Namespace
