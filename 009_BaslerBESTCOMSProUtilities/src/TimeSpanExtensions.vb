Public Module TimeSpanExtensions

    ''' <summary>
    ''' These format strings are read once, the first time the module is used.
    ''' </summary>
    Private HOURS_FORMAT As String = MLString.ml_string(228, "{0} hours")
    Private HOUR_FORMAT As String = MLString.ml_string(229, "{0} hour")
    Private MINUTES_FORMAT As String = MLString.ml_string(230, "{0} minutes")
    Private MINUTE_FORMAT As String = MLString.ml_string(231, "{0} minute")
    Private SECONDS_FORMAT As String = MLString.ml_string(232, "{0} seconds")

    ''' <summary>
    ''' Creates a string that represents the total time in days, hours, minutes and seconds.  This
    ''' method avoids computing partial hours when the total time span is a few minutes.
    ''' </summary>
    ''' <param name="span">Time span to be measured.</param>
    ''' <returns>Human friendly string</returns>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToElapsedTimeString(ByVal span As TimeSpan) As String

        Dim result As String = String.Empty

        ' Under a minute only whole seconds are shown, so 59.9 s gives "59 seconds". Negative
        ' spans also land here.
        If span.TotalMinutes < 1 Then
            result = String.Format(SECONDS_FORMAT, span.Seconds)
        ElseIf span.TotalMinutes < 2 Then
            If span.Seconds > 0 Then
                result = String.Format("{0}, {1}", String.Format(MINUTE_FORMAT, span.Minutes), String.Format(SECONDS_FORMAT, span.Seconds))
            Else
                result = String.Format(MINUTE_FORMAT, span.Minutes)
            End If
        ElseIf span.TotalHours < 1 Then
            ' Zero seconds are left out. For example, 120 s gives "2 minutes" and 125 s gives
            ' "2 minutes, 5 seconds".
            If span.Seconds > 0 Then
                result = String.Format("{0}, {1}", String.Format(MINUTES_FORMAT, span.Minutes), String.Format(SECONDS_FORMAT, span.Seconds))
            Else
                result = String.Format(MINUTES_FORMAT, span.Minutes)
            End If
        ElseIf span.TotalHours < 2 Then
            If span.Minutes > 0 Then
                result = String.Format("{0}, {1}", String.Format(HOUR_FORMAT, span.Hours), String.Format(MINUTES_FORMAT, span.Minutes))
            Else
                result = String.Format(HOUR_FORMAT, span.Hours)
            End If
        Else
            If span.Minutes > 0 Then
                result = String.Format("{0}, {1}", String.Format(HOURS_FORMAT, span.Days * 24 + span.Hours), String.Format(MINUTES_FORMAT, span.Minutes))
            Else
                result = String.Format(HOURS_FORMAT, span.Days * 24 + span.Hours)
            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Creates a string that represents a TimeSpan "d.hh:mm:ss.xxx" in a shortened format: "d days, h hours, m minutes, s seconds".
    ''' </summary>
    ''' <param name="value">TimeSpan to represent as a string.</param>
    ''' <returns>A shortened string that represents a TimeSpan.</returns>
    ''' <remarks>
    ''' This is usefull in situations where the time span is greater than one minute and there is no need
    ''' to display the milliseconds portion of the TimeSpan.
    ''' </remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToShortTimeString(value As TimeSpan) As String
        Dim timeString = String.Empty
        ' Every smaller unit is printed even when it is zero, so one hour gives "1 h, 0 m, 0
        ' s".
        If value.Days > 0 Then
            timeString = String.Format("{0} d, {1} h, {2} m, {3} s", value.Days, value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Hours > 0 Then
            timeString = String.Format("{0} h, {1} m, {2} s", value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Minutes > 0 Then
            timeString = String.Format("{0} m, {1} s", value.Minutes, value.Seconds)
        Else
            ' Below a minute the fraction is kept to three decimals, so 1.5 s gives "1.500 s".
            timeString = String.Format("{0:F3} s", value.TotalSeconds)
        End If
        Return timeString
    End Function

End Module
