Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Collections.Generic

Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Container for the necessary communication parameter to connect to a physical device
''' </summary>
''' <remarks></remarks>
Public Class ConnectionParameters

    Implements IConnectionParms

    ''' <summary>
    ''' Each transport's settings object is created by its property getter on first read, so
    ''' these fields stay Nothing until then.
    ''' </summary>
    Private _ethernetConnection As IEthernetConnection
    Private _serialConnection As ISerialConnection
    Private _remoteConnection As IRemoteConnection
    Private _usbConnection As IUSBConnection

    ''' <summary>
    ''' Created here so AlternatePaths never returns Nothing; Clone fills the copy's own list
    ''' with AddRange instead of replacing it.
    ''' </summary>
    Private _alternatePaths As List(Of Integer) = New List(Of Integer)

    ''' <summary>
    ''' If this connection is to a Basler Protection Panel with a Basler bridge, the 
    ''' Bridge Table Address (in the BPP) matching the map file being used.  
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BridgeTableAddress As UInt32 = 0 Implements IConnectionParms.BridgeTableAddress

    ''' <summary>
    ''' Connection Parameters class constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Set defaults to match previous application versions
        Me.ConnectionMethod = Communications.ConnectionMethod.None
        Me.DeviceName = "ECS-2100"
        Me.EnableLogon = False
        ' New instances wait five seconds for a reply unless ReceiveTimeout is set after
        ' construction.
        Me.ReceiveTimeout = TimeSpan.FromSeconds(5)
        Me.ViewMemoryOnly = False
        Me.FileName = String.Empty

        ' Retries are on by default, with a count of three.
        Me.AllowRetries = True
        Me.ModbusRetries = 3

        ' Bridge routing is off by default; BridgeNumber 0 only takes effect once
        ' IsBridgeConnect is set.
        Me.IsBridgeConnect = False
        Me.BridgeNumber = 0

    End Sub

    ''' <summary>
    ''' Create a copy of the connection parameter object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As Object Implements ICloneable.Clone

        ' Field-by-field copy into a fresh instance. ConnectionHost is assigned by reference,
        ' so the copy and the original share the same IHost object.
        Dim copy As New ConnectionParameters

        With copy
            .AllowRetries = Me.AllowRetries
            ' AlternatePaths is read-only, so the entries are copied into the copy's own list
            ' and later edits to one list do not change the other.
            .AlternatePaths.AddRange(Me.AlternatePaths)
            .BridgeNumber = Me.BridgeNumber
            .BridgeTableAddress = Me.BridgeTableAddress
            .ConnectionCommand = Me.ConnectionCommand
            .ConnectionHost = Me.ConnectionHost
            .ConnectionMethod = Me.ConnectionMethod
            .DeviceName = Me.DeviceName
            .EnableLogon = Me.EnableLogon
            .FileName = Me.FileName
            .IsBridgeConnect = Me.IsBridgeConnect
            .ModBusAddress = Me.ModBusAddress
            .ModBusModuleDescription = Me.ModBusModuleDescription
            .ModbusRetries = Me.ModbusRetries
            .ReceiveTimeout = Me.ReceiveTimeout
            .Valid = Me.Valid
            .ViewMemoryOnly = Me.ViewMemoryOnly

            ' Only the settings for the current ConnectionMethod are copied. The copy's other
            ' transport objects are created with their constructor defaults when first read,
            ' so an Ethernet object read on a Serial copy starts at UDP.
            Select Case Me.ConnectionMethod
                Case Communications.ConnectionMethod.Ethernet
                    .EthernetConnection().EthernetProtocol = Me.EthernetConnection.EthernetProtocol
                    .EthernetConnection().Host = Me.EthernetConnection().Host
                    .EthernetConnection().HostName = Me.EthernetConnection.HostName
                    .EthernetConnection().IPAddress = Me.EthernetConnection.IPAddress
                    .EthernetConnection().Port = Me.EthernetConnection.Port

                Case Communications.ConnectionMethod.Serial
                    .SerialConnection.BaudRate = Me.SerialConnection.BaudRate
                    .SerialConnection.ComPort = Me.SerialConnection.ComPort
                    .SerialConnection.DataBits = Me.SerialConnection.DataBits
                    .SerialConnection.Parity = Me.SerialConnection.Parity
                    .SerialConnection.StopBits = Me.SerialConnection.StopBits

                Case Communications.ConnectionMethod.USB
                    .USBConnection.DeviceGUID = Me.USBConnection.DeviceGUID

            End Select


        End With

        Return copy

    End Function

    ''' <summary>
    ''' Provide and override for the ToString function
    ''' </summary>
    ''' <returns>String representing the connection parameters</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String

        ' DeviceName is the result for any method not listed below, including None.
        Dim blah As String = Me.DeviceName

        Select Case Me.ConnectionMethod

            Case Communications.ConnectionMethod.Ethernet

                'Basler Bridge is only valid for serial (RS-422) and ethernet connections
                If IsBridgeConnect Then
                    blah = String.Format(MLString.ml_string(59, "{0} - Bridge {2}"), _
                                         Me.EthernetConnection.Host, Me.ModBusModuleDescription, Me.BridgeNumber)
                Else
                    ' "{0}" uses only the first argument, so the text is the host alone.
                    blah = String.Format("{0}", Me.EthernetConnection.Host, Me.ModBusModuleDescription)
                End If

            Case Communications.ConnectionMethod.Serial

                'Basler Bridge is only valid for serial (RS-422) and ethernet connections
                If IsBridgeConnect Then
                    ' Same layout as the Ethernet case, with the COM port in place of the
                    ' host, for example "COM3 - Bridge 1".
                    blah = String.Format(MLString.ml_string(59, "{0} - Bridge {2}"), _
                                         Me.SerialConnection.ComPort, Me.ModBusModuleDescription, Me.BridgeNumber)
                Else
                    blah = String.Format("{0}", Me.SerialConnection.ComPort, Me.ModBusModuleDescription)
                End If

            Case Communications.ConnectionMethod.OpenFile
                blah = Me.FileName

            Case Communications.ConnectionMethod.USB
                If IsBridgeConnect Then
                    ' USB uses its own localized string, with the method name as {0} and the
                    ' bridge number as {1}.
                    blah = String.Format(MLString.ml_string(60, "{0} - Bridge {1}"), Me.ConnectionMethod, Me.BridgeNumber)
                Else
                    blah = String.Format("{0}", Me.ConnectionMethod.ToString)
                End If

        End Select

        Return blah

    End Function

    ''' <summary>
    ''' Connection Method. Ethernet, Serial, etc.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ConnectionMethod As ConnectionMethod Implements IConnectionParms.ConnectionMethod

    ''' <summary>
    ''' Given with Communications message, BE1-MPC connect or Disconnect command
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ConnectionCommand As ConnectionCommand Implements IConnectionParms.ConnectionCommand

    ''' <summary>
    ''' Name of the device to connect to.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DeviceName As String Implements IConnectionParms.DeviceName

    ''' <summary>
    ''' Logon Password enabled flag
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EnableLogon As Boolean Implements IConnectionParms.EnableLogon

    ''' <summary>
    ''' Valid flag
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property [Valid] As Boolean Implements IConnectionParms.Valid

    ''' <summary>
    ''' Timeout duration when receiving communication messages
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReceiveTimeout As TimeSpan Implements IConnectionParms.ReceiveTimeout

    ''' <summary>
    ''' Flag that indicates that we will allow message retries on comm. error.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>       
    Public Property AllowRetries() As Boolean Implements IConnectionParms.AllowRetries

    ''' <summary>
    ''' BE1-MPC only ModBus Address
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ModBusAddress As Integer Implements IConnectionParms.ModBusAddress

    ''' <summary>
    ''' BE1-MPC ModBus Address Module Description
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ModBusModuleDescription As String Implements IConnectionParms.ModBusModuleDescription

    ''' <summary>
    ''' If connecting using a file, true indicates that we will only view the entire device memory,
    ''' false will validate the connection 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ViewMemoryOnly As Boolean Implements IConnectionParms.ViewMemoryOnly

    ''' <summary>
    ''' File path used to open memory file if we are using a file for the 
    ''' connection.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FileName As String Implements IConnectionParms.FileName

    ''' <summary>
    ''' Details of the connection host to connect to.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ConnectionHost As IHost Implements IConnectionParms.ConnectionHost

    ''' <summary>
    ''' Ethernet connection parameters
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property EthernetConnection As IEthernetConnection Implements IConnectionParms.EthernetConnection
        Get
            ' Reading this property never returns Nothing and always returns the same instance
            ' for this object; the serial, remote and USB getters follow the same rule.
            If _ethernetConnection Is Nothing Then
                _ethernetConnection = New EthernetConnection()
            End If
            Return _ethernetConnection
        End Get
    End Property

    ''' <summary>
    ''' Serial port connection parameters
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property SerialConnection As ISerialConnection Implements IConnectionParms.SerialConnection
        Get
            If _serialConnection Is Nothing Then
                _serialConnection = New SerialConnection()
            End If
            Return _serialConnection
        End Get
    End Property

    ''' <summary>
    ''' Remote connection parameter
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property RemoteConnection As IRemoteConnection Implements IConnectionParms.RemoteConnection
        Get
            If _remoteConnection Is Nothing Then
                _remoteConnection = New RemoteConnection()
            End If
            Return _remoteConnection
        End Get
    End Property

    ''' <summary>
    ''' USB Connection parameters
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property USBConnection As IUSBConnection Implements IConnectionParms.USBConnection
        Get
            ' Of the four transport properties, only this one is exposed through
            ' IConnectionParms.
            If _usbConnection Is Nothing Then
                _usbConnection = New USBConnection()
            End If
            Return _usbConnection
        End Get
    End Property

    ''' <summary>
    ''' Flag to determine if we are connecting through a BE1-MPC percom bridge.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsBridgeConnect As Boolean Implements IConnectionParms.IsBridgeConnect

    ''' <summary>
    ''' Number of the BE1-MPC bridge to which we are connecting if Is Bridge Connect is true. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BridgeNumber As Integer Implements IConnectionParms.BridgeNumber

    ''' <summary>
    ''' Gets or sets the Modbus Retries.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ModbusRetries As Integer Implements IConnectionParms.ModbusRetries

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers add or remove paths on this object
    ''' directly.
    ''' </summary>
    ReadOnly Property AlternatePaths As List(Of Integer) Implements IConnectionParms.AlternatePaths
        Get
            Return Me._alternatePaths
        End Get
    End Property


End Class

''' <summary>
''' Protocol defaults to UDP; Port is 0 and the string settings are Nothing until they are
''' assigned.
''' </summary>
Friend Class EthernetConnection
    Implements IEthernetConnection

    Sub New()
        ' Mimic Legacy applications to default to UDP
        Me.EthernetProtocol = Communications.EthernetProtocol.UDP
    End Sub

    Public Property EthernetProtocol As EthernetProtocol Implements IEthernetConnection.EthernetProtocol

    Public Property Host As String Implements IEthernetConnection.Host

    Public Property Port As Integer Implements IEthernetConnection.Port

    Public Property HostName As String Implements IEthernetConnection.HostName

    Public Property IPAddress As String Implements IEthernetConnection.IPAddress

End Class

Class RemoteConnection
    Implements IRemoteConnection

End Class

Class USBConnection
    Implements IUSBConnection

    Public Property DeviceGUID As String Implements IUSBConnection.DeviceGUID
End Class
