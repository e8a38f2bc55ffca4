' Makes a click button that returns its value to False on its own. Each click starts a one-shot
' timer, and when the timer elapses it pushes "False" through Fnvalchanged. The delay comes from
' ResetIntervalMsec and defaults to 250 ms.
Imports System.Timers
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities

Partial Public Class EZAutoResetButton
   Inherits EZButtonClick

   Private _timer As Timer
   Private _interval As TimeSpan = TimeSpan.FromMilliseconds(250)
   Private _timerStopped As Boolean = False

   <Description("Delay after which the control value is automatically reset to False")> _
   <Category("Basler Properties")> _
   <Browsable(True)> _
   Public Property ResetIntervalMsec() As Double
      Get
         Return _interval.TotalMilliseconds
      End Get

      Set(ByVal value As Double)
         _interval = TimeSpan.FromMilliseconds(value)
      End Set
   End Property

   Protected Overrides Sub OnAfterButtonClick(ByVal sender As Object, ByVal e As EventArgs)
      StartTimer()
      MyBase.OnAfterButtonClick(sender, e)
   End Sub

   ''' <summary>
   ''' Creates the timer on first use and reuses it afterward. A click while the timer is still
   ''' running does not restart it. A changed interval takes effect only on the next start.
   ''' </summary>
   Public Overridable Sub StartTimer()
      If _timer Is Nothing Then
         _timer = New Timer()
         With _timer
            .AutoReset = False
            .Interval = _interval.TotalMilliseconds
            ' Raises Elapsed on this control's UI thread, so Fnvalchanged runs there.
            .SynchronizingObject = Me
            AddHandler .Elapsed, AddressOf Timer_Elapsed
            .Start()
         End With
      ElseIf _timer.Enabled = False Then
         With _timer
            .Interval = _interval.TotalMilliseconds
            .Enabled = True
         End With
      End If
   End Sub

   Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs)
      ' When _timerStopped is True, the elapsed event does nothing.
      If _timerStopped Then Return
      Fnvalchanged.Invoke(Boolean.FalseString, Me)
   End Sub
End Class
