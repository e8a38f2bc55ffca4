''' <summary>
''' Raises log, exception (optionally with stack trace) and events-list messages for listeners to
''' record.
''' </summary>
Public Interface IEventExecutor

    Event AddEventToLog(ByVal message As String)
    Event AddExceptionToLog(ByVal ex As Exception, ByVal addStackTrace As Boolean)
    Event AddEventToEventsList(ByVal message As String)

End Interface
