Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities.Worker

''' <summary>
''' Worker that waits for the given delay, then runs the callback.
''' </summary>
Public Class RealTimeWorker_Timer
    Inherits WorkerBase(Of Object, Integer, Integer)

#Region "Private Fields"
    Private _delay As Integer
#End Region

#Region "Constructors"
    ''' <summary>
    ''' MyBase receives the callback.
    ''' </summary>
    Public Sub New(ByVal callback As MethodInvoker, Optional ByVal delay As Integer = 0)
        MyBase.New(callback)
        _delay = delay
    End Sub
#End Region

#Region "Protected Methods"
    Protected Overrides Function DoWork(ByVal objUser As Object) As Integer
        ' A delay of 0 or less runs the callback at once. Either way DoWork returns 0.
        If _delay > 0 Then
            System.Threading.Thread.Sleep(_delay)
        End If
        If objUser IsNot Nothing Then DirectCast(objUser, MethodInvoker).Invoke()

    End Function
#End Region

End Class
