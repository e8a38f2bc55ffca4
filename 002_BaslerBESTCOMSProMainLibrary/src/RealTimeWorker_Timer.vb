Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities.Worker

''' <summary>
''' Worker that waits for the given delay.
''' </summary>
Public Class RealTimeWorker_Timer
    Inherits WorkerBase(Of Object, Integer, Integer)

#Region "Private Fields"
    Private _delay As Integer
#End Region

#Region "Constructors"
    ''' <summary>
    ''' MyBase receives Nothing in place of callback.
    ''' </summary>
    Public Sub New(ByVal callback As MethodInvoker, Optional ByVal delay As Integer = 0)
        MyBase.New(Nothing)
        _delay = delay
    End Sub
#End Region

#Region "Protected Methods"
    Protected Overrides Function DoWork(ByVal objUser As Object) As Integer
        ' A delay of 0 or less returns at once. Either way DoWork returns 0.
        If _delay > 0 Then
            System.Threading.Thread.Sleep(_delay)
        End If

    End Function
#End Region

End Class
