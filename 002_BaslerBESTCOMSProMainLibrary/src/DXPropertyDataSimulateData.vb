' Parses "flag|percent" text into a simulate flag and a percent-change string, which defaults to
' "10".
Imports Basler.BESTCOMSPro.Utilities
Public Class DXPropertyDataSimulateData

    Public Property Simulate As Boolean
    Public Property PercentChange As String = "10"
    Public Property Initialized As Boolean

    Sub New(ByVal val As String)
        Parse(val)
    End Sub

    Public Sub Parse(ByVal val As String)
        Dim strs() As String = val.Split("|"c)
        Try
            ' The percent is taken before the flag, so "x|25" stores "25" even though CBool fails
            ' on "x" and the error is logged.
            If strs.Count >= 2 Then
                PercentChange = strs(1)
            End If
            If strs.Count >= 1 Then
                Simulate = CBool(strs(0))
            End If
        Catch ex As Exception
            EventUtils.AddError(String.Format(" DXPropertyDataSimulateData val: {0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub

End Class
