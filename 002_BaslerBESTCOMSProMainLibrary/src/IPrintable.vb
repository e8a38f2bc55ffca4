Imports DevExpress.XtraPrinting

''' <summary>   Reported progress structure for the report generator. </summary> 
Public Interface IPrintable

    ''' <summary>   Values that represent Status over the view progress. </summary> 
    Enum Status
        ''' <summary>
        ''' Good is 0, so a default Progress reports Good with a Nothing message.
        ''' </summary>
        Good
        Fail
        ' ScreenLibrary (014): a report under way, and its failure under other names.
        InProgress
        Pending = InProgress
        Info = InProgress
        [Error] = Fail
        Failed = Fail
        Err = Fail
    End Enum

    ''' <summary>   structure used to communicate progress of report creation so that status information can be displayed to the user. </summary> 
    Structure Progress
        Public Property State As Status
        Public Property Message As String
    End Structure

    ''' <summary>
    ''' Progress is a structure and is passed to handlers by value.
    ''' </summary>
    Event ReportProgress(ByVal sender As Object, ByVal progress As Progress)
    ''' <summary>
    ''' A default CancellationToken can never be canceled.
    ''' </summary>
    Property CancelToken As Threading.CancellationToken

    Sub ApplyCustomScaling(ByVal link As PrintableComponentLink)
    Sub Generate(ByVal link As PrintableComponentLink)
    Function GetReportTitle() As String
    Function HasCustomScaling() As Boolean

End Interface
