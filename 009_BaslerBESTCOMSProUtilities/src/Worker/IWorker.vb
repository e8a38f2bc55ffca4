' A named worker that starts synchronously or asynchronously, stops, and is disposable.
Namespace Worker
    Public Interface IWorker
        Inherits IDisposable

        Sub StartWorkerAsynchronous()
        Sub StartWorkerSynchronous()
        Sub StopWorker()

        Property WorkerName() As String

    End Interface
End Namespace
