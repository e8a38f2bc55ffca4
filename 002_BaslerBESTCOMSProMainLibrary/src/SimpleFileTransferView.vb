' A status window for a long-running transfer that implements IStatusView. A caller configures
' titles, messages, progress limits and an optional work delegate through InitializeStatus, then
' shows the window. The first time the window is activated, that delegate runs on a new background
' thread. The delegate receives a close callback, the form itself and the caller's state, so it
' can report progress and close the window when done. Every IStatusView member that touches
' controls marshals onto the UI thread with Invoke, so worker code may call them directly. The
' Cancel button only raises CancelTransfer; acting on it is left to subscribers.
Imports System.Drawing
Imports System.Threading
Imports Basler.BESTCOMSPro.Utilities

Friend Class SimpleFileTransferView
    Implements IStatusView

#Region "*** Events ***"

    Public Event CancelTransfer()

#End Region

#Region "*** Private Variables ***"

    Private _showingDetails As Boolean = False

    Private _cancelTransfer As Boolean = False

    ''' <summary>
    ''' The delegate we call when this window is loaded.  Presumably it is something that will take a long
    ''' time which is why we don't want to start it immediately.  However we do want it to start automatically.
    ''' </summary>
    ''' <remarks></remarks>
    Private _delegate As Utilities.WaitView.WaitViewDelegate

    ''' <summary>
    ''' The state object, if any, which we pass directly into the delegate on this object's behalf.
    ''' </summary>
    ''' <remarks></remarks>
    Private _delegateState As Object

    ''' <summary>
    ''' This object will help us properly synchronize variables that are accessed by multiple threads.
    ''' </summary>
    ''' <remarks></remarks>
    Private _lock As New Object

    ''' <summary>
    ''' This boolean tells us if this object's delegate has already been called once.
    ''' </summary>
    ''' <remarks></remarks>
    Private _delegateHasRun As Boolean

    ''' <summary>
    ''' Offers a level of control as to how we deal with progress indication. Necessary to 
    ''' eliminate the visual 0/0 during a new process.
    ''' </summary>
    ''' <remarks></remarks>
    Private _usingProgressBar As Boolean = False

    Private _status As IStatusView.StatusMessages = Nothing

#End Region

#Region "*** Public Methods ***"

    ''' <summary>
    ''' Clears both message lines and collapses the form to 30 pixels below the Show Details button
    ''' with the details box hidden. ShowView calls this, so it blanks any messages that
    ''' InitializeStatus set beforehand.
    ''' </summary>
    Public Sub Initialize()

        uiStatusMessage.Text = String.Empty
        uiStatusMessage2.Text = String.Empty
        uiCloseButton.Enabled = True
        Me.Height = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 30
        uiDetails.Visible = False

    End Sub

    ''' <summary>
    ''' Advances the bar by stepValue, capped at Maximum. For example, with Maximum 100, Value 95
    ''' and step 10, the remaining 5 is added and the bar stops at 100. Both branches of
    ''' allowRollOver end at the same value. Nothing happens unless InitializeStatus enabled the
    ''' progress bar. It touches controls directly, so it must run on the UI thread; the
    ''' one-argument overload handles marshaling.
    ''' </summary>
    Public Sub PerformProgressStep(stepValue As Integer, allowRollOver As Boolean)
        If Me._usingProgressBar Then
            Dim remainingAmount = uiProgress.Maximum - uiProgress.Value
            Dim absStep = Math.Abs(stepValue)

            If allowRollOver Then
                If remainingAmount < stepValue Then
                    ' Perform a partial step because the step overshoots the maximum
                    uiProgress.Value += remainingAmount
                Else
                    uiProgress.Value += stepValue
                End If
            ElseIf (remainingAmount <= stepValue) Then
                ' Perform a partial step because the step overshoots the maximum
                uiProgress.Value += remainingAmount
            Else
                uiProgress.Value += stepValue
            End If

            ' Forces an immediate repaint, since the UI thread may be blocked in an Invoke from
            ' the worker and not pumping paint messages.
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Appends the message plus a newline to the details box. It does no Invoke, so callers must
    ''' already be on the UI thread.
    ''' </summary>
    Public Sub UpdateDetails(message As String)

        uiDetails.Text += message
        uiDetails.Text += Environment.NewLine

    End Sub

