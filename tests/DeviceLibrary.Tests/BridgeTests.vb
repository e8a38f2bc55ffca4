Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' The Device Library's Bridge button: a connection to bridge 0 of the stand-in, as the button makes it, loads the
''' bridged device's tables through the host's bridge buffers in the same dialog the button shows.
''' </summary>
Public Class BridgeTests

    <Fact>
    Public Sub BridgeConnectionLoadsTheBridgedDevicesTables()
        Using device As New StandIn("DECS-2100")
            Dim connection As IConnection = device.Connect(bridgeNumber:=0)
            Using bridge As New Basler.BESTCOMSPro.Device.BaslerDevice() With {.Connection = connection}, dialog As New Basler.BESTCOMSPro.DeviceLibrary.LoadTableOfTablesDialog()
                Assert.Equal(DialogResult.OK, dialog.ShowDialog(Nothing, bridge))
                Assert.NotEqual(0, bridge.BlockList.Count())
            End Using
            connection.Disconnect()
        End Using
    End Sub

End Class
