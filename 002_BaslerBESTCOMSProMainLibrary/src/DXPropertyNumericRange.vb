' Parses "Min,Max,Inc,DisallowZero" text into numeric limits and checks entered strings against
' them, passing a localized message back through the ByRef argument when a check fails. Fields are
' read with the invariant culture, while Validate parses input with the current culture. A missing
' field keeps its default: the full Double range, an increment of 1, and zero not disallowed.
Imports System.Globalization
Imports Basler.BESTCOMSPro.Utilities
''' <summary>
'''  0.00,99999.00,0.001,1 
'''  Min,Max,Inc,Disallow zero(bool)
''' </summary>
Public Class DXPropertyNumericRange
    Public Property Min() As Double = Double.MinValue
    Public Property Max() As Double = Double.MaxValue
    Public Property DisallowZero As Boolean = False '4th
    ''' <summary>
    ''' AllowZero becomes the inverse of DisallowZero only when a fourth field is present; otherwise
    ''' both stay false.
    ''' </summary>
    Public Property AllowZero As Boolean = False '4th
    Public Property Increment As Double = 1.0 '3rd
    Public Property Initialized As Boolean = False
    Dim Msg_Zero As String = MLString.ml_string(326, "Value cannot be zero")
    Dim Msg_OutOfRange As String = MLString.ml_string(327, "Value is out or range. Valid range is {0:g} to {1:g}")
    Dim Msg_NotNumeric As String = MLString.ml_string(328, "Value must be Numeric")
    Dim Msg_Error As String = MLString.ml_string(329, "Internal Error {0}")

    Sub New(ByVal val As String)
        Parse(val)
    End Sub
    Public Sub Parse(ByVal val As String)
        Dim strs() As String = val.Split(","c)
        Try
            ' Fields are assigned from the last back to the first, so in "0,abc" the failing Max
            ' ends parsing before Min is set, and Min keeps Double.MinValue.
            If strs.Count >= 4 Then
                DisallowZero = CBool(strs(3))
                AllowZero = Not DisallowZero
            End If
            If strs.Count >= 3 Then
                Increment = Convert.ToDouble(strs(2), CultureInfo.InvariantCulture)
            End If
            If strs.Count >= 2 Then
                Max = Convert.ToDouble(strs(1), CultureInfo.InvariantCulture)
            End If
            If strs.Count >= 1 Then
                Min = Convert.ToDouble(strs(0), CultureInfo.InvariantCulture)
            End If
        Catch ex As Exception
            EventUtils.AddError(String.Format("DXPropertyNumericRange Parse val: {0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub
    Public Function Validate(ByVal val As String, ByRef msg As String) As Boolean
        Try
            If (Not Initialized) Then
                ' An instance whose Initialized flag is false accepts any value and leaves msg
                ' unset.
                Return True
            End If
            If IsNumeric(val) Then
                Dim dbl As Double = 0
                If Not Double.TryParse(val, dbl) Then
                    msg = Msg_NotNumeric
                    Return False
                End If
                ' A tolerance of 1e-11 on each bound accepts values that go past a limit by less
                ' than that amount, such as rounding leftovers at Min or Max.
                If dbl < (Min - 0.00000000001) Or dbl > (Max + 0.00000000001) Then
                    msg = String.Format(Msg_OutOfRange, Min, Max)
                    Return False
                End If
                If DisallowZero Then
                    Dim i As Integer = 0
                    Try
                        ' Whole-number input is compared exactly with zero; other numeric input,
                        ' such as "0.000", counts as zero when it lies within 1e-11 of it.
                        If Int32.TryParse(val, i) Then
                            i = CInt(val)
                            If i = 0 Then
                                msg = Msg_Zero
                                Return False
                            End If
                        ElseIf IsNumeric(val) Then
                            Dim d As Double = CDbl(val)
                            If d > (0.0 - 0.00000000001) And d < (0 + 0.00000000001) Then
                                msg = Msg_Zero
                                Return False
                            End If
                        End If
                    Catch ex As Exception
                        msg = String.Format(Msg_Error, ex.Message)
                        Return False
                    End Try
                End If
            Else
                msg = Msg_NotNumeric
                Return False
            End If
            Return True
        Catch ex As Exception
            ' On an unexpected error the formatted message is not passed back, so the method
            ' returns false and msg is left unchanged.
            Dim msg2 As String = String.Format(Msg_Error, ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Negatives are allowed only when Min is below zero, or at any value when the instance is not
    ''' initialized.
    ''' </summary>
    Public Function AllowNegative() As Boolean
        If (Not Initialized) Then Return True
        If Min < 0.0 Then Return True
        Return False
    End Function
End Class
