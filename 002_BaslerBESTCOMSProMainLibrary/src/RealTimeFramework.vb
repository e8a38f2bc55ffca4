' Wraps an AsyncManagerPool. StartWork gives each RealTimeWorker an id and the framework's
' DataSource, then registers and starts it in the pool. The other members pass stop, dependency
' and result calls to the pool by that id. When the pool raises AllWorkIsDone, WorkComplete
' follows, and GetResults and WasWorkSuccessful then read each worker's outcome. Set DataSource
' before StartWork, since the worker receives it only at that moment.
Imports Basler.BESTCOMSPro.Utilities

Public Class RealTimeFramework

#Region "Initialize"

    Public Sub New()
    End Sub

    Private WithEvents _asyncMgrPool As New AsyncManagerPool

    Public Sub StartWork(worker As RealTimeWorker, Optional rtid As String = "")
        ' A Static local in an instance method, so the counter persists across calls for each
        ' framework object. It advances even when an id is given: calls with "", "graph", "" get
        ' the ids "0", "graph" and "2".
        Static ctr As Integer = 0
        Dim id As String = CStr(IIf(Not String.IsNullOrEmpty(rtid.Trim()), rtid, ctr.ToString))
        worker.DataSource = DataSource
        _asyncMgrPool.AddWorker(id.ToString(), worker)
        _asyncMgrPool.StartWork(id.ToString())
        ctr = ctr + 1
    End Sub


    Public Sub StopWork()
        _asyncMgrPool.StopWork()
    End Sub

    Public Sub StopWork(ByVal id As String)
        _asyncMgrPool.StopWork(id)
    End Sub

    Public Function IsRunning() As Boolean
        Return _asyncMgrPool.IsRunning()
    End Function

    Public Sub AddDependency(ByVal idWk1 As String, ByVal idWk2 As String, ByVal dependType As DependencyType)
        _asyncMgrPool.AddDependency(idWk1, idWk2, dependType)
    End Sub

    Public Sub ClearDependencies()
        _asyncMgrPool.ClearDependencies()
    End Sub

    Public Sub ClearResults()
        _asyncMgrPool.ClearResults()
    End Sub

    Public Function GetResult(ByVal id As String) As Integer
        Return _asyncMgrPool.GetResult(id)

    End Function

    Public Function GetException(ByVal id As String) As Exception
        Return _asyncMgrPool.GetException(id)
    End Function

    Public Function WasInterrupted(ByVal id As String) As Boolean
        Return _asyncMgrPool.WasInterrupted(id)
    End Function

    Public Function GetResults() As Dictionary(Of String, Events.WorkerDoneEventArgs(Of Integer))
        Return _asyncMgrPool.GetAllResults()
    End Function

    Public Sub Init()
        _asyncMgrPool.Initialize()
    End Sub

    Public Property DataSource As Object

    ''' <summary>
    ''' Returns False at the first result that has an exception, copying its message out. It also
    ''' returns False at the first result other than Success, leaving the message unchanged. With no
    ''' results at all it returns True.
    ''' </summary>
    Public Function WasWorkSuccessful(Optional ByRef exceptionMessage As String = "") As Boolean
        Dim WorkResults As Dictionary(Of String, Events.WorkerDoneEventArgs(Of Integer))
        WorkResults = GetResults()
        For Each kvp As KeyValuePair(Of String, Events.WorkerDoneEventArgs(Of Integer)) In WorkResults
            If kvp.Value.Exception IsNot Nothing Then
                exceptionMessage = kvp.Value.Exception.Message
                Return False
            ElseIf kvp.Value.Result <> RealTimeWorker.DoWorkStatus.Success Then
                Return False

            End If
        Next
        Return True
    End Function

    Public Event WorkComplete()


#End Region

#Region "Protected Methods"

    Protected Sub AllWorkIsDone() Handles _asyncMgrPool.AllWorkIsDone
        RaiseEvent WorkComplete()
    End Sub
#End Region

End Class
