Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications

' The two test classes' windows measure and draw text through libgdiplus, whose one pango font map is not safe for two
' threads at once (a test host crash: malloc(): unaligned tcache chunk detected): the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
