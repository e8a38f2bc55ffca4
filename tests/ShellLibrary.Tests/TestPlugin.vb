Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces

' A device plug-in as the shell finds them: a version check and a Startup on BaseStartup.

Public NotInheritable Class TestVersionCheck
    Implements IVersionCheck

    ''' <summary>
    ''' "Test Device" is the device name the plug-in test expects FindPlugins to report.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IVersionCheck.Name
        Get
            Return "Test Device"
        End Get
    End Property

    ''' <summary>
    ''' The shell version the plug-in is built for; the start test expects shell version 1 to match
    ''' it and shell version 2 to give PluginOlder.
    ''' </summary>
    Public ReadOnly Property ShellCCVersion As Integer Implements IVersionCheck.ShellCCVersion
        Get
            Return 1
        End Get
    End Property
End Class

''' <summary>
''' FindPlugins is expected to report this class by its full name, with an Ethernet connection and
''' as the default plug-in.
''' </summary>
Public NotInheritable Class TestStartup
    Inherits BaseStartup
    Implements IDevicePlugin

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Test Device"
        End Get
    End Property

    Public Overrides ReadOnly Property ConnList As ConnectionMethod
        Get
            Return ConnectionMethod.Ethernet
        End Get
    End Property

    ''' <summary>
    ''' No test opens a device, so both CreateDomain overloads throw and any call to them shows at
    ''' once.
    ''' </summary>
    Public Overrides Function CreateDomain(ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool, mdiParent As Form) As BaseDomain
        Throw New NotSupportedException()
    End Function

    Public Overrides Function CreateDomain(ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool, mdiParent As Form, connection As IConnection) As BaseDomain
        Throw New NotSupportedException()
    End Function

    Public ReadOnly Property IsDefaultPlugin As Boolean Implements IDevicePlugin.IsDefaultPlugin
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Neither overload ever selects this plug-in for a connection.
    ''' </summary>
    Public Function IsSelectedPlugin(connection As IConnection) As Boolean Implements IDevicePlugin.IsSelectedPlugin
        Return False
    End Function

    Public Function IsSelectedPlugin(ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool, connectionParms As IConnectionParms) As Boolean Implements IDevicePlugin.IsSelectedPlugin
        Return False
    End Function
End Class
