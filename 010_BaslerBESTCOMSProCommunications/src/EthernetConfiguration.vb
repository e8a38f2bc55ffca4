''' <summary>
''' Holds a device's Ethernet settings (MAC, IPv4 addresses, media type, mode, addressing method and
''' protocol), which EthernetConfigurationFactory reads from and writes to 62 bytes; Protocol
''' defaults to RTU.
''' </summary>
Public Class EthernetConfiguration

    Public Property MAC_Address() As Net.NetworkInformation.PhysicalAddress
    Public Property IP_Address() As Net.IPAddress
    Public Property GatewayAddress() As Net.IPAddress
    Public Property SubNetMask() As Net.IPAddress
    Public Property MediaType() As EthernetMediaType
    Public Property EthernetMode() As EthernetMode
    Public Property IP_AddrMethod() As IPAddressMethod
    Public Property Protocol() As ApplicationProtocol = ApplicationProtocol.RTU
    Public Property IsReadOnly() As Boolean = False

End Class
