''' <summary>
''' Converts between a device's 62-byte Ethernet settings block and EthernetConfiguration, with
''' 16-bit fields in network byte order. The layout is MAC at bytes 0-5, media word at 6-7, IP at
''' 8-11, gateway at 12-15, subnet at 16-19, address method at 20-21, protocol at 22, then padding;
''' Parse does not read bytes 23-61.
''' </summary>
Friend NotInheritable Class EthernetConfigurationFactory

    Private Sub New()
    End Sub

    Public Shared Function Parse(ByVal dataList As List(Of Byte)) As EthernetConfiguration
        'check the data length
        If dataList.Count <> 62 Then
            ' Any length other than 62 returns Nothing rather than a partly filled object.
            Return Nothing
        End If
        'setup data conversion
        Dim result As New EthernetConfiguration
        Dim data As Byte() = dataList.ToArray

        'Bytes 0-5 for MAC
        Dim macBytes As Byte() = New Byte(5) {}
        dataList.CopyTo(0, macBytes, 0, 6)
        result.MAC_Address = New Net.NetworkInformation.PhysicalAddress(macBytes)

        'Bytes 6-7  for Media Type
        result.MediaType = CType(Convert.ToInt16(System.Net.IPAddress.NetworkToHostOrder(BitConverter.ToInt16(data, 6))), Basler.BESTCOMSPro.Communications.EthernetMediaType)
        ' Media type and Ethernet mode are both decoded from the same word at bytes 6-7.
        ' BitConverter reads in machine order and NetworkToHostOrder swaps it on a little-endian
        ' machine, so bytes 00 02 give 2.
        result.EthernetMode = CType(Convert.ToInt16(System.Net.IPAddress.NetworkToHostOrder(System.BitConverter.ToInt16(data, 6))), Basler.BESTCOMSPro.Communications.EthernetMode)

        'IP Address
        Dim ipBytes = New Byte(3) {}
        dataList.CopyTo(8, ipBytes, 0, 4)
        result.IP_Address = New Net.IPAddress(ipBytes)

        'gw address
        dataList.CopyTo(12, ipBytes, 0, 4)
        result.GatewayAddress = New Net.IPAddress(ipBytes)

        'subnet
        dataList.CopyTo(16, ipBytes, 0, 4)
        result.SubNetMask = New Net.IPAddress(ipBytes)
        'ip address method
        result.IP_AddrMethod = CType(Convert.ToInt16(System.Net.IPAddress.NetworkToHostOrder(System.BitConverter.ToInt16(data, 20))), Basler.BESTCOMSPro.Communications.IPAddressMethod)
        'protocol
        result.Protocol = CType(data(22), Basler.BESTCOMSPro.Communications.ApplicationProtocol)

        Return result
    End Function

    ''' <summary>
    ''' Writes the same layout back: 6+2+4+4+4+2+1 = 23 bytes plus 39 zeros makes 62, which holds
    ''' only for a 6-byte MAC and IPv4 addresses. Only MediaType fills bytes 6-7; EthernetMode is
    ''' not written.
    ''' </summary>
    Public Shared Function DeParse(ByVal config As EthernetConfiguration) As List(Of Byte)
        Dim result As New List(Of Byte)

        'bytes 0-5 MAC
        result.AddRange(config.MAC_Address.GetAddressBytes)

        'bytes 6,7 media control
        result.AddRange(BitConverter.GetBytes(System.Net.IPAddress.NetworkToHostOrder(CShort(config.MediaType))))

        'IP Address, 4 bytes
        result.AddRange(config.IP_Address.GetAddressBytes)

        'Gateway Address
        result.AddRange(config.GatewayAddress.GetAddressBytes)

        'Subnet Mask
        result.AddRange(config.SubNetMask.GetAddressBytes)

        'IP Address method
        result.AddRange(BitConverter.GetBytes(System.Net.IPAddress.NetworkToHostOrder(CShort(config.IP_AddrMethod))))

        'APPLICATION layer
        result.Add(CByte(config.Protocol))

        'pad the remaining 39 bytes
        For bytes As Int32 = 1 To 39
            result.Add(CByte(0))
        Next

        Return result
    End Function

End Class
