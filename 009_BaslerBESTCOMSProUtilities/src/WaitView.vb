Imports System.ComponentModel
Imports System.Threading

Partial Public Class WaitView
    Implements ICancellableStatusView

#Region "Constants"
    ''' <summary>
    ''' A constant string that can be passed to InitializeStatus to indicate that
    ''' the value of a string argument should be left unchanged.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const EMPTY As String = "*EMPTY*"

#End Region

#Region "Delegates"
    ''' <summary>
    ''' A delegate for functions that initialize this form with the given title
    ''' and progress bar setup.
    ''' </summary>
    ''' <param name="title">The title of this form.</param>
    ''' <param name="messageLine1">The top line of the two wait messages.</param>
    ''' <param name="messageLine2">The bottom line of the two wait messages.</param>
    ''' <param name="showProgressBar">Whether or not to show the progress bar.</param>
    ''' <param name="progressBarMax">The maximum value of the progress bar.</param>
    ''' <param name="progressBarStep">The step value of the progress bar.</param>
    ''' <param name="isTopMost">Whether or not this form is the top-most form.</param>
    ''' <param name="theDelegate">The delegate to run.</param>
    ''' <param name="delegateState">The state for which the delegate is to be invoked.</param>
    ''' <remarks></remarks>
    Public Delegate Sub InitializeDelegate(ByVal title As String, ByVal messageLine1 As String, ByVal messageLine2 As String, ByVal showProgressBar As Boolean, ByVal progressBarMax As Integer, ByVal progressBarStep As Integer, ByVal isTopMost As Boolean, ByVal theDelegate As WaitViewDelegate, ByVal delegateState As Object)

    ''' <summary>
    ''' A delegate for closing a form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub CloseFormDelegate()

    ''' <summary>
    ''' A delegate for functions that show a wait form.
    ''' </summary>
    ''' <param name="closeDelegate">The delegate method for canceling the wait form.</param>
    ''' <param name="view">The wait form that is about to be shown.</param>
    ''' <param name="state">The state that is being asked for.</param>
    ''' <remarks></remarks>
    Public Delegate Sub WaitViewDelegate(ByVal closeDelegate As CloseFormDelegate, ByVal view As IStatusView, ByVal state As Object)

    ''' <summary>
    ''' A delegate for showing a dialog box, or invoking a method that shows a
    ''' dialog box, on the main UI thread.
    ''' </summary>
    ''' <param name="owner">The owner of this dialog box.</param>
    ''' <returns>The result of showing the dialog box.</returns>
    ''' <remarks></remarks>
    Private Delegate Function ShowDialogDelegate(ByVal owner As System.Windows.Forms.ContainerControl) As System.Windows.Forms.DialogResult

    ''' <summary>
    ''' A delegate for setting the value of the progress bar.
    ''' </summary>
    ''' <param name="value">The value this method should set the progress bar to.</param>
    ''' <remarks></remarks>
    Private Delegate Sub ProgressDelegate(ByVal value As Integer)

    ''' <summary>
    ''' A delegate for setting the progress bar visible state.
    ''' </summary>
    ''' <param name="state">The visible state of the progress bar: True is visible.</param>
    ''' <remarks></remarks>
    Private Delegate Sub ProgressVisibleDelegate(ByVal state As Boolean)

    ''' <summary>
    ''' A delegate for setting the label text in the wait form.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Delegate Sub MessageDelegate(ByVal message As String)

#End Region

#Region "ICancellableStatus Members"

    ''' <summary>
    ''' Raised on the UI thread by the Cancel click. It does not close the form, so handlers must
    ''' stop the work and close the view themselves.
    ''' </summary>
    Public Event Cancelled As ICancellableStatusView.CancelledEventHandler Implements ICancellableStatusView.Cancelled

#End Region

#Region "Static Properties"

    Public Shared ReadOnly Property DEFAULT_TITLE() As String
        Get
            Return MLString.ml_string(80, "Processing, Please Wait...")
        End Get
    End Property

    Public Shared ReadOnly Property DEFAULT_MESS_LINE1() As String
        Get
            Return MLString.ml_string(12, "Processing")
        End Get
    End Property

    Public Shared ReadOnly Property DEFAULT_MESS_LINE2() As String
        Get
            Return MLString.ml_string(13, "(Please Wait...)")
        End Get
    End Property

#End Region

#Region "Public Members"

    ''' <summary>
    ''' If progress bar is used, this constructor is called to
    ''' create the form.  Default values are set to 10 total progress
    ''' updates with 1 step between each progress bar update.  Messages
    ''' are initiallized to "Processing" as message line one and
    ''' "(Please Wait...)"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' The owner is fixed here. ShowView uses it as the Show owner and marshals to its thread,
    ''' while ShowDialog takes its own owner argument.
    ''' </summary>
    Public Sub New(ByVal owner As System.Windows.Forms.ContainerControl)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _owner = owner

        ' These values hold only until InitializeStatus runs, which applies its own defaults of
        ' 100 and 1.
        Me.uiProgress.Maximum = 10
        Me.uiProgress.Step = 1
    End Sub


    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.ContainerControl) As System.Windows.Forms.DialogResult
        If (owner IsNot Nothing AndAlso owner.InvokeRequired) Then
            ' Re-enters this method on the owner's thread with the same owner. Invoke blocks the
            ' calling thread until the modal dialog closes.
            Return CType(owner.Invoke(New ShowDialogDelegate(AddressOf Me.ShowDialog), owner), System.Windows.Forms.DialogResult)
        ElseIf (owner Is Nothing) Then
            Return MyBase.ShowDialog()
        Else
            Return MyBase.ShowDialog(owner)
        End If
    End Function

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        ' Disabled so repeated clicks raise Cancelled only once; nothing here enables it again.
        Me.uiCancel.Enabled = False
        Me.UpdateMessage2(MLString.ml_string(294, "Please Wait.  Cancel Pending..."))
        RaiseEvent Cancelled(sender, e)
    End Sub

    Private Sub WaitView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FormUtils.CenterChildInOwner(Me, _owner, False)
    End Sub

    Private Sub WaitView_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Read only when the form is shown, so IsCancellable must be set beforehand; later changes
        ' do not affect the button.
        Me.uiCancel.Visible = Me.IsCancellable
        ResizeForm()

        'Start any delegate that has been set.
        If _delegate IsNot Nothing Then
            Dim shouldRun As Boolean
            SyncLock _lock
                ' _delegateHasRun keeps a later showing of the same instance from starting the
                ' delegate again once it has run.
                shouldRun = Not _delegateHasRun
            End SyncLock

            If shouldRun Then
                ' A new Thread is a foreground thread, so the process stays alive until the
                ' delegate returns.
                Dim t As New System.Threading.Thread(AddressOf RunCode)
                ' Resource lookups on the worker thread follow the selected language instead of
                ' the system default.
                t.CurrentUICulture = SelectedLanguage.SelectedCulture
                t.Start()
            End If
        End If
    End Sub

#Region "Interface Members Implementation"

    ''' <summary>
    ''' Flags if this status is cancellable.  Should matche the visible
    ''' state that the Cancel Button should be in.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsCancellable() As Boolean Implements ICancellableStatusView.IsCancellable

    ''' <summary>
    ''' Flags the current status of this IStatusView.  Useful for 
    ''' showing what the Async Operation is doing when the class is not
    ''' aware of what the IStatusView is displaying them on. 
    ''' 
    ''' For instance, viewing an MRU file is done asyncronously.  
    ''' One value within the Async operation might be ProcessingUi. This 
    ''' tell the class that created the async operation that the values
    ''' that need to be loadeded have been read from file and now the interface
    ''' is being updated with those values.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Status() As IStatusView.StatusMessages = IStatusView.StatusMessages.Unknown Implements IStatusView.Status

    ''' <summary>
    ''' Flags  if the progress bar should be visible.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DisplayProgress() As Boolean Implements IStatusView.DisplayProgress
        Get
            ' Control.Visible reads False while the form itself is hidden, even after True was
            ' set.
            Return Me.uiProgress.Visible
        End Get
        Set(ByVal value As Boolean)
            SetProgressVisibleState(value)
        End Set
    End Property

    ''' <summary>
    ''' Get the underlying form.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ThisForm() As Form Implements IStatusView.ThisForm
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gives access to the first line of the message text.
    ''' </summary>
    ''' <value>A String with message text.</value>
    ''' <remarks></remarks>
    ReadOnly Property [Message1]() As String Implements IStatusView.Message1
        Get
            Return Me.uiWaitMessage1.Text
        End Get
    End Property

    ''' <summary>
    ''' Gives access to the second line of the message text.
    ''' </summary>
    ''' <value>A String with message text.</value>
    ''' <remarks></remarks>
    ReadOnly Property [Message2]() As String Implements IStatusView.Message2
        Get
            Return Me.uiWaitMessage2.Text
        End Get
    End Property

    ''' <summary>
    ''' InitializeStatus under the name MainLibrary (002) and the shell call it by.
    ''' </summary>
    Public Sub Initialize(Optional ByVal title As String = EMPTY, Optional ByVal messageLine1 As String = EMPTY, Optional ByVal messageLine2 As String = EMPTY, Optional ByVal showProgressBar As Boolean = False, Optional ByVal progressBarMax As Integer = 100, Optional ByVal progressBarStep As Integer = 1, Optional ByVal isTopMost As Boolean = True, Optional ByVal theDelegate As WaitViewDelegate = Nothing, Optional ByVal delegateState As Object = Nothing)
        InitializeStatus(title, messageLine1, messageLine2, showProgressBar, progressBarMax, progressBarStep, isTopMost, theDelegate, delegateState)
    End Sub

    ''' <summary>
    ''' Initializes the view with a given title and progress bar setup.
    ''' </summary>
    ''' <param name="title">The title of this form, with a default value of *EMPTY*.</param>
    ''' <param name="showProgressBar">Whether or not to show the progress bar, default is false.</param>
    ''' <param name="progressBarMax">The maximum value of the progress bar, default is 100.</param>
    ''' <param name="progressBarStep">The step value of the progress bar, default is 1.</param>
    ''' <param name="isTopMost">Whether or not this form is the top-most form, default is true.</param>
    ''' <remarks>any parameter value that is not set (left blank) will keep it's default value</remarks>
    Public Sub InitializeStatus(Optional ByVal title As String = EMPTY, Optional ByVal messageLine1 As String = EMPTY, Optional ByVal messageLine2 As String = EMPTY, Optional ByVal showProgressBar As Boolean = False, Optional ByVal progressBarMax As Integer = 100, Optional ByVal progressBarStep As Integer = 1, Optional ByVal isTopMost As Boolean = True, Optional ByVal theDelegate As WaitViewDelegate = Nothing, Optional ByVal delegateState As Object = Nothing) Implements IStatusView.InitializeStatus
        If (InvokeRequired) Then
            ' Invoke waits, so the settings are in place when the call returns, whatever the
            ' calling thread.
            Me.Invoke(New InitializeDelegate(AddressOf InitializeStatus), title, messageLine1, messageLine2, showProgressBar, progressBarMax, progressBarStep, isTopMost, theDelegate, delegateState)
            Return
        End If

        ' Only the exact sentinel text picks the localized default. The text currently shown is
        ' overwritten either way, never kept.
        If (title = EMPTY) Then
            title = DEFAULT_TITLE
        End If

        If (messageLine1 = EMPTY) Then
            messageLine1 = DEFAULT_MESS_LINE1
        End If

        If (messageLine2 = EMPTY) Then
            messageLine2 = DEFAULT_MESS_LINE2
        End If

        Me.Text = title
        Me.uiWaitMessage1.Text = messageLine1
        Me.uiWaitMessage2.Text = messageLine2
        Me.uiProgress.Visible = False
        ' A negative maximum throws from ProgressBar.Maximum. Value is reset after Maximum, and
        ' zero fits any valid maximum.
        Me.uiProgress.Maximum = progressBarMax
        Me.uiProgress.Step = progressBarStep
        Me.uiProgress.Value = 0
        Me.TopMost = isTopMost
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        If (showProgressBar) Then
            ' This flag is only ever set to True. A later call with showProgressBar False hides
            ' the bar, but step and value updates keep changing it.
            _usingProgressBar = showProgressBar
            Me.uiProgress.Visible = True
        End If

        ' A call without a delegate keeps any delegate set earlier.
        If (theDelegate IsNot Nothing) Then
            _delegate = theDelegate
            _delegateState = delegateState
        End If
    End Sub

    ''' <summary>
    ''' If any of these forms are based on IStatusView the programmer in
    ''' charge of managing them will call this to close them.  The
    ''' implementer of IStatusView should insure the form is properly
    ''' cleaned up.
    ''' </summary>
    ''' <remarks>CloseView is a more generic name/concept for views in general.</remarks>
    Public Sub CloseView() Implements IStatusView.CloseView
        CloseForm()
    End Sub
    
    ''' <summary>
    '''  show that workitem on the Main UI thread.
    ''' </summary>
    ''' <remarks>
    ''' The intent of this method is so that the thread that needs this form
    ''' to block, does not display this form and thus block itself.  
    ''' 
    ''' this will display this form on that main thread.
    ''' </remarks>
    ''' <exception cref="InvalidOperationException"></exception>
    Public Sub ShowView() Implements IStatusView.ShowView
        'if InvokeRequired is true here then parent is not null
        If Not _owner Is Nothing AndAlso TypeOf _owner Is Form Then

            ' An owner that is not a Form is never marshalled to here; only the InvokeRequired
            ' check below applies to it.
            With DirectCast(_owner, Form)
                If .InvokeRequired Then
                    .Invoke(New System.Windows.Forms.MethodInvoker(AddressOf ShowView))
                    Exit Sub
                End If
            End With

        End If

        ' Show(owner) needs this form and its owner on the same thread, or it throws
        ' InvalidOperationException.
        If Me.InvokeRequired = True Then
            'the owner need changing the owner for this form will throw an exception
            Me.Invoke(New MethodInvoker(AddressOf ShowView))
            Return
        End If

        ' Show returns at once. The form paints and responds only while this thread keeps pumping
        ' messages.
        Me.Show(_owner)
        ' Forces an immediate paint in case the caller blocks this thread right after.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' If the ProgressBar is used, this step method is called
    ''' during the Sub being monitored.  PerformStep increments the
    ''' value of the ProgressBar.  If the optional parameter is used
    ''' then the ProgressBar increments by a set value.
    ''' </summary>
    ''' <param name="stepValue">The step value of the progress bar, but by default it uses ProgressBar.Step.</param>
    ''' <remarks></remarks>
    Sub PerformProgressStep(Optional ByVal stepValue As Integer = -1) Implements IStatusView.PerformProgressStep
        'Important Note: This method is called serveral hundred times a second. Please profile the code
        'before putting in any code that uses reflection, formatting to strings, excessive memory allocation,
        'or excessive setting of UI properties.
        If (InvokeRequired) Then
            ' Invoke waits for the UI thread on every step, so a busy UI thread slows the worker
            ' directly.
            Me.Invoke(New ProgressDelegate(AddressOf PerformProgressStep), stepValue)
            Exit Sub
        End If

        ' Does nothing until InitializeStatus has enabled the bar; setting DisplayProgress alone
        ' does not enable it.
        If (_usingProgressBar) Then
            ' Steps are clamped to the remaining range, and a negative stepValue means use
            ' uiProgress.Step. Example: Maximum 100, Value 95, stepValue 10 gives remainder 5, so
            ' Value becomes 100 instead of going past Maximum.
            Dim remainder As Integer = Me.uiProgress.Maximum - Me.uiProgress.Value
            If (stepValue >= 0) Then
                If (remainder <= stepValue) Then
                    Me.uiProgress.Value += remainder
                Else
                    Me.uiProgress.Value += stepValue
                End If
            Else
                If (remainder <= Me.uiProgress.Step) Then
                    Me.uiProgress.Value += remainder
                Else
                    Me.uiProgress.PerformStep()
                End If
            End If
            ' Repaints at once instead of waiting for the message queue.
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Sets the value of the progress bar.
    ''' </summary>
    ''' <param name="value">An integer value to set the progress bar to.</param>
    ''' <remarks></remarks>
    Sub SetProgressValue(ByVal value As Integer) Implements IStatusView.SetProgressValue
        If (InvokeRequired) Then
            Me.Invoke(New ProgressDelegate(AddressOf SetProgressValue), value)
            Exit Sub
        End If

        If (_usingProgressBar) Then
            ' Values above Maximum are clamped, but a value below Minimum still throws from
            ' ProgressBar.Value.
            If (value < Me.uiProgress.Maximum) Then
                Me.uiProgress.Value = value
            Else
                Me.uiProgress.Value = Me.uiProgress.Maximum
            End If
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The first line of the message can be updated using this
    ''' method.
    ''' </summary>
    ''' <remarks></remarks>
    Sub UpdateMessage1(ByVal message As String) Implements IStatusView.UpdateMessage1
        If (InvokeRequired) Then
            Me.Invoke(New MessageDelegate(AddressOf UpdateMessage1), message)
            Exit Sub
        End If
        Me.uiWaitMessage1.Text = message
        ' Resizing after each change lets a longer message widen the dialog and a shorter one
        ' shrink it back.
        Me.ResizeForm()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The bottom line of the message can be updated using this
    ''' method. Typicallly this line is used to detail informaiton
    ''' about what is being preformed.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Sub UpdateMessage2(ByVal message As String) Implements IStatusView.UpdateMessage2
        If (InvokeRequired) Then
            Me.Invoke(New MessageDelegate(AddressOf UpdateMessage2), message)
            Exit Sub
        End If
        Me.uiWaitMessage2.Text = message
        Me.ResizeForm()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' At any time the ProgressBar can be reset to 0.  This is 
    ''' useful in the case you want the ProgressBar to periodically
    ''' start again or refresh.
    ''' </summary>
    ''' <remarks></remarks>
    Sub ResetProgressIndication() Implements IStatusView.ResetProgressIndication
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf ResetProgressIndication))
            Exit Sub
        End If
        If (Me._usingProgressBar) Then
            Me.uiProgress.Value = 0
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Update the MaximumValue of the Progress Bar
    ''' </summary>
    ''' <param name="maxValue"></param>
    ''' <remarks></remarks>
    Sub UpdateProgressMax(ByVal maxValue As Integer) Implements IStatusView.UpdateProgressMax
        If (InvokeRequired) Then
            Me.Invoke(New ProgressDelegate(AddressOf UpdateProgressMax), maxValue)
            Exit Sub
        End If

        ' Unlike the value setters, this is not gated by _usingProgressBar. A negative value
        ' throws, and a maximum below the current value pulls the value down to it.
        Me.uiProgress.Maximum = maxValue
    End Sub

    ''' <summary>
    ''' Update the Default Step value of the Progress Bar
    ''' </summary>
    ''' <param name="stepValue"></param>
    ''' <remarks></remarks>
    Sub UpdateProgressStep(ByVal stepValue As Integer) Implements IStatusView.UpdateProgressStep
        If (InvokeRequired) Then
            Me.Invoke(New ProgressDelegate(AddressOf UpdateProgressStep), stepValue)
            Exit Sub
        End If

        ' Not gated by _usingProgressBar. PerformStep uses it, and so does PerformProgressStep
        ' when stepValue is negative.
        Me.uiProgress.Step = stepValue
    End Sub

#End Region

#End Region

#Region "Private Members"

#Region "Method to Display Form"

    Private _delegate As WaitViewDelegate
    Private _delegateState As Object
    Private ReadOnly _lock As New Object
    ''' <summary>
    ''' _lock guards only _delegateHasRun; _delegate and _delegateState are written only on the UI
    ''' thread by InitializeStatus.
    ''' </summary>
    Private _delegateHasRun As Boolean

    Readonly _owner As ContainerControl

#End Region

#Region "IStatusView Interface Members"
    'CloseForm is private so the implementer of the interface has control
    'over when to close any form.  It should be called by the component 
    'instantiating the class by using the CloseView method.
#End Region

#Region "Progress Bar"

    ''' <summary>
    ''' use a separate variable to flag if progress should be shown.
    ''' this is because in certain instances the Procedure itself wants to 
    ''' show progress (such as looking for switches) but if the parent 
    ''' procedure wants to show progress (such as reading a file), then
    ''' the parent procedure will want to pass the Sub like procedure
    ''' along and then show progress on correct percent of the parents
    ''' execution.
    ''' </summary>
    ''' <remarks></remarks>
    Private _usingProgressBar As Boolean

#End Region

#End Region

#Region "MyBase Overrides"
    Private Sub ResizeForm()
        ' Starting from MinimumSize lets the form shrink when its content gets smaller. Math.Max
        ' then only grows the client area to fit the panel plus its margins.
        Me.Size = Me.MinimumSize
        With Me.uiLayoutPanel
            Me.SetClientSizeCore( _
                Math.Max(.Left + .Width + .Margin.Right, Me.ClientRectangle.Width), _
                Math.Max(.Top + .Height + .Margin.Bottom, Me.ClientRectangle.Height))
            ' Centers the panel using integer division. Example: client width 300, panel width
            ' 200, margins 3 and 3 give Left = (300 - 206) \ 2 = 47.
            .Left = (Me.ClientRectangle.Width - (.Width + .Margin.Left + .Margin.Right)) \ 2
            .Top = (Me.ClientRectangle.Height - (.Height + .Margin.Top + .Margin.Bottom)) \ 2
        End With
    End Sub
#End Region

#Region "Private Support Methods"

    ''' <summary>
    ''' the function runs on the delegate thread.  It calls the delegate the form was 
    ''' initialized with passing it the form, invoke delegate, and any user state it needs.
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2122:DoNotIndirectlyExposeMethodsWithLinkDemands")> _
    Private Sub RunCode()
        SyncLock _lock
            ' Set before the delegate starts, so the flag is already True while it runs.
            _delegateHasRun = True
        End SyncLock

        ' Runs on the worker thread, and the form is not closed when the delegate returns; the
        ' delegate must call the close delegate. An exception escaping it is unhandled on this
        ' thread and ends the process.
        _delegate(New CloseFormDelegate(AddressOf CloseForm), Me, _delegateState)
    End Sub

    ''' <summary>
    ''' Closes the current form, being invoke safe
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseForm()
        If (Me.InvokeRequired) Then
            ' Invoke waits for the UI thread, so the caller must not hold anything the UI thread
            ' is waiting for.
            Me.Invoke(New CloseFormDelegate(AddressOf CloseForm))
            Exit Sub
        End If
        ' After ShowDialog, Close hides the form and ends the modal loop; after Show, it also
        ' disposes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Set this control as visible - or not - on whatever thread it happens to be.
    ''' </summary>
    ''' <param name="state">The visibility state: True if visible.</param>
    ''' <remarks></remarks>
    Private Sub SetProgressVisibleState(ByVal state As Boolean)

        'if we are NOT on the correct thread of execution
        'then ask the UI thread to call THIS method (a recursive call)
        'for us instead.
        If (Me.InvokeRequired) Then
            Me.Invoke(New ProgressVisibleDelegate(AddressOf SetProgressVisibleState), state)
            Exit Sub
        End If

        'if we get to this line of code then we are on the correct thread
        'so access the object and change it.
        Me.uiProgress.Visible = state
        ' Visibility alone does not enable stepping, because _usingProgressBar is left unchanged.
        Me.ResizeForm()
    End Sub

#End Region

End Class
