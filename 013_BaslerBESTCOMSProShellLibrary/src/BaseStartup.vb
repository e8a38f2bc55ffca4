Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Base of the device plugins' Startup classes. Initialize has the plugin create its domain
''' (CreateDomain), hands it the connection or its parameters and the shell's modes, and sends it
''' ShellCommands.Command.Initialize. What the domain then reports is passed on to the shell
''' (IMainShellHost) under the identifier the shell gave: initialization complete, its view
''' activated or closing, a file for the recent files list.
''' </summary>
Public MustInherit Class BaseStartup
    Implements IBaseDevicePlugin

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ShellLibrary.BaseStartup")
    ''' <summary>
    ''' Start sets this before it creates the domain. The domain event handlers can therefore use it
    ''' without a null check.
    ''' </summary>
    Private _host As IMainShellHost
    Private _identifier As String = String.Empty
    ''' <summary>
    ''' WithEvents means each assignment in Start hooks the Handles methods below to the new domain
    ''' and unhooks them from the previous one.
    ''' </summary>
    Private WithEvents _domain As BaseDomain
    ''' <summary>
    ''' Start resets this flag. It becomes True when CreateDomain or the setup throws, or when the
    ''' domain reports a cancelled initialization.
    ''' </summary>
    Private _aborted As Boolean
    ''' <summary>
    ''' True only while Start runs. _domain_DomainInitialized uses it to tell a report raised inside
    ''' Initialize from one raised later.
    ''' </summary>
    Private _initializing As Boolean
    ''' <summary>
    ''' The mode fields keep the shell's settings until Start copies them into the domain. Only
    ''' DebugMenuEnabled is also forwarded to a domain that already exists, so the other modes must
    ''' be set before Initialize to take effect.
    ''' </summary>
    Private _debugMenuEnabled As Boolean
    Private _displayBetaString As Boolean
    Private _inEditMode As Boolean
    Private _inTestMode As Boolean
    Private _inDeveloperMode As Boolean
    Private _inEmulationMode As Boolean

#Region "Members of the plugins"

    Public MustOverride ReadOnly Property Name As String Implements IBaseDevicePlugin.Name

    Public MustOverride ReadOnly Property ConnList As ConnectionMethod Implements IBaseDevicePlugin.ConnList

    ''' <summary>
    ''' Start calls this overload when Initialize received connection parameters instead of a
    ''' connection.
    ''' </summary>
    Public MustOverride Function CreateDomain(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form) As BaseDomain

    Public MustOverride Function CreateDomain(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form, ByVal connection As IConnection) As BaseDomain

    ''' <summary>
    ''' False: the shell shows the child form right after Initialize. True: the domain shows its
    ''' view once its initialization is complete.
    ''' </summary>
    Public Overridable ReadOnly Property WaitForInitializationComplete As Boolean Implements IBaseDevicePlugin.WaitForInitializationComplete
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property SupportedLanguages As List(Of String) Implements IBaseDevicePlugin.SupportedLanguages
        Get
            ' Each read returns a new empty list unless a plugin overrides this property.
            Return New List(Of String)
        End Get
    End Property

#End Region

