' Parses text into an Ignore flag. Text that CBool cannot convert logs an error and leaves Ignore
' false, and the instance is still marked initialized.
Imports Basler.BESTCOMSPro.Utilities
Public Class DXPropertyIgnoreBinding
    Public Property Ignore As Boolean
    Public Property Initialized As Boolean

    Sub New(ByVal val As String)
        Parse(val)
    End Sub

    Public Sub Parse(ByVal val As String)
        Try
            Ignore = CBool(val)
        Catch ex As Exception
            EventUtils.AddError(String.Format(" DXPropertyIgnoreBinding val: {0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub
End Class
