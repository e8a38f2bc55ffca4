''' <summary>
''' Describes a status window that reports an operation's progress and outcome. InitializeStatus
''' sets its title, two message lines, progress bar range and step, topmost flag and an optional
''' delegate with state. ShowView and CloseView open and close it, and the Update, Step,
''' SetProgressValue and Reset members change its messages and progress bar in between. Status holds
''' the result as one of the StatusMessages codes.
''' </summary>
Public Interface IStatusView
    Enum StatusMessages
        Unknown = 0
        OperationSuccess = 1
        UploadSuccess = 2
        UploadFailed = 3
        CommError = 4
        ProgrammingError = 5
        ApplicationError = 6
        ApplicationAbortRequest = 7
        AccessDenied = 8
        FileNotCompatible = 9
        InvalidDevice = 10
        InvalidDeviceResponse = 11
        StyleUpgradeSuccess = 12
        StyleUpgradeFailed = 13
        SerialNumberError = 14
        StyleNumberError = 15
        NoTestsRun = 16
        ' Other names the callers give the statuses above.
        None = Unknown
        Success = OperationSuccess
        ''' <summary>
        ''' Failure equals UploadFailed (3) and OperationFailed equals ApplicationError (6), so a
        ''' Select Case or comparison cannot tell an alias from the code it names.
        ''' </summary>
        Failure = UploadFailed
        OperationFailed = ApplicationError
        UserCanceled = ApplicationAbortRequest
        Cancelled = ApplicationAbortRequest
        FileError = FileNotCompatible
    End Enum

    Property Status() As StatusMessages
    Property DisplayProgress() As Boolean
    ReadOnly Property ThisForm() As Form
    ReadOnly Property Message1() As String
    ReadOnly Property Message2() As String


    ''' <summary>
    ''' Every parameter is optional, so a call with none gives a topmost view with the
    ''' WaitView.EMPTY title and messages, no progress bar, a maximum of 100, a step of 1 and no
    ''' delegate.
    ''' </summary>
    Sub InitializeStatus(ByVal Optional title As String = WaitView.EMPTY, _
                         ByVal Optional messageLine1 As String = WaitView.EMPTY, _
                         ByVal Optional messageLine2 As String = WaitView.EMPTY, _
                         ByVal Optional showProgressBar As Boolean = False, _
                         ByVal Optional progressBarMax As Integer = 100, _
                         ByVal Optional progressBarStep As Integer = 1, _
                         ByVal Optional isTopMost As Boolean = True, _
                         ByVal Optional theDelegate As WaitView.WaitViewDelegate = Nothing, _
                         ByVal Optional delegateState As Object = Nothing)

    Sub ShowView()
    Sub CloseView()

    Sub PerformProgressStep(ByVal Optional stepValue As Integer = -1)
    Sub SetProgressValue(ByVal value As Integer)
    Sub UpdateMessage1(ByVal message As String)
    Sub UpdateMessage2(ByVal message As String)
    Sub UpdateProgressMax(ByVal maxValue As Integer)
    Sub UpdateProgressStep(ByVal stepValue As Integer)
    Sub ResetProgressIndication()

End Interface
