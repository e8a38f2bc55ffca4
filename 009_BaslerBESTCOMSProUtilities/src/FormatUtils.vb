Imports System.Globalization

''' <summary>
''' Static class containing additional utilities methods useful to format data types.
''' </summary>
Public NotInheritable Class FormatUtils
    ''' <summary>
    ''' Private constructor, because all members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    'Special format prefixes
    Private Const SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR As String = "R"
    ''' <summary>
    ''' Format-string prefixes: "R" is significant digits without grouping and honours the
    ''' increment. "M" is significant digits with grouping. "Z" is like "M" but shows zero as
    ''' "0". The digits after the prefix give the count, e.g. "R4" means 4.
    ''' </summary>
    Private Const SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR As String = "M"
    'Special format prefix , which will display zero value as 0. Used to show
    'values as X.XX, in case of X value is 0, it will be displayed as 0.XX
    Private Const SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO As String = "Z"

    ''' <summary>
    ''' Change the decimal separator in the input string to the current regional decimal separator.
    ''' </summary>
    ''' <param name="data">Data in which the original decimal separator will be replaced, if necessary.</param>
    ''' <returns>Data with the decimal separator replaced with the current regional decimal separator.</returns>
    ''' <seealso cref="UnsetDecimalSeparator(String)">UnsetDecimalSeparator</seealso>
    Public Shared Function SetDecimalSeparator(ByVal data As String) As String

        ' Nothing or whitespace input is returned unchanged.
        If String.IsNullOrWhiteSpace(data) Then Return data

        ' Convert a period to the regional decimal separator.
        Dim regionalSeparator As String = GetRegionalDecimalSeparator()
        If regionalSeparator <> "." Then
            ' Every period is replaced, e.g. "1.5" becomes "1,5" where the regional separator
            ' is a comma.
            Return data.Replace(".", regionalSeparator)
        End If

        Return data

    End Function

    ''' <summary>
    ''' Change the current regional decimal separator in the input string to a period character.
    ''' </summary>
    ''' <param name="data">Data in which the regional decimal separator will be replaced, if necessary.</param>
    ''' <returns>Data with the regional decimal separator replaced with a period.</returns>
    ''' <seealso cref="SetDecimalSeparator(String)">SetDecimalSeparator</seealso>
    Public Shared Function UnsetDecimalSeparator(ByVal data As String) As String

        If String.IsNullOrWhiteSpace(data) Then Return data

        ' Convert the regional input decimal separator to a period.
        Dim regionalSeparator As String = GetRegionalDecimalSeparator()
        If regionalSeparator <> "." Then
            ' Reverse of SetDecimalSeparator, e.g. "1,5" becomes "1.5".
            Return data.Replace(regionalSeparator, ".")
        End If

        Return data

    End Function

    ''' <summary>
    ''' Get the current regional number format's decimal separator.
    ''' </summary>
    ''' <returns>String containing the decimal separator.</returns>
    Public Shared Function GetRegionalDecimalSeparator() As String

        ' Follows the current thread's culture, so the result changes if that culture changes
        ' at run time.
        Return NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
    End Function

    ''' <summary>
    ''' Get the United States number format's decimal.
    ''' </summary>
    ''' <returns>String containing the decimal.</returns>
    Public Shared Function GetUSDecimalSeparator() As String

        ' A new CultureInfo is built on each call, so the result does not follow the thread
        ' culture.
        Return New CultureInfo("en-US").NumberFormat.NumberDecimalSeparator

    End Function

    ''' <summary>
    ''' Get the current regional number format's list separator.
    ''' </summary>
    ''' <returns>String containing the list separator (delimiter).</returns>
    Public Shared Function GetRegionalListSeparator() As String

        Return CultureInfo.CurrentCulture.TextInfo.ListSeparator

    End Function

    ''' <summary>
    ''' Get the United States number format's list separator (delimiter).
    ''' </summary>
    ''' <returns>String containing the list separator (delimiter).</returns>
    Public Shared Function GetUSListSeparator() As String

        Return New CultureInfo("en-US").TextInfo.ListSeparator

    End Function


