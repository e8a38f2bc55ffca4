Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities

Namespace Devices

    ''' <summary>
    ''' Writes a copied value into a device: a block's or a port's user description, or an
    ''' input's assignment, in the given configuration.
    ''' </summary>
    Friend NotInheritable Class DeviceServices

        Private Sub New()
        End Sub

        Public Shared Sub UpdateUserDescription(device As IDevice, config As ConfigType, blockNumber As Integer, description As String)
            device.GetBlock(blockNumber).UserDescription(config) = description
        End Sub

        Public Shared Sub UpdateUserDescription(device As IDevice, config As ConfigType, blockNumber As Integer, portNumber As Integer, portType As PortType, description As String)
            device.GetPort(blockNumber, portNumber, portType).UserDescription(config) = description
        End Sub

        Public Shared Sub UpdateAssignment(device As IDevice, config As ConfigType, blockNumber As Integer, portNumber As Integer, portType As PortType, assignment As IAssignment)
            DirectCast(device.GetPort(blockNumber, portNumber, portType), IBlockInput).SetAssignment(config, assignment)
        End Sub

    End Class

End Namespace
