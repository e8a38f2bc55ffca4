' Acts as the device plugin entry point. It creates domains for a connection, reports the plugin
' name and languages, and decides whether a connection belongs to this plugin. Selection accepts
' simulator and offline cases and otherwise matches a controller type against the BCM, ECM and
' FCIM constants. The type comes from the live connection, from an offline file, or from a Modbus
' query opened just for the check.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports Basler.BESTCOMSPro.ccTool.Shell
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
Imports Basler.BESTCOMSPro.MainLibrary

Public NotInheritable Class Startup
    Inherits BaseStartup
    Implements Interfaces.IDevicePlugin

    Private Const ECM As String = "ECM"
    Private Const FCIM As String = "FCIM"
    Private Const BCM As String = "BCM"

    ''' <summary>
    ''' Also used as a bit mask in IsSelectedPlugin to decide which connection methods warrant
    ''' querying a device.
    ''' </summary>
    Public Overrides ReadOnly Property ConnList() As ConnectionMethod
        Get
            Return ConnectionMethod.EthernetDevice
        End Get
    End Property

    Public Overrides Function CreateDomain(ByVal ccTool As IccTool, ByVal mdiParent As System.Windows.Forms.Form) As BaseDomain
        Return New Domain(ccTool, mdiParent)
    End Function

    Public Overrides Function CreateDomain(ByVal ccTool As IccTool, mdiParent As System.Windows.Forms.Form, connection As Communications.IConnection) As BaseDomain
        Return New Domain(ccTool, mdiParent, connection)
    End Function


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ECS-2100"
        End Get
    End Property

    Public Overrides ReadOnly Property WaitForInitializationComplete() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsDefaultPlugin As Boolean Implements IDevicePlugin.IsDefaultPlugin
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Simulator and offline connections are always accepted. Any other connection is accepted only
    ''' when its reported controller type equals one of the three constants.
    ''' </summary>
    Public Overloads Function IsSelectedPlugin(ByVal connection As IConnection) As Boolean Implements IDevicePlugin.IsSelectedPlugin
        Dim ret As Boolean = False
        If connection.ConnectionParms.ConnectionMethod = ConnectionMethod.Simulator OrElse _
            connection.ConnectionParms.ConnectionMethod = ConnectionMethod.Offline Then
            ret = True
        Else
            Select Case connection.ControllerType
                Case BCM, ECM, FCIM
                    ret = True
            End Select
        End If
        Return ret
    End Function

    Public Overloads Function IsSelectedPlugin(ByVal ccTool As IccTool, ByVal connectionParms As IConnectionParms) As Boolean Implements IDevicePlugin.IsSelectedPlugin
        Trace.WriteLine("Checking ECS-2100 plugin")
        Dim ret As Boolean = False
        ' For an offline file, the controller type is read from the file itself instead of from a
        ' device.
        If connectionParms.ConnectionMethod = ConnectionMethod.File AndAlso _
            connectionParms.ConnectionCommand = ConnectionCommand.OpenOfflineFile Then
            'offline file so check controller type of file 
            Dim controllerType As String = ccTool.GetControllerType(connectionParms.FileName)
            Select Case controllerType
                Case BCM, ECM, FCIM
                    ret = True
            End Select
        ElseIf connectionParms.ConnectionMethod = ConnectionMethod.Simulator Then
            ret = True
        ElseIf (CInt(connectionParms.ConnectionMethod) And CInt(ConnList)) > 0 Then
            If connectionParms.ConnectionMethod = ConnectionMethod.Simulator Then
                ret = True
            Else
                ' Opens a temporary connection only to read the controller type; Using closes it
                ' before returning.
                Using conn As New ModbusConnection(connectionParms)
                    If conn IsNot Nothing Then
                        Select Case conn.ControllerType
                            Case BCM, FCIM, ECM
                                ret = True
                        End Select
                    End If
                End Using
            End If
        End If

        Return ret
    End Function

    Public Overrides ReadOnly Property SupportedLanguages As List(Of String)
        Get
            ' Language codes offered in addition to whatever the base provides by default.
            Return New List(Of String)(New String() {"fr", "es", "ru"})
        End Get
    End Property

End Class
