' Reads and writes the "RTM" block's sample rate, which is stored as whole milliseconds. GetRate
' returns the rate in seconds and falls back to 0.004 on failure or a non-positive value. SetRate
' stores a TimeSpan as milliseconds and logs any exception.
Imports Basler.BESTCOMSPro.UTILITIES
Imports Basler.BESTCOMSPro.MAINLIBRARY

Friend Class RTMLogicBlock
    Inherits BaseLogicBlock

#Region "Constants"
    Private Const DB_KEY As String = "RTM"
#End Region

#Region "Constructors"
    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE)
        MyBase.New(app, configuration, DB_KEY)
    End Sub
#End Region

#Region "Methods"
    Public Function GetRate() As Single
        Dim result As Single = 0
        Try
            ' Converts stored milliseconds to seconds: 20 becomes 0.02.
            result = CSng(GetValue(DB_KEY, RTM_LogicBlockKeys.RATE, False)) / 1000
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
            ' On a read or conversion error, the exception is logged and a 4 ms default is used.
            result = 4 / 1000
        End Try

        ' A zero or negative rate also falls back to 4 ms, so callers always get a positive value.
        If result <= 0 Then
            result = 4 / 1000
        End If
        Return result
    End Function

    Public Sub SetRate(sampleRate As TimeSpan)
        Try
            ' Convert.ToInt32 rounds halves to even, so 2.5 ms is stored as 2; an overflow is
            ' logged rather than rethrown.
            UpdateInt(DB_KEY, RTM_LogicBlockKeys.RATE, Convert.ToInt32(sampleRate.TotalMilliseconds).ToString())
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub
#End Region

End Class
