' Base worker for the real-time framework. It carries the DataSource that
' RealTimeFramework.StartWork assigns, and its DoWork reports Success at once, leaving sampling to
' derived workers that override DoWork.
Imports Basler.BESTCOMSPro.Utilities.Worker

''' <summary>
''' Base Worker Class for real-time worker functionality.
''' </summary>
Public Class RealTimeWorker
    Inherits WorkerBase(Of Object, Integer, Integer)

    Public Enum DoWorkStatus As Integer
        Failure = -1
        Success = 0
    End Enum
#Region "Constructors"

    Public Sub New()
        MyBase.New(Nothing)
    End Sub

#End Region

#Region "Properties"
    Public Property DataSource As Object


#End Region

#Region "Protected Methods"

    Protected Overrides Function DoWork(ByVal objUser As Object) As Integer
        Return DoWorkStatus.Success
    End Function

#End Region

End Class
