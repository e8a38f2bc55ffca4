' Filters and checks numeric text entry for Windows Forms controls using the current culture's
' number symbols. The key-press handlers build a NumericCharList on each call and mark any key
' that is neither a digit nor an allowed string as handled, which drops it. The text-changed
' handlers clean a whole string passed ByRef: other characters become spaces, extra or forbidden
' negative signs are stripped, and for integers so are decimal separators, then outer whitespace
' is trimmed. The range validators parse a control's Text and compare it with bounds.
Imports System.Globalization
Imports System.Windows.Forms

Public NotInheritable Class NumericTextBoxHandler
#Region "Private Classes"
    ''' <summary>
    ''' Lists the strings a key press may match besides digits. It is rebuilt on every key-press
    ''' call, so it follows the culture in effect at that moment.
    ''' </summary>
    Private Class NumericCharList
        Private _allowchars As New List(Of String)

        Public Property AllowChars() As List(Of String)
            Get
                Return _allowchars
            End Get
            Set(ByVal value As List(Of String))
                _allowchars = value
            End Set
        End Property

        Public Sub New(Optional allowdecimal As Boolean = True, Optional allownegative As Boolean = True)
            Dim nfi As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat

            If allowdecimal Then
                AllowChars.Add(nfi.NumberDecimalSeparator)
            End If

            If allownegative Then
                AllowChars.Add(nfi.NegativeSign)
            End If

            AllowChars.Add(nfi.NumberGroupSeparator)

            ' Enter, Backspace and space always pass. The group separator also passes here, but
            ' the text-changed cleaners later turn it into a space.
            AllowChars.Add(vbCr)
            AllowChars.Add(vbBack)
            AllowChars.Add(" ")
        End Sub

        Public Sub AddChar(chr As String)
            AllowChars.Add(chr)
        End Sub

        Public Sub RemoveChar(chr As String)
            AllowChars.Remove(chr)
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Shared by all callers. ValidateRange_Decimal widens both bounds and the zero band by this
    ''' amount.
    ''' </summary>
    Private Shared _tolerance As Double = 0.0000001

    Private Sub New()
    End Sub

    Public Shared Property Tolerance() As Double
        Get
            Return _tolerance
        End Get
        Set(ByVal value As Double)
            _tolerance = value
        End Set
    End Property

    Public Shared Sub OnKeyPress(ByVal e As KeyPressEventArgs, allowchr As List(Of String))
        Dim input As String = e.KeyChar.ToString()
        If Char.IsDigit(e.KeyChar) Then
            ' Digits are OK
        ElseIf (From allowChar As String In allowchr Where input.Equals(allowChar)).Any Then

        Else
            ' Consume this invalid key.
            e.Handled = True
        End If
    End Sub

    Public Shared Function OnKeyPress_Decimal(e As KeyPressEventArgs, Optional allownegative As Boolean = True) As Boolean
        Dim nchrlist As New NumericCharList(True, allownegative)
        OnKeyPress(e, nchrlist.AllowChars)
        ' True means the key was accepted, not consumed.
        Return Not e.Handled
    End Function

    Public Shared Function OnKeyPress_Integer(e As KeyPressEventArgs, Optional allownegative As Boolean = True) As Boolean
        Dim nchrlist As New NumericCharList(False, allownegative)
        OnKeyPress(e, nchrlist.AllowChars)
        Return Not e.Handled
    End Function

    ''' <summary>
    ''' With min 0 and max 10, "10.00000005" passes because max + Tolerance is 10.0000001. With
    ''' AllowZero False, "0.00000005" fails as zero. Unparsable text or a non-Control sender is
    ''' logged, and the function ends without a Return, yielding False.
    ''' </summary>
    Public Shared Function ValidateRange_Decimal(sender As Object, min As Double, max As Double, Optional AllowZero As Boolean = True) As Boolean
        Try
            'Read the entire string to check if it is a valid double
            Dim num As Double = CDbl(DirectCast(sender, Control).Text)
            If num < (min - Tolerance) Then
                Return False
            End If
            If num > (max + Tolerance) Then
                Return False
            End If
            If Not AllowZero Then
                If num > (-Tolerance) And num < Tolerance Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' CInt rounds decimal text to even, so "2.5" is checked as 2. Parse failures are logged and
    ''' yield False.
    ''' </summary>
    Public Shared Function ValidateRange_Integer(sender As Object, Optional min As Integer = Int32.MinValue, Optional max As Integer = Int32.MaxValue, Optional AllowZero As Boolean = True) As Boolean
        Try
            'Read the entire string to check if it is a valid integer
            Dim num As Integer = CInt(DirectCast(sender, Control).Text)
            If num < min Then
                Return False
            End If
            If num > max Then
                Return False
            End If
            If Not AllowZero AndAlso num = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Function

    Public Shared Sub OnTextChanged_Integer(ByRef txt As String, Optional allownegative As Boolean = True)
        Dim nfi As NumberFormatInfo

        nfi = CultureInfo.CurrentCulture.NumberFormat
        RemoveNonNumericDigits(txt)

        If allownegative = False Then
            txt = txt.Replace(nfi.NegativeSign, "")
        Else
            RemoveMultiple(txt, nfi.NegativeSign)
        End If
        ' The separator is deleted rather than truncated at, so "1.5" becomes "15".
        txt = txt.Replace(nfi.NumberDecimalSeparator, "")

        'Finally trim the string
        txt = txt.TrimStart(New Char() {}).TrimEnd(New Char() {})
    End Sub

    Public Shared Sub OnTextChanged_Decimal(ByRef txt As String, Optional allownegative As Boolean = True)
        Dim nfi As NumberFormatInfo

        nfi = CultureInfo.CurrentCulture.NumberFormat
        RemoveNonNumericDigits(txt)

        If allownegative = False Then
            txt = txt.Replace(nfi.NegativeSign, "")
        Else
            RemoveMultiple(txt, nfi.NegativeSign)
        End If

        'Finally trim the string
        txt = txt.TrimStart(New Char() {}).TrimEnd(New Char() {})
    End Sub

    ''' <summary>
    ''' Characters are replaced rather than deleted, so the length stays the same. For example,
    ''' "a1,5" with "." as the separator becomes " 1 5", and the callers trim only the outer spaces.
    ''' </summary>
    Public Shared Sub RemoveNonNumericDigits(ByRef txt As String)
        Dim nfi As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
        Dim str As Char() = txt.ToCharArray()
        For i As Integer = 0 To str.Length - 1
            If Not (Char.IsDigit(str(i)) Or (CStr(str(i)) = nfi.NegativeSign) Or (CStr(str(i)) = nfi.NumberDecimalSeparator)) Then
                str(i) = " "c
            End If
        Next
        txt = New String(str)
    End Sub

    ''' <summary>
    ''' Keeps the first occurrence wherever it sits and deletes the rest. For "-1-2", negpos is 0,
    ''' giving "-" &amp; "12" = "-12"; "1-2-" becomes "1-2". Only single-character finds are ever
    ''' counted.
    ''' </summary>
    Private Shared Sub RemoveMultiple(ByRef txt As String, find As String)
        Dim count = (From s In txt.ToCharArray() Where CStr(s) = find Select s).Count

        If count > 1 Then
            Dim negpos As Integer = txt.IndexOf(find)
            txt = txt.Substring(0, negpos + 1) & txt.Substring(Math.Min(negpos + 1, txt.Length - 1)).Replace(find, "")
        End If
    End Sub
End Class