#Region " Format Method "
    ''' <summary>
    ''' Format an expression with the input database, or datasheet, format type.
    ''' </summary>
    ''' <param name="expression">The expression value to format for display.</param>
    ''' <param name="formatStr">The database format string.</param>
    ''' <param name="databaseIncrement">The database increment value to be used in approximating the number of decimal places in the format string.</param>
    ''' <param name="deviceScalingFactor">The device scaling factor to be divided into the set increment value. Default value is 1.</param>
    ''' <returns>The formatted string.</returns>
    Public Shared Function Format(ByVal expression As Double, ByVal formatStr As String, _
                                  Optional ByVal databaseIncrement As String = "0", _
                                  Optional ByVal deviceScalingFactor As Integer = 1) As String

        Dim retVal As String = String.Empty

        ' formatStr must not be Nothing. TrimStart removes every leading prefix letter, and
        ' CInt throws InvalidCastException when no number follows, as with "R" alone.
        If formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR) Then
            ' Significant digit format without a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR.ToCharArray()))

            Dim fDBIncrement As Double
            If IsNumeric(databaseIncrement) Then
                ' The period is swapped for the regional separator before CDbl, which parses
                ' in the current culture. The result is then scaled, e.g. "0.1" with a scaling
                ' factor of 10 gives 0.01.
                fDBIncrement = CDbl(SetDecimalSeparator(databaseIncrement)) / deviceScalingFactor
            Else
                ' A non-numeric increment becomes 0, which sets no minimum step.
                fDBIncrement = 0.0
            End If
            ' The increment goes through ToString and back through CDbl in
            ' SignificantDigitFormat, both in the current culture.
            Dim incrementActual As String = GetIncrementFromFormat(expression, formatStr, fDBIncrement, False).ToString()

            ' Only this branch caps decimals at sigDigits - 1 and applies the increment.
            retVal = SignificantDigitFormat(expression, sigDigits, False, True, incrementActual)

        ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR) Then
            ' Significant digit format with a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR.ToCharArray()))
            retVal = SignificantDigitFormat(expression, sigDigits, True, False)

        ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO) Then
            ' Significant digit format with a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO.ToCharArray()))
            ' Same as "M", but a zero value prints as "0".
            retVal = SignificantDigitFormat(expression, sigDigits, True, False, , True)
        Else
            ' Use the preset, known Microsoft formatting values.
            retVal = Strings.Format(expression, formatStr)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Format an expression with the input database, or datasheet, format type.
    ''' </summary>
    ''' <param name="expression">The expression value to format for display.</param>
    ''' <param name="formatStr">The database format string.</param>
    ''' <param name="actualIncrement">The increment value to be used in approximating the number of decimal places in the format string.</param>
    ''' <returns>The formatted string.  Note that unlike the other overload for this function, the increment value is assumed not to need
    ''' to be divided by the device scaling factor.</returns>
    Public Shared Function Format(ByVal expression As Double, ByVal formatStr As String, _
                                  ByVal actualIncrement As Double) As String

        Dim retVal As String = String.Empty

        If formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR) Then
            ' Significant digit format without a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR.ToCharArray()))
            ' Unlike the other overload, the increment is used as given, with no parsing or
            ' scaling.
            retVal = SignificantDigitFormat(expression, sigDigits, False, True, actualIncrement.ToString())

        ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR) Then
            ' Significant digit format with a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR.ToCharArray()))
            retVal = SignificantDigitFormat(expression, sigDigits, True, False)

        ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO) Then
            ' Significant digit format with a thousands separating character (comma).
            Dim sigDigits As Integer = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO.ToCharArray()))
            retVal = SignificantDigitFormat(expression, sigDigits, True, False, , True)
        Else
            ' Use the preset, known Microsoft formatting values.
            retVal = Strings.Format(expression, formatStr)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Rounds, format to sigDigits with commas if includeGroupSeperator is true, and returns the string
    ''' representation of value.  Due to the small number of significant digits used, the maximum double
    ''' resolution error is not an issue.
    ''' </summary>
    ''' <param name="value">The double to be converted to a string.</param>
    ''' <param name="sigDigits">The number of desired digits.</param>
    ''' <param name="includeGroupSeperator">Include digits groupings (usually set to true)</param>
    ''' <param name="isSettingFormat">If true, the number of decimal places is limited to sigDigits - 1.</param>
    ''' <param name="actualIncrement">(optional) The actualIncrement used to calibrate (See GetIncrementFromFormat).</param>
    ''' <param name="forceZero">(optional) If Value is 0 and this is true, format will be set to "#0"</param>
    ''' <returns>A string representation of value.</returns>
    ''' <remarks>This method will round using MidpointRounding.AwayFromZero</remarks>
    Private Shared Function SignificantDigitFormat(ByVal value As Double, _
                                                   ByVal sigDigits As Integer, _
                                                   ByVal includeGroupSeperator As Boolean, _
                                                   ByVal isSettingFormat As Boolean, _
                                                   Optional ByVal actualIncrement As String = Nothing, _
                                                   Optional ByVal forceZero As Boolean = False) As String
        Dim leadingPositions As Integer

        Dim fmt As String
        Dim decimalPlaces As Integer
        Dim isExact As Boolean = False

        ' Worked example: 123.456 with 4 digits gives 1 decimal place. An increment of "0.5"
        ' needs 1 place too, so the format is "#0.0" and the result is "123.5".
        leadingPositions = GetDecimalPlaces(value, sigDigits, isExact)

        ' If Including Grouping Seperator (as in 1,234.5)
        If includeGroupSeperator Then
            fmt = "#,##0"
        Else  ' If Not including Grouping Seperator (as in 1234.5)
            fmt = "#0"
        End If

        ' The following code makes sure that decimal positions are shown
        ' correctly (to the third decimal place in the 0 - 1.00 range, values such as
        ' 0.1, and determining the correctness of the number of decimal positions in values < 1 (e.g. 0.001))
        If isSettingFormat Then
            ' Example: 0.0123 with 3 digits gives leadingPositions 4, which is capped here to
            ' 2.
            decimalPlaces = Math.Min(sigDigits - 1, leadingPositions)
        Else
            decimalPlaces = leadingPositions
        End If
        If Not String.IsNullOrWhiteSpace(actualIncrement) Then
            ' This Math.Abs is important, if increment is -0.01 (negative),
            ' we treat it like 0.01 (positive)
            Dim absIncrement As Double = Math.Abs(CDbl(actualIncrement))
            ' An integral increment such as 5 leaves a fraction of 0 and gives no decimals. An
            ' increment of 2.5 is treated as 0.5.
            If absIncrement > 0.0 Then
                ' Chop the integral part of the number if any, we are interested
                ' only in the fractional part.
                absIncrement -= Math.Truncate(absIncrement)
            End If

            If absIncrement = 0.0 Then
                decimalPlaces = 0
            Else
                Dim leadingZeroCount As Integer = 0

                ' Count how many powers of 10 is the absolute increment to push
                ' it to the one's place. Count the places on leading zeros. Cap
                ' the maximum value if needed.
                While absIncrement < 1.0
                    ' A fraction of 0.5 takes one multiplication, allowing at most 1 decimal
                    ' place. This count can only lower decimalPlaces, never raise it.
                    absIncrement *= 10.0
                    leadingZeroCount += 1
                End While

                decimalPlaces = Math.Min(decimalPlaces, leadingZeroCount)
            End If
        End If

        If decimalPlaces > 0 Then
            ' Add the point to the format, and 0's for as many decimals we need.
            fmt += "."
            For i As Integer = 0 To decimalPlaces - 1
                fmt += "0"
            Next
        ElseIf leadingPositions < 0 Then
            ' -leadingPositions is the number of powers of -10 (or .1
            ' or 10^-leadingPositions) to push the significant digit to
            ' the ones place.
            value *= System.Math.Pow(10, leadingPositions)
            ' Worked example: 12345 with 2 digits has leadingPositions -3. 12.345 rounds to 12
            ' and scales back to 12000, shown as "12,000" with grouping. This path runs only
            ' when no decimals are printed, and it rounds the value rather than the format.
            value = System.Math.Round(value, MidpointRounding.AwayFromZero)
            value /= System.Math.Pow(10, leadingPositions)
        End If

        ' value is zero here only when the input was zero, because rounding keeps the first
        ' significant digit. Without forceZero, zero with 3 digits prints as "0.000".
        If forceZero AndAlso value = 0.0 Then
            fmt = "#0"
        End If

        ' Strings.Format renders "," and "." in the pattern with the current culture's group
        ' and decimal separators.
        Return Strings.Format(value, fmt)
    End Function

    ''' <summary>
    ''' Returns the number places past the decimals that should be formatted.
    '''  </summary>
    ''' <param name="value">The number whose decimal places are tested.</param>
    ''' <param name="sigDigits">The current database format of the number.</param>
    ''' <param name="isExact">If value is an exact power of 10 (e.g. 100 or 10,000 or .001), True, else False.</param>
    ''' <returns>The number of decimal places past the decimal point, can be negative.</returns>
    Public Shared Function GetDecimalPlaces(ByVal value As Double, ByVal sigDigits As Integer, Optional ByRef isExact As Boolean = False) As Integer
        Dim leading As Double

        ' Must return 0 for zero regardless of sigDigits, it's unambiguous.
        ' Math.Log10(0) return NaN and math, overflow, and domain errors are not very good.
        If (value = 0.0) Then
            ' Zero yields sigDigits decimal places, e.g. 3 digits give "0.000" before any cap.
            leading = 0
            isExact = False
        Else
            ' Log base 10 of value equals the number of leading digits in value 
            ' (i.e. Math.Log10(99.9) equals 1.99 because 99.9 has 2 leading digits
            leading = Math.Log10(Math.Abs(value)) + 1.0
            ' The leading digits changes if value is an exact power of 10.
            ' Normally 99.9 and 100 have the same number of leading digits
            ' but their logs in base 10 are different (1.99 an 2 resp).
            If leading = Math.Floor(leading) Then
                ' isExact is set only when Math.Log10 returns a whole number, such as 2 for
                ' 100. The sign of value is ignored because Abs is taken.
                isExact = True
            Else
                leading = Math.Floor(leading)
                isExact = False
            End If
        End If

        ' decimalPlaces equals the number of decimal places to be formatted.
        ' For positive numbers greater than (or equal) to 1 it is the number of digits after the decimal point.
        ' For example, if value = 123.4 and sigDigits = 4, decimalPlaces = 4 - 3 = 1
        ' Another example, If value = 0.0123 and sigDigits = 4, decimalPlaces = 4 - (-1) = 5
        ' For negatives, decimalPlaces is the number positions to shift 
        ' the decimal to the right within value so the number of significant
        ' digits is sigDigits.  E.g. if value 1234.5678 and sigDegits = 4
        ' decimalPlaces = 4 - 4 = 0.  E.g. if value = 1234.5 and sigDigits = 2
        ' decimalPlaces = 2 - 4 = -2
        Return sigDigits - CInt(leading)
    End Function
