' Evaluates a stored formula against a bound value. ExecuteFormula copies the formula's parameters
' into a new list. It replaces "@id" parameters with current block I/O values and bracketed
' parameters with evaluated UI formulas, then loads the formula definition from the database. A
' definition containing both braces goes to the application delegate, with the value and exchange
' direction prepended to the parameters. Any other definition has "[val]" and each "[param]"
' filled in order, and is evaluated by EZDXFormulaParser, a recursive-descent evaluator for + - *
' /, parentheses and SQRT; numbers go to invariant culture before parsing and back to the current
' culture afterwards.
Option Strict On
Option Explicit On

Friend Class EZDXFormula
    ''' <summary>
    ''' Handler for brace-delimited application formulas; while it is Nothing such formulas log a
    ''' warning and yield "0".
    ''' </summary>
    Private _FnAppFormula As FnDXAppFormulaDelegate = Nothing
    Public Property FnAppFormula() As FnDXAppFormulaDelegate
        Get
            Return _FnAppFormula
        End Get
        Set(ByVal value As FnDXAppFormulaDelegate)
            _FnAppFormula = value
        End Set
    End Property

    Private Token_BindingID As String = "@"
    Private Token_Constant As String = "$"
    Private Token_FormulaBegin As String = "["
    Private Token_FormulaEnd As String = "]"
    Private Token_AppFormulaBegin As String = "{"
    Private Token_AppFormulaEnd As String = "}"

    Private _dbdata As DB_Data
    Private _propformula As DXPropertyFormula
    Private _cfgType As Utilities.ConfigType
    ''' <summary>
    ''' The database is fetched once here, and cfgType is passed to every block I/O lookup made
    ''' later.
    ''' </summary>
    Public Sub New(ByVal iapp As IApplication, ByVal dxformula As DXPropertyFormula, _
            ByVal appformula As FnDXAppFormulaDelegate, ByVal cfgType As Utilities.ConfigType)
        Me._dbdata = iapp.GetDatabase
        Me.FnAppFormula = appformula
        Me._propformula = dxformula
        Me._cfgType = cfgType
    End Sub
    ''' <summary>
    ''' ExecuteFormula returns an empty string when there is no formula, so callers can test this
    ''' first to tell that case apart.
    ''' </summary>
    Public Function FormulaExists() As Boolean
        Return (Me._propformula IsNot Nothing)
    End Function

    Public Function ExecuteFormula(ByVal val As String, ByVal binddir As DXExchangeDirection) As String
        If Me._propformula Is Nothing Then Return (String.Empty)
        ' Empty input is treated as zero so that "[val]" receives a number rather than the empty
        ' string that ToEnglish returns for unparsable text.
        If String.IsNullOrEmpty(val) Then val = "0"
        Dim formulaid As Integer = Me._propformula.FormulaID
        Dim params As New List(Of String)
        For Each param As String In Me._propformula.Params
            params.Add(param)
        Next
        ' Binding ids are resolved before bracketed formulas. A parameter containing "@" is taken
        ' as a bare id: with "@" removed it must convert to an integer, e.g. "@12" becomes the
        ' value of block I/O 12.
        params = Me.ResolveBindingIds(params)
        params = Me.ResolveFormulas(params)
        Dim formula As String = Me._dbdata.DB.GetFormula(formulaid).Definition
        If Me.isAppFormula(formula) Then
            Return (Me.ExecuteAppFormula(formula, val, binddir, params))
        Else
            'Build the formula
            Dim dxformula As String = Me.BuildInLineFormula(formula, val, params)
            'Execute the formula
            Return (Me.DXExecuteFormula(dxformula))
        End If
    End Function
    Private Function DXExecuteFormula(ByVal f As String) As String
        Dim ezformulaparser As New EZDXFormulaParser
        ' Evaluates, writes the result with invariant formatting, then reparses and formats it in
        ' the current culture, e.g. 2.5 becomes "2,5" under a comma-decimal culture.
        Return (ezformulaparser.ToCurrentCulture(ezformulaparser.ParseExpr(f).ToString(System.Globalization.CultureInfo.InvariantCulture)))
    End Function
    Private Function isAppFormula(ByVal formula As String) As Boolean
        Return (formula.Contains(Me.Token_AppFormulaBegin) AndAlso formula.Contains(Me.Token_AppFormulaEnd))
    End Function
    ''' <summary>
    ''' Placeholders are filled strictly left to right: definition "[val]*[param]+[param]" with val
    ''' "3" and params {"2","1"} becomes "3*2+1", which evaluates to 7. Surplus params find no
    ''' placeholder and change nothing.
    ''' </summary>
    Private Function BuildInLineFormula(ByVal formula As String, ByVal val As String, ByVal inputparams As List(Of String)) As String
        Dim formulabuilt As String = formula
        Dim ezformulaparser As New EZDXFormulaParser
        Dim enUSval As String = ezformulaparser.ToEnglish(val)
        formulabuilt = Me.ReplaceFirst(formulabuilt, "[val]", enUSval)
        For Each param As String In inputparams
            Dim enUSinput As String = ezformulaparser.ToEnglish(param)
            formulabuilt = Me.ReplaceFirst(formulabuilt, "[param]", enUSinput)
        Next
        Return (formulabuilt)
    End Function
    Private Function ExecuteAppFormula(ByVal formula As String, ByVal val As String, _
                                       ByVal binddir As DXExchangeDirection, ByVal inputparams As List(Of String)) As String
        If Me.FnAppFormula Is Nothing Then
            Utilities.EventUtils.AddWarning("EzDXFormula application Formula was defined but FnAppFormula is Nothing")
            Return ("0")
        End If
        ' Every brace is removed, so "{Scale}" reaches the delegate as the name "Scale".
        formula = formula.Replace("{", String.Empty).Replace("}", String.Empty)
        ' After both inserts the list reads: value, direction text, then the resolved parameters.
        inputparams.Insert(0, CStr(binddir))
        inputparams.Insert(0, val)
        Dim result As String = "0"
        ' A throwing delegate is logged and the result stays "0".
        Try
            result = Me.FnAppFormula.Invoke(formula, inputparams)
        Catch ex As Exception
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return (result)
    End Function
    Private Function ResolveBindingIds(ByVal vals As List(Of String)) As List(Of String)
        Dim result As New List(Of String)
        For Each val As String In vals
            If val.Contains(Me.Token_BindingID) Then
                Dim idtext As String = val.Replace(Me.Token_BindingID, String.Empty)
                result.Add(Me.GetBlockIOValue(Me._dbdata.GetBlockIO(CInt(idtext), Me._cfgType)))
            Else
                result.Add(val)
            End If
        Next
        Return (result)
    End Function
    ''' <summary>
    ''' A parameter holding both "[" and "]" is expanded and evaluated; if evaluation throws, it is
    ''' logged and "0" is used in its place.
    ''' </summary>
    Private Function ResolveFormulas(ByVal vals As List(Of String)) As List(Of String)
        Dim result As New List(Of String)
        For Each val As String In vals
            If val.Contains(Me.Token_FormulaBegin) And val.Contains(Me.Token_FormulaEnd) Then
                Dim formula As String = Me.ResolveFormula(val)
                Dim formulavalue As String = 0.ToString
                Try
                    formulavalue = Me.DXExecuteFormula(formula)
                Catch ex As Exception
                    Utilities.EventUtils.AddExceptionToEventLog(ex, True)
                End Try
                result.Add(formulavalue)
            Else
                result.Add(val)
            End If
        Next
        Return (result)
    End Function

    ''' <summary>
    ''' Each pass replaces the first "[Name]" that matches a UI formula with its definition as plain
    ''' text, with no parentheses added. For example, "[A]*2" with A = "[B]+1" and B = "4" becomes
    ''' "[B]+1*2", then "4+1*2", which evaluates to 6. A bracketed name that matches no UI formula
    ''' changes nothing, so the loop runs to the 100-pass cap and logs the error.
    ''' </summary>
    Private Function ResolveFormula(ByRef name As String) As String
        Dim passCount As Integer = 0 : Dim result As String = name

        'Bug 4484: Retreival of ConfigType entered infinite recursion which grew the  
        'stack until raising an exception because the available stack space had been consumed.
        'Fix any formula with a recursive definition
        While Not Me.isFormulaExpanded(result)
            For Each uiformula As DB_UIFormula In Me._dbdata.DB.UIFormulas
                If result.Contains(Me.Token_FormulaBegin & uiformula.FormulaName & Me.Token_FormulaEnd) Then
                    result = result.Replace(Me.Token_FormulaBegin & uiformula.FormulaName & Me.Token_FormulaEnd, uiformula.Definition)
                    Exit For
                End If
            Next
            passCount += 1
            If passCount > 100 Then
                Utilities.EventUtils.AddError(String.Format("EzDXFormula Recursive formula found... aborting"))
                Exit While
            End If
        End While
        ' name is ByRef, so the caller's string also receives the expanded text before binding ids
        ' are substituted.
        name = result
        'Handle Binding Tokens
        Dim regexpdef As String = "@[0-9]+"
        Dim regexp As Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(name, regexpdef)
        For Each match As Text.RegularExpressions.Match In regexp
            Dim idtext As String = match.Value.Replace(Me.Token_BindingID, String.Empty)
            Dim val As String = Me.GetBlockIOValue(Me._dbdata.GetBlockIO(CInt(idtext), Me._cfgType))
            ' The lookahead keeps "@1" from matching inside "@12", and "$" is doubled because
            ' Regex.Replace treats "$" in a replacement as a group reference.
            name = System.Text.RegularExpressions.Regex.Replace(name, System.Text.RegularExpressions.Regex.Escape(match.Value) & "(?![0-9])", val.Replace("$", "$$"))
        Next
        Return (name)
    End Function

    ''' <summary>
    ''' Either bracket alone counts as unexpanded.
    ''' </summary>
    Private Function isFormulaExpanded(ByVal formula As String) As Boolean
        Return (Not (formula.Contains(Me.Token_FormulaBegin) Or formula.Contains(Me.Token_FormulaEnd)))
    End Function
    ''' <summary>
    ''' A missing block I/O, or one whose value throws, yields an empty string instead of an
    ''' exception.
    ''' </summary>
    Private Function GetBlockIOValue(ByVal blkio As Basler.BESTCOMSPro.ccTool.App.IBlockIO) As String
        Try
            If blkio IsNot Nothing Then
                Return (blkio.Value.StringValue)
            Else
                Return (String.Empty)
            End If
        Catch ex As Exception
            Return (String.Empty)
        End Try
    End Function
    ''' <summary>
    ''' Only the first occurrence is replaced; the text is returned unchanged when search is absent.
    ''' </summary>
    Private Function ReplaceFirst(ByVal text As String, ByVal search As String, ByVal replace As String) As String
        Dim pos As Integer = text.IndexOf(search)
        If pos < 0 Then
            Return text
        End If
        Return text.Substring(0, pos) & replace & text.Substring(pos + search.Length)
    End Function
End Class

''' <summary>
''' Recursive-descent evaluator in which each method consumes characters from the front of the ByRef
''' expr. ParseExpr handles + and -, ParseFactor handles * and /, and ParseTerm handles numbers,
''' parentheses and SQRT. Operators of equal precedence group left to right: "2+3*4" gives 14 and
''' "8-2-1" gives 5.
''' </summary>
Friend Class EZDXFormulaParser
    ''' <summary>
    ''' These match invariant-culture symbols, which is why input passes through ToEnglish first.
    ''' </summary>
    Dim negSign As Char = "-"c
    Dim posSign As Char = "+"c
    Dim decSep As Char = "."c
    Dim grpSep As Char = ","c
    ''' <summary>
    ''' Parses in the current culture and rewrites invariantly, e.g. "1,5" under a comma-decimal
    ''' culture becomes "1.5". Text that does not parse returns an empty string.
    ''' </summary>
    Function ToEnglish(ByVal f As String) As String
        Dim enUSstring As String = String.Empty
        Try
            Dim val As Double
            If Double.TryParse(f, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, val) Then
                enUSstring = val.ToString(Globalization.CultureInfo.InvariantCulture)
            End If
        Catch ex As Exception
            ex.Data.Add("f", f)
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return enUSstring
    End Function
    ''' <summary>
    ''' Returns an empty string, after logging, when f is not an invariant number.
    ''' </summary>
    Function ToCurrentCulture(ByVal f As String) As String
        Dim curcultureString As String = String.Empty
        Try
            curcultureString = Double.Parse(f, Globalization.CultureInfo.InvariantCulture).ToString()
        Catch ex As Exception
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return curcultureString
    End Function

    Function ParseExpr(ByRef expr As String) As Double
        Dim res As Double
        Dim optval As Double

        res = ParseFactor(expr)

        While expr.Length <> 0
            If expr(0) = posSign Then
                expr = expr.Substring(1, expr.Length - 1)
                optval = ParseFactor(expr)
                res = res + optval
            ElseIf expr(0) = negSign Then
                expr = expr.Substring(1, expr.Length - 1)
                optval = ParseFactor(expr)
                res = res - optval
            Else
                ' Any other character, such as ")", ends the sum and is left in expr; ParseTerm
                ' consumes a closing parenthesis after the nested call returns.
                Exit While
            End If
        End While
        Return res

    End Function
    Private Function ParseFactor(ByRef expr As String) As Double
        Dim res As Double
        Dim optval As Double

        res = ParseTerm(expr)
        While expr.Length <> 0
            If expr(0) = "*"c Then
                expr = expr.Substring(1, expr.Length - 1)
                optval = ParseTerm(expr)
                res = res * optval
            ElseIf expr(0) = "/"c Then
                expr = expr.Substring(1, expr.Length - 1)
                optval = ParseTerm(expr)
                ' Double division does not throw: dividing by zero gives infinity or NaN.
                res = res / optval
            Else
                Exit While
            End If
        End While
        Return res

    End Function

    Private Function ParseTerm(ByRef expr As String) As Double
        Dim res As Double
        Dim word As String

        If expr.Length <> 0 Then
            ' SQRT is the only recognised word, and its argument is the following term, so
            ' "SQRT16" and "SQRT(16)" both give 4.
            If Char.IsLetter(expr(0)) Then
                word = ParseWord(expr).ToUpper()
                Select Case word
                    Case "SQRT"
                        res = Math.Sqrt(ParseTerm(expr))
                        Return res
                End Select
            ElseIf Char.IsDigit(expr(0)) OrElse (expr(0) = negSign) OrElse (expr(0) = posSign) Then
                res = ParseNumber(expr)
                Return res
            ElseIf expr(0) = "("c Then
                expr = expr.Substring(1, expr.Length - 1)
                res = ParseExpr(expr)
            End If
            If expr(0) = ")"c Then
                expr = expr.Substring(1, expr.Length - 1)
            End If
        Else
            ' An empty term evaluates to 0.
            res = 0
        End If

        Return res
    End Function

    ''' <summary>
    ''' Collects an optional leading sign, then digits, commas and dots. The invariant parse allows
    ''' thousands separators, so "1,000.5" gives 1000.5.
    ''' </summary>
    Private Function ParseNumber(ByRef expr As String) As Double
        Dim word As String = String.Empty
        Dim length As Integer = 0
        For i As Integer = 0 To expr.Length - 1
            If (i = 0 And (expr(i) = negSign Or expr(i) = posSign)) Then
                word += CStr(expr(i))
                length += 1
            ElseIf Char.IsDigit(expr(i)) OrElse expr(i) = grpSep OrElse expr(i) = decSep Then
                word += CStr(expr(i))
                length += 1
            Else
                Exit For
            End If
        Next
        ' The consumed characters are removed so the caller continues after the number.
        expr = expr.Substring(length, expr.Length - length)
        Return Double.Parse(word, Globalization.CultureInfo.InvariantCulture)
    End Function
    Private Function ParseWord(ByRef expr As String) As String
        Dim word As String = String.Empty
        Dim length As Integer = 0
        For i As Integer = 0 To expr.Length - 1
            If Char.IsLetter(expr(i)) Then
                word += CStr(expr(i))
                length += 1
            Else
                Exit For
            End If
        Next
        expr = expr.Substring(length, expr.Length - length)
        Return word
    End Function

End Class
