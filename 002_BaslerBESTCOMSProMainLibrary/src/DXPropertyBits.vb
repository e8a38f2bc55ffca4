' Parses comma-separated text whose first field is a bit count and whose other fields are integers
' collected into Bits.
Imports Basler.BESTCOMSPro.Utilities
Public Class DXPropertyBits
    Private numberOfBits As Integer = 0
    Public Property Bits As New List(Of Integer)
    Public Property Initialized As Boolean

    Sub New(ByVal val As String)
        Parse(val)
    End Sub

    Public Sub Parse(ByVal val As String)
        Try
            ' Text without a comma leaves Bits empty and the count at zero, but Initialized still
            ' becomes true; a non-integer field logs an error and keeps the values added before
            ' it.
            If val.Contains(",") Then
                Dim strs() As String = val.Split(","c)
                numberOfBits = CInt(strs(0))
                For i = 1 To strs.Length - 1
                    Bits.Add(CInt(strs(i)))
                Next
            End If

        Catch ex As Exception
            EventUtils.AddError(String.Format("DXPropertyBits val: {0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub

End Class