#Region "IBaseDevicePlugin"

    Public WriteOnly Property DebugMenuEnabled As Boolean Implements IBaseDevicePlugin.DebugMenuEnabled
        Set(value As Boolean)
            _debugMenuEnabled = value
            ' The value is stored for a later Start and also applied at once to a live domain.
            If _domain IsNot Nothing Then _domain.DebugMenuEnabled = value
        End Set
    End Property

    Public WriteOnly Property DisplayBetaString As Boolean Implements IBaseDevicePlugin.DisplayBetaString
        Set(value As Boolean)
            _displayBetaString = value
        End Set
    End Property

    Public WriteOnly Property InEditMode As Boolean Implements IBaseDevicePlugin.InEditMode
        Set(value As Boolean)
            _inEditMode = value
        End Set
    End Property

    Public WriteOnly Property InTestMode As Boolean Implements IBaseDevicePlugin.InTestMode
        Set(value As Boolean)
            _inTestMode = value
        End Set
    End Property

    Public WriteOnly Property InDeveloperMode As Boolean Implements IBaseDevicePlugin.InDeveloperMode
        Set(value As Boolean)
            _inDeveloperMode = value
        End Set
    End Property

    Public WriteOnly Property InEmulationMode As Boolean Implements IBaseDevicePlugin.InEmulationMode
        Set(value As Boolean)
            _inEmulationMode = value
        End Set
    End Property

    Public ReadOnly Property ChildFormIdentifier As String Implements IBaseDevicePlugin.ChildFormIdentifier
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property GetLastMRUPath As String Implements IBaseDevicePlugin.GetLastMRUPath
        Get
            ' Before Initialize there is no host, so this is the empty string.
            If _host Is Nothing Then Return String.Empty
            Return _host.LastMRUPath
        End Get
    End Property

    Public ReadOnly Property ControllerTitle As String Implements IBaseDevicePlugin.ControllerTitle
        Get
            ' Until a domain exists, the title falls back to the plugin's Name.
            If _domain Is Nothing Then Return Name
            Return _domain.ControllerTitle
        End Get
    End Property

    Public ReadOnly Property DeviceState As ccTool.App.ControllerState Implements IBaseDevicePlugin.DeviceState
        Get
            If _domain Is Nothing Then Return Nothing
            Return _domain.DeviceState
        End Get
    End Property

    ''' <summary>
    ''' True when the domain could not be created or its initialization was cancelled.
    ''' </summary>
    Public ReadOnly Property Aborted As Boolean Implements IBaseDevicePlugin.Aborted
        Get
            Return _aborted
        End Get
    End Property

    Public ReadOnly Property Domain As IApplication Implements IBaseDevicePlugin.Domain
        Get
            Return _domain
        End Get
    End Property

    ''' <summary>
    ''' Start sets this to Initializing. It becomes Valid when the domain reports a successful
    ''' initialization, and Closing on a failure, a cancel, or a close the host lets through.
    ''' </summary>
    Public Property PluginState As PluginState Implements IBaseDevicePlugin.PluginState

    Public Sub Initialize(ByVal host As IMainShellHost, ByVal childFormIdentifier As String, ByVal connectionParms As IConnectionParms) Implements IBaseDevicePlugin.Initialize
        Start(host, childFormIdentifier, Nothing, connectionParms)
    End Sub

    Public Sub Initialize(ByVal host As IMainShellHost, ByVal childFormIdentifier As String, ByVal connection As IConnection) Implements IBaseDevicePlugin.Initialize
        Start(host, childFormIdentifier, connection, Nothing)
    End Sub

    Public Sub ShowChildForm(ByVal owner As Form) Implements IBaseDevicePlugin.ShowChildForm
        ' ShowChildForm and ShellCommand do nothing while no domain exists.
        If _domain IsNot Nothing Then _domain.ShowMainView(owner)
    End Sub

    Public Sub ShellCommand(ByVal command As ShellCommands.Command) Implements IBaseDevicePlugin.ShellCommand
        If _domain IsNot Nothing Then _domain.ProcessShellCommand(command)
    End Sub

    Public Sub UpdateDeviceMRU(ByVal fileName As String) Implements IBaseDevicePlugin.UpdateDeviceMRU
        If _host IsNot Nothing Then _host.UpdateMRUList(fileName)
    End Sub

#End Region

    ''' <summary>
    ''' Creates the domain on the shell's form (with the connection when one is given, else with
    ''' its parameters) and starts its initialization. A failure is shown and marks the plugin
    ''' Aborted, so the shell drops it.
    ''' </summary>
    Private Sub Start(host As IMainShellHost, identifier As String, connection As IConnection, connectionParms As IConnectionParms)
        ' All state is reset before the domain is created, so a repeated Initialize starts clean.
        _host = host
        _identifier = identifier
        _aborted = False
        PluginState = PluginState.Initializing
        ' The owner is Nothing when the host is not a Form. It serves both as the domain's parent
        ' form and as the owner of the error message.
        Dim owner As Form = TryCast(host, Form)
        _initializing = True
        Try
            If connection IsNot Nothing Then
                _domain = CreateDomain(ShellUtils.ccToolWrapper, owner, connection)
            Else
                _domain = CreateDomain(ShellUtils.ccToolWrapper, owner)
                ' The connection parameters are set after creation and before the Initialize
                ' command, so the domain has them when it starts.
                _domain.ConnectionParms = connectionParms
            End If
            ' ID, shell version, debug menu and modes are all copied before the Initialize command
            ' is sent, so the domain's initialization sees them.
            _domain.ID = identifier
            _domain.MainShellVersion = host.MainShellVersion
            _domain.DebugMenuEnabled = _debugMenuEnabled
            With _domain.ProgramData
                .DisplayBetaString = _displayBetaString
                .InEditMode = _inEditMode
                .InTestMode = _inTestMode
                .InDeveloperMode = _inDeveloperMode
                .InEmulationMode = _inEmulationMode
            End With
            ' This is the last step. The domain may raise DomainInitialized during this call or
            ' later.
            _domain.ProcessShellCommand(ShellCommands.Command.Initialize)
        Catch ex As Exception
            ' Any exception from creation, setup or the Initialize command lands here. The plugin
            ' is then marked Aborted and Closing, and the error is shown over the owner.
            log.Error(ex)
            _aborted = True
            PluginState = PluginState.Closing
            CustomMessageBoxController.ShowMessage(owner, ex.Message, ex.ToString, Name, MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
        Finally
            ' The Finally block clears the flag on success and failure alike.
            _initializing = False
        End Try
    End Sub

#Region "Domain events"

    Private Sub _domain_DomainInitialized(cancel As Boolean) Handles _domain.DomainInitialized
        ' A cancel raised during Start only marks the plugin, and the shell reads Aborted after
        ' Initialize returns. A later cancel is reported to the host as a closing child form.
        If cancel Then
            _aborted = True
            PluginState = PluginState.Closing
            ' Once Initialize has returned, the shell learns of the failure as a closing child.
            If Not _initializing Then _host.ChildFormClosing(_identifier, New CancelEventArgs())
        Else
            ' State becomes Valid before the host is told, so the host sees the final state when
            ' it is notified.
            PluginState = PluginState.Valid
            _host.PluginInitializationComplete(_identifier)
        End If
    End Sub

    Private Sub _domain_MainViewActivated(connected As Boolean) Handles _domain.MainViewActivated
        ' The host gets the identifier and the connected flag as the domain reports them.
        _host.ChildFormActivated(_identifier, connected)
    End Sub

    Private Sub _domain_MainViewClosing(e As CancelEventArgs) Handles _domain.MainViewClosing
        ' The host is asked first and may set e.Cancel. The state turns to Closing only when the
        ' close goes ahead.
        _host.ChildFormClosing(_identifier, e)
        If Not e.Cancel Then PluginState = PluginState.Closing
    End Sub

    Private Sub _domain_DeviceMRUUpdated(fileName As String, keyType As MRU_KeyType) Handles _domain.DeviceMRUUpdated
        ' Only the file name is passed on to the host; keyType is not used here.
        _host.UpdateMRUList(fileName)
    End Sub

#End Region

End Class
