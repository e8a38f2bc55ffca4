' Drives periodic screen refreshes for registered controllers from one 500 ms one-shot timer. Each
' tick advances a shared counter. A controller with auto refresh on is refreshed when that counter
' is a multiple of its own interval counted in ticks. The handler restarts the timer only after it
' finishes, so ticks never overlap.
Imports System.Collections.Concurrent
Imports System.Threading
Imports Basler.TracerX

Public Class AutoRefreshController
    Implements IDisposable

#Region "Private Variables"

    ''' <summary>
    ''' Used as a concurrent set, where the Integer value is only a placeholder.
    ''' </summary>
    Private ReadOnly _registeredControllers As ConcurrentDictionary(Of BaseController, Integer) = New ConcurrentDictionary(Of BaseController, Integer)()

    ''' <summary>
    ''' AutoReset is off, so the Elapsed handler restarts the timer itself.
    ''' </summary>
    Private WithEvents _autoRefreshTimer As New Timers.Timer With {.Interval = 500, .AutoReset = False}
    Private _autoRefreshCounter As Integer
    Private _enabled As Boolean

    Private ReadOnly _syncLock As New Object()

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.AutoRefreshController")

#End Region

#Region "Properties"

    ''' <summary>
    ''' Setting False does not stop the timer, so ticks keep firing but skip all refresh work.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            SyncLock _syncLock
                _enabled = value
                If value = True Then
                    _autoRefreshTimer.Start()
                End If
            End SyncLock
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' TryAdd ignores duplicate keys, so registering a controller twice leaves it registered once.
    ''' </summary>
    Public Sub Register(ByVal controller As BaseController)

        _registeredControllers.TryAdd(controller, 1)

    End Sub

    Public Sub Unregister(ByVal controller As BaseController)
        Dim value As Integer

        _registeredControllers.TryRemove(controller, value)

    End Sub

#End Region

#Region "Private Methods"

    Private Sub _autoRefreshTimer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles _autoRefreshTimer.Elapsed

        Try
            If Enabled Then
                Me._autoRefreshTimer.Stop()
                ' Iterates a snapshot, so concurrent Register or Unregister calls do not disturb
                ' the loop.
                For Each controller In _registeredControllers.ToArray()
                    Dim tempController As BaseController
                    tempController = controller.Key

                    If Not tempController Is Nothing Then
                        If tempController.AutoRefreshEnabled = True Then
                            ' Calculate auto refresh interval
                            Dim autoRefreshInterval = CInt(Math.Ceiling(tempController.AutoRefreshTimeIntervalMS / 500))
                            If _autoRefreshCounter Mod autoRefreshInterval = 0 Then
                                tempController.UpdateScreenThreadSafe()
                            End If
                        End If
                    End If
                Next

                Me._autoRefreshCounter += 1
                ' Wraps the counter back to 0 only at Integer.MaxValue, so it never overflows.
                If _autoRefreshCounter = Integer.MaxValue Then
                    _autoRefreshCounter = 0
                End If
            End If
        Finally

            ' Runs even when Enabled is False or a refresh throws, which keeps the tick cycle
            ' going.
            Me._autoRefreshTimer.Start()
        End Try
    End Sub

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)

        ' The timer is released here rather than in Dispose(Boolean).
        If _autoRefreshTimer IsNot Nothing Then
            _autoRefreshTimer.Dispose()
            _autoRefreshTimer = Nothing
        End If
    End Sub
#End Region

End Class
