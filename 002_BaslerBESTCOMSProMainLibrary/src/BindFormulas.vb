' Converts single values between their stored form and what a screen shows. Each formula is a
' shared function that takes the value as a string, a direction and any extra parameters, and
' returns a string. FnAppFormula picks a formula at run time by its method name and passes the
' string list as its arguments, so the list must match that formula's parameter count and order.
' Every formula logs and swallows its own errors and answers "0" when it fails or gets a direction
' it does not handle.
Imports Basler.BESTCOMSPro.Utilities

Public NotInheritable Class BindFormulas


    'formula will come into here as val as a string
    'binddir will be an enumeration value of 
    '0 - exchange data to the screen
    '1 - exchange data out of the screen

    Private Sub New()
        'no instance of class
    End Sub

#Region "acDisplayPFCalc1"
    Public Shared Function PFCalc1(ByVal val As String, ByVal binddir As String) As String

        Try

            ' binddir arrives as text and is converted numerically to the direction, so a
            ' non-numeric string throws and ends in the logged "0" result.
            Dim dirn As DXExchangeDirection = CType(binddir, DXExchangeDirection)

            Select Case dirn
                Case DXExchangeDirection.ToScreen

                    ' Example: 0.8 gives "-0.8" and 1.5 gives "0.5"; the FromScreen direction
                    ' falls through to "0".
                    If val < 1 Then
                        Return (-1 * val).ToString()
                    Else
                        Return (2 - val).ToString()
                    End If
                Case Else
            End Select
        Catch ex As Exception
            Utilities.EventUtils.AddError(String.Format("Excecuting formula PFCalc1: val:{0} bindir:{1} ", val, binddir))
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 0.ToString()
    End Function

#End Region

#Region "acDisplayISINRANGE"
    Public Shared Function IsInRange(ByVal val As String, ByVal binddir As String, ByVal param1 As String, ByVal param2 As String) As String

        Try

            Dim dirn As DXExchangeDirection = CType(binddir, DXExchangeDirection)

            Select Case dirn
                Case DXExchangeDirection.ToScreen

                    ' Both bounds are inclusive, so 5 with bounds 5 and 10 returns "True".
                    If CDbl(val) >= CDbl(param1) And CDbl(val) <= CDbl(param2) Then
                        Return Boolean.TrueString
                    Else
                        Return Boolean.FalseString
                    End If
                Case Else
            End Select
        Catch ex As Exception
            Utilities.EventUtils.AddError(String.Format("Excecuting formula IsInRange: val:{0} bindir:{1} param:{2} param:{3}", val, binddir, param1, param2))
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 0.ToString()
    End Function

#End Region

#Region "acDisplayPerUnitBasic"
    Public Shared Function PerUnitBasic(ByVal val As String, ByVal binddir As String, ByVal param1 As String) As String

        Try

            Dim dirn As DXExchangeDirection = CType(binddir, DXExchangeDirection)

            Select Case dirn
                Case DXExchangeDirection.ToScreen
                    ' Example: 120 with param1 60 shows "2", and FromScreen multiplies 2 back to
                    ' "120".
                    Return (val / param1).ToString()
                Case DXExchangeDirection.FromScreen
                    Return (val * param1).ToString()
                Case Else
            End Select
        Catch ex As Exception
            Utilities.EventUtils.AddError(String.Format("Excecuting formula PerUnitBasic: val:{0} bindir:{1} param:{2}", val, binddir, param1))
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return 0.ToString()

    End Function

#End Region

#Region "Generic Function Entry point"

    Public Shared Function FnAppFormula(ByVal name As String, ByVal params As List(Of String)) As String

        ' An unknown name makes GetMethod return Nothing, so the Invoke call throws, as it also
        ' does when the list length differs from the method's parameter count; neither error is
        ' caught here.
        Return CStr(GetType(BindFormulas).GetMethod(name, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static).Invoke(Nothing, params.ToArray()))

    End Function

#End Region

End Class
