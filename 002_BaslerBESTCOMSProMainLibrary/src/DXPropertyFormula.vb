' Parses comma-separated text into a formula identifier followed by string parameters, so "3,a,b"
' gives ID 3 and the parameters "a" and "b".
Imports Basler.BESTCOMSPro.Utilities
Public Class DXPropertyFormula
    ''' <summary>
    ''' Mathematical formula to convert A value to Display value.
    ''' </summary>
    Public Property FormulaID As Integer
    Public Property Params As New List(Of String)
    Public Property Initialized As Boolean

    Sub New(ByVal val As String)
        Parse(val)
    End Sub

    Public Sub Parse(ByVal val As String)
        Try
            Dim strs() As String = val.Split(","c)
            ' A non-integer first field logs an error and leaves Params empty, but the instance
            ' still reports Initialized.
            FormulaID = CInt(strs(0))
            For i = 1 To strs.Length - 1
                Params.Add(strs(i))
            Next

        Catch ex As Exception
            EventUtils.AddError(String.Format("DXPropertyFormula val: {0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub

End Class
