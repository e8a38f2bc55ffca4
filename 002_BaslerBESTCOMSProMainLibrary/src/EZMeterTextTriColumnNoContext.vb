' A meter variant that shows each formatted value at once, ignoring context: with no units the
' value goes to uiBaseValue and uiCalculated is blanked, otherwise the reverse.
Imports Basler.BESTCOMSPro.Utilities

Public Class EZMeterTextTriColumnNoContext

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Sub SetValue(ByVal val As String, Optional ByVal context As String = "")

        If Me.Prop_DataTypeFmt IsNot Nothing Then
            val = Me.Prop_DataTypeFmt.Format(val)
        End If

        Try

            ' If Prop_TextDecoration is Nothing, the exception is logged and both labels keep
            ' their text.
            If (Prop_TextDecoration.Units Is Nothing Or Prop_TextDecoration.Units = String.Empty) Then
                uiCalculated.Text = String.Empty
                uiBaseValue.Text = val
            Else
                uiCalculated.Text = val
                uiBaseValue.Text = String.Empty
            End If

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

End Class
