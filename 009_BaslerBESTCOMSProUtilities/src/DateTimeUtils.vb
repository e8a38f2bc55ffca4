Imports System.Globalization

''' <summary>
''' Date and time conversions: C time_t values (seconds since 1970-01-01 UTC) to and from local
''' DateTime, and the date/time texts of event files.
''' </summary>
Public NotInheritable Class DateTimeUtils

    Private Sub New()
    End Sub

    ''' <summary>Seconds since 1970-01-01 UTC; a time of unspecified kind counts as local.</summary>
    Public Shared Function ToUnixtime(ByVal dt As DateTime) As Long
        Return New DateTimeOffset(If(dt.Kind = DateTimeKind.Utc, dt, DateTime.SpecifyKind(dt, DateTimeKind.Local))).ToUnixTimeSeconds()
    End Function

    ''' <summary>The local time of a time_t value.</summary>
    Public Shared Function ToCSharpTime(ByVal unixTime As Long) As DateTime
        Return DateTimeOffset.FromUnixTimeSeconds(unixTime).LocalDateTime
    End Function

    ''' <summary>The culture's short date and long time pattern, with milliseconds after the seconds.</summary>
    Public Shared Function GetGeneralFormatWithMsec() As String
        Dim info As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Return info.ShortDatePattern & " " & info.LongTimePattern.Replace("ss", "ss.fff")
    End Function

    ''' <summary>
    ''' Reads the first "Date=MM/dd/yyyy" and "Time=HH:mm:ss[.fff]" found in text as a local time;
    ''' without those keys, the "MM/dd/yyyy HH:mm:ss[.fff]" after the first colon, as SSE plot
    ''' files write "Start Time: 12/01/2026 10:20:30.500".
    ''' </summary>
    Public Shared Function ParseDateTime(ByVal text As String, ByRef result As DateTime) As Boolean
        Dim dateText As String = ValueAfter(text, "Date=")
        Dim timeText As String = ValueAfter(text, "Time=")
        If dateText Is Nothing OrElse timeText Is Nothing Then
            Dim words As String() = text.Substring(text.IndexOf(":"c) + 1).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length < 2 Then Return False
            dateText = words(0)
            timeText = words(1)
        End If
        Return DateTime.TryParseExact(dateText & " " & timeText, {"MM/dd/yyyy HH:mm:ss.fff", "MM/dd/yyyy HH:mm:ss"},
                                      CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal, result)
    End Function

    Private Shared Function ValueAfter(ByVal text As String, ByVal key As String) As String
        Dim i As Integer = text.IndexOf(key, StringComparison.Ordinal)
        If i < 0 Then Return Nothing
        Return text.Substring(i + key.Length).Trim().Split({" "c, ControlChars.Tab, ","c}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
    End Function

End Class
