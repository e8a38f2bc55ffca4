Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Extension methods on String. A null receiver is not checked here and fails inside the
''' library call it reaches first.
''' </summary>
Public Module StringExtensions

    ''' <summary>
    ''' Used to evaluate if a string is equal to zero (0).
    ''' </summary>
    ''' <param name="text">The input string pattern.</param>
    ''' <param name="useRegionDecimalSeparator">True if we are going to evaluate the string based on the separator defined by the Region. False if we are going
    ''' to evaluate the string with a period as decimal separator.</param>
    ''' <returns>True is the string is equal to zero; false otherwise.</returns>
    ''' <remarks></remarks>
    <Extension()>
    Public Function IsNumericZero(ByVal text As String, Optional ByVal useRegionDecimalSeparator As Boolean = False) As Boolean

        ' Validation if we are going to take into account the separator defined in the Region.
        If useRegionDecimalSeparator Then

            ' Set parameters for evaluating the string.
            Dim pattern As String

            ' The pattern for the string evaluation is defined by the decimal separator.
            If FormatUtils.GetRegionalDecimalSeparator = "," Then
                ' Matches "0", or "0," followed by one or more zeros. "00", "0,", "-0" and
                ' input with spaces all fail.
                pattern = "^(0,[0]+|[0])$"
            Else
                ' Any separator other than a comma falls back to the period pattern.
                pattern = "^(0\.[0]+|[0])$"
            End If

            ' Evaluate the string with the regional decimal separator.
            Return Regex.IsMatch(text, pattern)
        Else

            ' Evaluate the string with a period as decimal separator.
            Return Regex.IsMatch(text, "^(0\.[0]+|[0])$")
        End If

    End Function

    ''' <summary>
    ''' Replaces the special sequence "{\ddd}" where ddd is a 3 digit ASCII code with the actual ASCII character.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ReplaceAscii(value As String) As String
        ' Matches a brace, a backslash, exactly three digits and a closing brace, as in
        ' "{\065}".
        Dim regEx = New Regex("{\\(?<ascii>\d{3})}")
        ' Input with no token is returned as the same instance.
        If regEx.IsMatch(value) Then
            Dim evaluator As MatchEvaluator = Function(m)
                                                  Dim strToReplace As String = m.Value
                                                  Dim ascii As Integer = CType(m.Groups("ascii").Value, Integer)
                                                  ' m.Value equals strToReplace, so the whole "{\ddd}"
                                                  ' token becomes one character. For example,
                                                  ' "A{\066}C" yields "ABC".
                                                  Return m.Value.Replace(strToReplace, Chr(ascii).ToString())
                                              End Function
            Return regEx.Replace(value, evaluator)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns the characters from an input string that are between two special characters. For example 
    ''' using this method on the string "This (is a string)" using "(" as the start delimiter and ")" as the end
    ''' delimiter would result in the string "is a string" being returned.
    ''' </summary>
    ''' <param name="txt">Input string to perform the substring operation on.</param>
    ''' <param name="startChar">Start delimiter.</param>
    ''' <param name="endChar">End delimiter.</param>
    ''' <returns></returns>
    <Extension()>
    Public Function Substring(txt As String, startChar As String, endChar As String) As String
        ' Both checks always run. A missing delimiter returns an empty string instead of
        ' throwing.
        If txt.Contains(startChar) And txt.Contains(endChar) Then

            ' Only the first occurrence of each delimiter is used. The +1 below skips exactly
            ' one character, so startChar is expected to be one character long. For example,
            ' "a(bc)d" gives startIndex 1 and endIndex 4, and Substring(2, 2) returns "bc".
            Dim startIndex As Integer = txt.IndexOf(startChar)
            Dim endIndex As Integer = txt.IndexOf(endChar)
            ' If endChar first appears before startChar, the length is negative and Substring
            ' throws.
            Return txt.Substring(startIndex + 1, endIndex - startIndex - 1)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Wraps a string to a specified number of characters max.  This will prevent words from being split
    ''' by looking for a space or dash backwards from the max index.
    ''' </summary>
    ''' <param name="input"></param>
    ''' <param name="maxChars">Max allowable number of characters per line.</param>
    ''' <param name="overFlowChars">Max allowable length of a word to allow to not be split.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Extension()>
    Public Function WordWrap(ByVal input As String, ByVal maxChars As Integer, Optional ByVal overFlowChars As Integer = 0) As IEnumerable(Of String)

        Dim results As New List(Of String)

        input = input.Trim()

        ' Each LF-separated line is wrapped on its own. The Trim in the recursive call drops
        ' the CR of a CRLF pair, and empty lines come back as empty strings.
        If input.Contains(vbLf) Then

            Dim paras() As String = input.Split(CChar(vbLf))

            For Each para As String In paras
                results.AddRange(WordWrap(para, maxChars, overFlowChars))
            Next

        ElseIf input.Length <= maxChars Then
            results.Add(input)
        Else

            Dim length As Integer = maxChars

            ' Searches indexes maxChars down to 1. A space just past the limit still counts
            ' because it is trimmed off the line, and index 0 is never a break point. For
            ' example, with maxChars 10, "hello world again" gives "hello", "world", "again".
            Dim lastSpace As Integer = input.LastIndexOfAny(New Char() {"-"c, " "c}, length, maxChars)

            If lastSpace < 0 AndAlso overFlowChars > 0 Then
                ' Widens the window by overFlowChars, capped at the last index, and searches
                ' only that extra stretch for a break.
                length = Math.Min(length + overFlowChars, input.Length - 1)
                lastSpace = input.LastIndexOfAny(New Char() {"-"c, " "c}, length, Math.Min(overFlowChars, length + 1))
            End If

            ' With no break character in range, input that fits within maxChars +
            ' overFlowChars stays on one line.
            If (lastSpace < 0) AndAlso (input.Length <= (maxChars + overFlowChars)) Then
                results.Add(input)
                Return results
            End If
            If (lastSpace < 0) Then
                ' Otherwise the word is split after exactly maxChars characters.
                lastSpace = maxChars - 1
            End If

            results.Add(input.Substring(0, lastSpace + 1).Trim())

            ' Each pass consumes at least one character when maxChars is at least 1, which
            ' ends the recursion.
            results.AddRange(WordWrap(input.Substring(lastSpace + 1), maxChars, overFlowChars))

        End If

        Return results

    End Function

    ''' <summary>
    ''' Marks parameter as validated to not be nothing. If it is nothing, throws <see cref="ArgumentNullException"/>.
    ''' </summary>
    ''' <param name="value">Value to validate.</param>
    ''' <param name="name">Name to use in exception.</param>
    Public Sub ThrowIfNullOrEmpty(<ValidatedNotNull()> ByVal value As String, ByVal name As String)
        ' An empty string also raises ArgumentNullException, not ArgumentException.
        If String.IsNullOrEmpty(value) Then
            Throw New ArgumentNullException(name)
        End If
    End Sub

End Module
