' A start/stop toggle control. Clicking the control, its button or its status label switches
' between stopped (Tag 0, image 0, grey status, StoppedText) and started (Tag 1, image 1, green
' status, StartedText), raising ButtonDisabled or ButtonEnabled. If SetDelay has registered a
' callback, starting first shows a yellow loading status. It then polls that callback on a
' background thread until it returns True or the timeout runs out. Results from that thread are
' marshalled to the UI thread before EnableButton changes any controls.
Imports System.ComponentModel
Imports System.Threading

Public Class ButtonStartStop


    Event ButtonEnabled()
    Event ButtonDisabled()

    Private _Simulate As Boolean = False
    Private _startedText As String
    Private _delayedEnabledFn As ButtonStartStopDelayedEnabledDelegate
    Private _delayedEnabledStatusText As String
    Private _delayTimeout As Integer
    Private _stoppedText As String
    ''' <summary>
    ''' True while a delayed start is polling, so ChangeEnable ignores further clicks; EnableButton
    ''' clears it.
    ''' </summary>
    Private _delayRunning As Boolean = False

    ' Run code after tunc up update, because once the time is up it causes and exception by drawing the status to the screen
    ' even thought on a thread.
    Delegate Function ButtonStartStopDelayedEnabledDelegate() As Boolean


    Public Property Simulate As Boolean
        Get
            Return _Simulate
        End Get
        Set(value As Boolean)
            _Simulate = value
        End Set
    End Property

    <Category("Customize")> _
     <DefaultValue("")> _
    <Localizable(True)> _
    Public Property StartedText As String
        Get
            Return _startedText
        End Get
        Set(value As String)
            _startedText = value
        End Set
    End Property


        <Category("Customize")> _
         <DefaultValue("")> _
        <Localizable(True)> _
        Public Property StoppedText As String
        Get
            Return _stoppedText
        End Get
        Set(value As String)
            _stoppedText = value
        End Set
    End Property

    Public Sub SetText(ByVal txt As String)
        uiStatus.Text = txt
    End Sub
    ''' <summary>
    ''' timeOut is roughly in seconds, because MonitorDelay polls the callback four times a second.
    ''' </summary>
    Public Sub SetDelay(fn As ButtonStartStopDelayedEnabledDelegate, statusText As String, Optional timeOut As Integer = 10)
        _delayedEnabledStatusText = statusText
        _delayedEnabledFn = fn
        _delayTimeout = timeOut
    End Sub

    Public Sub EnableButton(enable As Boolean)

        _delayRunning = False
        If enable Then
            uiStatus.Image = Nothing
            uibtnStartStop.ImageIndex = 1
            ' Tag is the state flag ChangeEnable reads: 1 means started, 0 means stopped.
            Me.Tag = 1
            uiStatus.BackColor = Color.GreenYellow
            uiStatus.Text = _startedText
            Refresh()

            RaiseEvent ButtonEnabled()
        Else
            uiStatus.Image = Nothing
            uibtnStartStop.ImageIndex = 0
            Me.Tag = 0
            uiStatus.BackColor = Color.Gainsboro
            uiStatus.Text = _stoppedText
            RaiseEvent ButtonDisabled()
        End If

    End Sub

    Private Sub EnableDelay()
        uibtnStartStop.ImageIndex = 0
        uiStatus.BackColor = Color.Yellow
        uiStatus.Text = _delayedEnabledStatusText
        uiStatus.Image = picLoading.Image
        Refresh()
    End Sub
    Private Sub ChangeEnable()
        If _delayRunning Then Return
        ' Tag starts as Nothing, which CInt turns into 0, so the first click starts.
        If CInt(Me.Tag) = 0 Then
            If _delayedEnabledFn IsNot Nothing Then
                _delayRunning = True
                EnableDelay()
                Dim thd As New Thread(AddressOf MonitorDelay)
                thd.IsBackground = True
                thd.Start()
            Else
                EnableStartButton()
            End If
        Else
            EnableStopButton()
        End If
    End Sub


    Private Sub ButtonStartStop_Load(sender As Object, e As EventArgs) Handles Me.Load
        uiStatus.Text = _stoppedText
    End Sub

    Private Sub ButtonStartStop_Click(sender As Object, e As EventArgs) Handles Me.Click, uibtnStartStop.Click, uiStatus.Click
        ChangeEnable()
    End Sub


    Private Sub MonitorDelay()

        ' Makes 4*(timeout-1)+1 polls 250 ms apart; the default 10 gives 37 polls, about 9.25 s. A
        ' timeout of 0 or less skips polling. The callback runs on this background thread, not the
        ' UI thread.
        For i As Integer = 0 To 4 * (_delayTimeout - 1)
            If _delayedEnabledFn.Invoke Then
                EnableStartButton()
                Return
            End If
            Threading.Thread.Sleep(250)
        Next
        ' Check if simulate so the user can start and stop parts of the interface.
        If Simulate = True Then
            EnableStartButton()
            Return
        End If


        EnableStopButton()

    End Sub
    Private Sub EnableStartButton()
        ' The polling thread may finish after the control is closed, and BeginInvoke needs a live
        ' window handle.
        If Me.IsDisposed OrElse Me.Disposing OrElse Not Me.IsHandleCreated Then Return
        If Me.InvokeRequired Then
            Try
                BeginInvoke(New MethodInvoker(AddressOf EnableStartButton))
            Catch ex As InvalidOperationException
                ' The control was closed while the delay was polling.
            End Try
        Else
            EnableButton(True)
        End If
    End Sub
    Private Sub EnableStopButton()
        If Me.IsDisposed OrElse Me.Disposing OrElse Not Me.IsHandleCreated Then Return
        If Me.InvokeRequired Then
            Try
                BeginInvoke(New MethodInvoker(AddressOf EnableStopButton))
            Catch ex As InvalidOperationException
                ' The control was closed while the delay was polling.
            End Try
        Else
            EnableButton(False)
        End If
    End Sub

End Class