#End Region

    ''' <summary>
    ''' Non-"R", "M" and "Z" formats return databaseIncrement unchanged. For the others, the
    ''' sign of databaseIncrement sets the step's sign and its magnitude is the smallest allowed
    ''' step.
    ''' </summary>
    Public Shared Function GetIncrementFromFormat(ByVal value As Double, ByVal formatStr As String, ByVal databaseIncrement As Double, Optional ByVal isKeyUp As Boolean = False) As Double
        Dim increment As Double = 1
        Dim sigDigits As Integer
        Dim isExact As Boolean = False

        If formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR) OrElse _
            formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO) OrElse _
            formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR) Then

            ' Zero is only a starting value. The outer test matched one prefix, so one branch
            ' below always assigns it.
            sigDigits = 0

            If formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR) Then
                ' Significant digit format with a thousands separating character (comma).
                sigDigits = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_SEPARATOR.ToCharArray()))

            ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO) Then
                sigDigits = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITH_FORCED_ZERO.ToCharArray()))

            ElseIf formatStr.StartsWith(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR) Then
                sigDigits = CInt(formatStr.TrimStart(SPECIAL_FORMAT_PREFIX_WITHOUT_SEPARATOR.ToCharArray()))

            End If
            Dim decPlaces As Integer = GetDecimalPlaces(value, sigDigits, isExact)

            ' At an exact power of ten one more decimal is used in the listed combinations.
            ' Stepping down from 100 with "R3" therefore moves by 0.1 to 99.9 instead of by 1.
            If (value >= 0.0) AndAlso (isExact = True) AndAlso (Not isKeyUp) AndAlso (databaseIncrement >= 0.0) Then
                ' Bump the decimal places up to convert from the number 
                ' needed to display 99999.99 to that needed to display 100000.0 
                ' Only when the increment is positive.
                decPlaces += 1
            ElseIf (value < 0.0) AndAlso (isExact = True) AndAlso (isKeyUp) AndAlso (databaseIncrement >= 0.0) Then
                ' Bump the decimal places up to convert from the number 
                ' needed to display -100000.01 to that needed to display -100000.1 
                ' Only when the increment is positive.
                decPlaces += 1

            ElseIf (value >= 0.0) AndAlso (isExact = True) AndAlso (isKeyUp) AndAlso (databaseIncrement < 0.0) Then
                ' Bump the decimal places up when the increment is negative.
                decPlaces += 1
            ElseIf value < 0.0 Then
                If (isExact = True) AndAlso (Not isKeyUp) AndAlso (databaseIncrement < 0.0) Then
                    ' Bump the decimal places up to convert from the number 
                    ' needed to display -100000.01 to that needed to display -100000.1 
                    ' Only when the increment is negative.
                    decPlaces += 1
                End If
            End If

            ' Example: 123.4 with "R4" gives decPlaces 1, so the step is 0.1. With
            ' databaseIncrement 0.5 the step becomes 0.5, and with -0.01 it becomes -0.1.
            ' 12345 with "R2" gives decPlaces -3 and a step of 1000.
            Dim totalDec As Integer = Math.Min(sigDigits - 1, decPlaces)
            'get unit increment based on num decimals
            increment /= Math.Pow(10, totalDec)

            ' A zero databaseIncrement counts as positive here and in the tests above.
            If (databaseIncrement < 0.0) Then
                increment *= -1
            End If

            ' Makes sure our increments/decrements are greater
            ' than or equal to databaseIncrement.  Note: databaseIncrement
            ' could be increasing or decreasing, find the smaller or larger 
            ' based on sign.
            If (databaseIncrement >= 0.0) Then
                increment = Math.Max(increment, databaseIncrement)
            Else
                increment = Math.Min(increment, databaseIncrement)
            End If
        Else
            'use database file increment, not normal datasheet increment
            increment = databaseIncrement
        End If

        Return increment
    End Function

End Class
