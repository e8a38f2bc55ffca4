' Registers the DECS-2100 as a device plugin. The shell uses it to decide whether a connection or
' a configuration file belongs to this product, and then to build a Domain for it. Matching relies
' on the controller type "ECM2" together with the connection method flags in ConnList.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces

''' <summary>
''' Public interface to the DECS-2100 package
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class Startup
    Inherits ShellLibrary.BaseStartup
    Implements IDevicePlugin

    ''' <summary>
    ''' Controller type string that identifies a device or file handled by this plugin.
    ''' </summary>
    Const ECM2 = "ECM2"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property ConnList As ConnectionMethod
        Get
            Return ConnectionMethod.DECS2100
        End Get
    End Property

    Public Overrides Function CreateDomain(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form) As MainLibrary.BaseDomain
        Return New Domain(ccTool, mdiParent)
    End Function

    Public Overrides Function CreateDomain(ByVal ccTool As ccTool.Shell.IccTool, ByVal mdiParent As Form, ByVal connection As Communications.IConnection) As MainLibrary.BaseDomain
        Return New Domain(ccTool, mdiParent, connection)
    End Function

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DECS-2100"
        End Get
    End Property

    Public Overrides ReadOnly Property WaitForInitializationComplete As Boolean
        Get
            Return True
        End Get
    End Property

#Region "IDevicePlugin"

    ReadOnly Property IsDefaultPlugin As Boolean Implements IDevicePlugin.IsDefaultPlugin
        Get
            Return True
        End Get
    End Property

    Function IsSelectedPlugin(connection As IConnection) As Boolean Implements IDevicePlugin.IsSelectedPlugin

        Dim isSelected As Boolean = False

        ' The connection method is combined bitwise with ConnList, so any shared flag counts. Both
        ' that flag match and an ECM2 controller type are required.
        If CBool(connection.ConnectionParms.ConnectionMethod And ConnList) AndAlso
            connection.ControllerType = ECM2 Then
            isSelected = True

            ' Side effect: a matched connection is switched to require logon.
            connection.ConnectionParms.EnableLogon = True
        End If

        Return isSelected
    End Function

    Function IsSelectedPlugin(ccTool As ccTool.Shell.IccTool, connectionParms As IConnectionParms) As Boolean Implements IDevicePlugin.IsSelectedPlugin
        Trace.WriteLine("Checking DECS-2100 plugin")

        Dim isSelected As Boolean = False

        ' A configuration opened from disk is selected only when the controller type read from it
        ' is ECM2.
        If connectionParms.ConnectionMethod = Communications.ConnectionMethod.File AndAlso
            connectionParms.ConnectionCommand = Communications.ConnectionCommand.FromFile Then
            isSelected = (ccTool.GetControllerType(connectionParms.FileName) = ECM2)

        ElseIf connectionParms.ConnectionMethod = Communications.ConnectionMethod.File Then
            ' Any other file-based method is accepted without checking a controller type.
            isSelected = True

        ElseIf CBool(connectionParms.ConnectionMethod And ConnList) Then
            ' A live connection is opened only to read the controller type, and it is disposed
            ' before the method returns.
            Using connection = New ModbusConnection(connectionParms)
                If connection IsNot Nothing Then
                    If connection.ControllerType = ECM2 Then
                        isSelected = True
                    End If
                End If
            End Using
        End If

        Return isSelected
    End Function
#End Region

    Public Overrides ReadOnly Property SupportedLanguages() As List(Of String)
        Get
            ' A new list is returned on each read, so callers may change it without affecting
            ' later reads.
            Return New List(Of String)({"fr", "es", "ru"})
        End Get
    End Property
End Class
