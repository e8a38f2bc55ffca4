Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

''' <summary>
''' Loads the block index table, then the block list, from the device.
''' </summary>
Friend Class LoadBlocksTask
    Implements IDisposable
    Protected Const BLOCK_TABLE As String = "BLOCK INDEX"

    ' Fields
    Private ReadOnly _device As IDeviceInfo
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.LoadBlocksTask")

    ' Constructor
    Public Sub New(device As IDeviceInfo)
        _device = device
    End Sub

    ''' <summary>
    ''' Private, so the task cannot be built without a device.
    ''' </summary>
    Private Sub New()
    End Sub

    ' Methods
    Public Overridable Function LoadBlocks(token As CancellationToken) As Boolean
        Using log.VerboseCall()
            Dim result As Boolean = False

            _device.BlockIndexTable.UploadFromDevice(_device)
            ' A cancel between the two uploads throws here instead of returning False.
            token.ThrowIfCancellationRequested()
            _device.BlockList.UploadFromDevice(token, _device)

            ' Returns False if cancellation was requested during the block list upload.
            If Not token.IsCancellationRequested Then
                result = True
            End If

            Return result
        End Using
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Nothing is held to release; this only records the call.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
