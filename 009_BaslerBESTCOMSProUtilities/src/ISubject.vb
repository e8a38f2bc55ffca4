''' <summary>
''' Registers and unregisters an IObserver with a subject, each call passing a context object.
''' </summary>
Public Interface ISubject
    Sub Attach(ByVal observer As IObserver, ByVal context As Object)
    Sub Detach(ByVal observer As IObserver, ByVal context As Object)
End Interface