#End Region

#Region "*** Private Methods ***"

    ''' <summary>
    ''' Raises CancelTransfer only; it does not stop the delegate thread or close the form.
    ''' </summary>
    Private Sub uiCancelButton_Click(sender As Object, e As EventArgs) Handles uiCancelButton.Click
        RaiseEvent CancelTransfer()
    End Sub

    Private Sub uiCloseButton_Click(sender As Object, e As EventArgs) Handles uiCloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Toggles the details pane and resizes the form around it. The box is placed 15 pixels below
    ''' the button, and the form ends 30 pixels below whichever control is now lowest.
    ''' </summary>
    Private Sub uiShowDetails_Click(sender As Object, e As EventArgs) Handles uiShowDetails.Click
        _showingDetails = Not _showingDetails
        If _showingDetails Then
            uiShowDetails.Text = MLString.ml_string(96, "Hide Details")
            uiDetails.Visible = True
            uiDetails.Top = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 15
            Me.Height = uiDetails.Location.Y + uiDetails.Size.Height + 30
        Else
            uiShowDetails.Text = MLString.ml_string(43, "Show Details")
            uiDetails.Visible = False
            Me.Height = uiShowDetails.Location.Y + uiShowDetails.Size.Height + 30
        End If
    End Sub

    ''' <summary>
    ''' Starts the stored delegate on a worker thread, so the window can paint before long work
    ''' begins. Activated fires each time the form regains focus. RunCode sets _delegateHasRun
    ''' first, so later activations skip the launch once the thread has started.
    ''' </summary>
    Private Sub View_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        If _delegate IsNot Nothing Then
            Dim delegateHasRun As Boolean
            SyncLock _lock
                delegateHasRun = _delegateHasRun
            End SyncLock
            If Not delegateHasRun Then
                'This delegate calls the "real" delegate, so we can set it as started in our thread before
                'actually calling the code.
                Dim thread As New System.Threading.Thread(New ThreadStart(AddressOf RunCode))
                ' Gives the worker the application's selected UI culture, so culture-dependent
                ' text produced on that thread matches the rest of the interface.
                thread.CurrentUICulture = SelectedLanguage.SelectedCulture
                thread.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form from any thread by re-invoking itself on the UI thread when needed. This is
    ''' the callback handed to the delegate.
    ''' </summary>
    Private Sub CloseForm()
        If Me.InvokeRequired Then
            Me.Invoke(New WaitView.CloseFormDelegate(AddressOf CloseForm))
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The worker thread's entry point. It records under the lock that the delegate has started,
    ''' then calls it. The call passes CloseForm as the close callback, this form as the status
    ''' target, and the state stored by InitializeStatus.
    ''' </summary>
    Private Sub RunCode()
        SyncLock _lock
            _delegateHasRun = True
        End SyncLock

        'Ignore the resharper warning... We're not calling a copy of the method pointer, just a method pointer that happens to be a variable
        'AKA "Delegates are callable entities"
        _delegate.Invoke(AddressOf Me.CloseForm, Me, _delegateState)
    End Sub

    Private Delegate Sub ProgressVisibleDelegate(state As Boolean)

    ''' <summary>
    ''' Shows or hides the bar, marshaling to the UI thread when needed. The DisplayProgress setter
    ''' uses this.
    ''' </summary>
    Private Sub SetProgressVisibleState(state As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New ProgressVisibleDelegate(AddressOf SetProgressVisibleState), state)
        Else
            uiProgress.Visible = state
        End If
    End Sub

#End Region

#Region "*** Implementation of IStatusView ***"

    Public Delegate Sub InitializeStatusDelegate(title As String, messageLine1 As String, messageLine2 As String, showProgressBar As Boolean, progressBarMax As Integer, progressBarStep As Integer, isTopMost As Boolean, theDelegate As WaitView.WaitViewDelegate, delegateState As Object)

    ''' <summary>
    ''' Omitted string arguments arrive as the "*EMPTY*" sentinel and are replaced with WaitView's
    ''' defaults, so an explicit empty string is kept as given. The method resets the bar to zero
    ''' with the new Maximum and Step. A Nothing delegate leaves any earlier delegate and state in
    ''' place. _usingProgressBar is only ever set to True here, so once a call enables the bar,
    ''' later calls passing False hide it but leave the progress methods active.
    ''' </summary>
    Public Sub InitializeStatus(
            Optional title As String = "*EMPTY*",
            Optional messageLine1 As String = "*EMPTY*",
            Optional messageLine2 As String = "*EMPTY*",
            Optional showProgressBar As Boolean = False,
            Optional progressBarMax As Integer = 100,
            Optional progressBarStep As Integer = 1,
            Optional isTopMost As Boolean = True,
            Optional theDelegate As WaitView.WaitViewDelegate = Nothing,
            Optional delegateState As Object = Nothing) Implements IStatusView.InitializeStatus

        If Me.InvokeRequired Then
            ' Re-enters on the UI thread with every argument, so each branch below runs only on
            ' the thread that owns the controls.
            Me.Invoke(New InitializeStatusDelegate(AddressOf InitializeStatus), title, messageLine1, messageLine2, showProgressBar, progressBarMax, progressBarStep, isTopMost, theDelegate, delegateState)
        Else
            If title = "*EMPTY*" Then
                title = WaitView.DEFAULT_TITLE
            End If
            If messageLine1 = "*EMPTY*" Then
                messageLine1 = WaitView.DEFAULT_MESS_LINE1
            End If
            If messageLine2 = "*EMPTY*" Then
                messageLine2 = WaitView.DEFAULT_MESS_LINE2
            End If

            Me.Text = title
            uiStatusMessage.Text = messageLine1
            uiStatusMessage2.Text = messageLine2
            uiProgress.Visible = False
            uiProgress.Maximum = progressBarMax
            uiProgress.Step = progressBarStep
            uiProgress.Value = 0
            Me.TopMost = isTopMost
            Me.FormBorderStyle = FormBorderStyle.FixedDialog

            If theDelegate IsNot Nothing Then
                _delegate = theDelegate
                _delegateState = delegateState
            End If

            If showProgressBar Then
                _usingProgressBar = True
                uiProgress.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the two-argument overload with allowRollOver False, so the step is capped at
    ''' Maximum.
    ''' </summary>
    Public Sub PerformProgressStep(Optional stepValue As Integer = -1) Implements IStatusView.PerformProgressStep
        If Me.InvokeRequired Then
            Me.Invoke(New ProgressDelegate(AddressOf PerformProgressStep), stepValue)
        Else
            ' An omitted argument (-1) steps by the bar's configured Step.
            If stepValue = -1 Then
                stepValue = uiProgress.Step
            End If
            PerformProgressStep(stepValue, False)
        End If
    End Sub

    ''' <summary>
    ''' Sets the bar back to zero. It does nothing when no progress bar was requested.
    ''' </summary>
    Public Sub ResetProgressIndication() Implements IStatusView.ResetProgressIndication
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ResetProgressIndication))
        Else
            If Me._usingProgressBar Then
                uiProgress.Value = 0
                Me.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets an absolute bar value, clamped to Maximum. For example, with Maximum 50 a value of 70
    ''' shows as 50.
    ''' </summary>
    Public Sub SetProgressValue(value As Integer) Implements IStatusView.SetProgressValue
        If Me.InvokeRequired Then
            Me.Invoke(New ProgressDelegate(AddressOf SetProgressValue), value)
        Else
            If Me._usingProgressBar Then
                If value < uiProgress.Maximum Then
                    uiProgress.Value = value
                Else
                    uiProgress.Value = uiProgress.Maximum
                End If
                Me.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the form modelessly after resetting its layout. The delegate does not start here; it
    ''' starts on the first Activated event.
    ''' </summary>
    Public Sub ShowView() Implements IStatusView.ShowView
        Me.Initialize()
        Me.Show()
    End Sub

#Region "Message Updates"

    Private Delegate Sub MessageDelegate(message As String)

    ''' <summary>
    ''' Replaces the first status line from any thread and repaints at once.
    ''' </summary>
    Public Sub UpdateMessage1(message As String) Implements IStatusView.UpdateMessage1
        If Me.InvokeRequired Then
            Me.Invoke(New MessageDelegate(AddressOf UpdateMessage1), message)
        Else
            uiStatusMessage.Text = message
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the second status line from any thread and repaints at once.
    ''' </summary>
    Public Sub UpdateMessage2(message As String) Implements IStatusView.UpdateMessage2
        If Me.InvokeRequired Then
            Me.Invoke(New MessageDelegate(AddressOf UpdateMessage2), message)
        Else
            uiStatusMessage2.Text = message
            Me.Refresh()
        End If
    End Sub

#End Region

#Region "Progress Bar Stuff"

    Private Delegate Sub ProgressDelegate(value As Integer)

    ''' <summary>
    ''' Changes Maximum even when the bar is not in use, unlike the step and value methods.
    ''' </summary>
    Public Sub UpdateProgressMax(maxValue As Integer) Implements IStatusView.UpdateProgressMax
        If Me.InvokeRequired Then
            Me.Invoke(New ProgressDelegate(AddressOf UpdateProgressMax), maxValue)
        Else
            uiProgress.Maximum = maxValue
        End If
    End Sub

    ''' <summary>
    ''' Sets the increment that PerformProgressStep uses when called without an argument.
    ''' </summary>
    Public Sub UpdateProgressStep(stepValue As Integer) Implements IStatusView.UpdateProgressStep
        If Me.InvokeRequired Then
            Me.Invoke(New ProgressDelegate(AddressOf UpdateProgressStep), stepValue)
        Else
            uiProgress.Step = stepValue
        End If
    End Sub

    ''' <summary>
    ''' The getter reads Visible directly, while the setter marshals through
    ''' SetProgressVisibleState.
    ''' </summary>
    Public Property DisplayProgress As Boolean Implements IStatusView.DisplayProgress
        Get
            Return uiProgress.Visible
        End Get
        Set(value As Boolean)
            SetProgressVisibleState(value)
        End Set
    End Property

#End Region

#Region "*** IStatusView Properties ***"

    Public ReadOnly Property Message1 As String Implements IStatusView.Message1
        Get
            Return uiStatusMessage.Text
        End Get
    End Property

    Public ReadOnly Property Message2 As String Implements IStatusView.Message2
        Get
            Return uiStatusMessage2.Text
        End Get
    End Property

    ''' <summary>
    ''' Stored for callers through the interface. Nothing in this class reads it.
    ''' </summary>
    Public Property Status As IStatusView.StatusMessages Implements IStatusView.Status
        Get
            Return _status
        End Get
        Set(value As IStatusView.StatusMessages)
            _status = value
        End Set
    End Property

    Public ReadOnly Property ThisForm As Form Implements IStatusView.ThisForm
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Safe to call from the worker thread, because CloseForm marshals to the UI thread.
    ''' </summary>
    Public Sub CloseView() Implements IStatusView.CloseView
        CloseForm()
    End Sub

#End Region

#End Region

End Class
