' Supplies default behaviour for data loggers that derived classes override: no lines, no points,
' an empty point list, a blue line colour and a 1 ms sample rate. Settings are held in a
' DataLoggerSettings object. Initialize fills it from the application database, and Close writes
' it back only when Screen_SaveSettings is True, then calls Destroy to drop the settings and
' application references. Both LogEvent overloads pass events and exceptions to the application's
' event queue, so they depend on the constructor that receives the application. Protected helpers
' choose a default file name and format durations for display.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary
Friend MustInherit Class BaseDataLogger
    Implements IDataLogger

#Region "Class Variables"
    ''' <summary>
    ''' Used by both LogEvent overloads; set only by the one-argument constructor and cleared by
    ''' Destroy.
    ''' </summary>
    Protected _app As IApplication
    ''' <summary>
    ''' Created with the object, so GetSettings and AdjustFileName have settings to read before
    ''' Initialize runs; Initialize then overwrites the values from the database.
    ''' </summary>
    Protected _settings As New DataLoggerSettings

#End Region

#Region "Constructor"
    Protected Sub New(app As IApplication)
        _app = app
    End Sub

    ''' <summary>
    ''' Leaves _app unset, so LogEvent relies on the other constructor.
    ''' </summary>
    Protected Sub New()
    End Sub


#End Region

#Region "Class Methods"

    Public Overridable Sub Destroy()
        _app = Nothing
        _settings = Nothing
    End Sub

    Public Overridable Function AutoGenColors() As Boolean Implements IDataLogger.AutoGenColors
        Return True
    End Function

    ''' <summary>
    ''' The save must run before Destroy, because Destroy sets _settings to Nothing; after Close the
    ''' instance holds neither settings nor the application.
    ''' </summary>
    Public Overridable Sub Close() Implements IDataLogger.Close
        Using db As New AppDatabase
            If _settings.Screen_SaveSettings Then
                db.SaveClassSettings(_settings, GetType(DataLoggerSettings))
            End If
        End Using
        Destroy()
    End Sub

    Public Overridable Function GetLineColor(lineid As Integer) As Color Implements IDataLogger.GetLineColor
        Return Color.Blue
    End Function

    Public Overridable Function GetLineCount() As Integer Implements IDataLogger.GetLineCount
        Return 0
    End Function

    Public Overridable Function GetLineData(lineId As Integer) As List(Of ZGphPoint) Implements IDataLogger.GetLineData
        Return New List(Of ZGphPoint)
    End Function

    Public Overridable Function GetLineName(lineid As Integer) As String Implements IDataLogger.GetLineName
        Return String.Empty
    End Function

    Public Overridable Function GetPointCount() As Integer Implements IDataLogger.GetPointCount
        Return 0
    End Function

    Public Overridable Function GetPreTriggerSampleCount() As Integer Implements IDataLogger.GetPreTriggerSampleCount
        Return 0
    End Function

    Public Overridable Function GetSampleRate() As TimeSpan Implements IDataLogger.GetSampleRate
        Return TimeSpan.FromMilliseconds(1)
    End Function

    Public Overridable Function GetSettings() As DataLoggerSettings
        Return _settings
    End Function

    Protected Friend Sub Initialize()
        Using db As New AppDatabase
            db.ReadClassSettings(_settings, GetType(DataLoggerSettings))
        End Using
    End Sub

    Public Overridable Sub LogEvent(ByVal ex As Exception) Implements IDataLogger.LogEvent
        _app.AddExceptionToEventQueue(ex, True)
    End Sub

    Public Overridable Sub LogEvent(msg As String) Implements IDataLogger.LogEvent
        _app.AddEventToEventQueue(msg)
    End Sub

    Public Overridable Sub ShowInfo(owner As System.Windows.Forms.IWin32Window) Implements IDataLogger.ShowInfo
    End Sub

    ''' <summary>
    ''' Checks three sources in order: the given name, then the saved FileName setting, then the
    ''' user's Documents folder. For example, Nothing with no saved name returns the Documents path,
    ''' and Nothing and empty strings are treated alike at both steps.
    ''' </summary>
    Protected Function AdjustFileName(ByVal fn As String) As String
        Dim fileName As String = fn
        If String.IsNullOrEmpty(fn) Then
            fileName = _settings.FileName
            If String.IsNullOrEmpty(fileName) Then
                fileName = GetMyDocsFolder()
            End If
        End If
        Return fileName
    End Function

    ''' <summary>
    ''' Starts from the largest non-zero unit and lists the whole smaller units after it, so 1 h 5 m
    ''' 3 s gives "1 h, 5 m, 3 s"; anything under a minute shows fractional total seconds, such as
    ''' "12.345 s".
    ''' </summary>
    Protected Function FormatTimeSpan(value As TimeSpan) As String
        Dim msg As String = String.Empty
        If value.Days > 0 Then
            msg = String.Format("{0} d, {1} h, {2} m, {3} s", value.Days, value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Hours > 0 Then
            msg = String.Format("{0} h, {1} m, {2} s", value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Minutes > 0 Then
            msg = String.Format("{0} m, {1} s", value.Minutes, value.Seconds)
        Else
            msg = String.Format("{0:F3} s", value.TotalSeconds)
        End If

        Return msg
    End Function

    Protected Function GetMyDocsFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    End Function

#End Region


    ''' <summary>
    ''' Explicit interface member, so callers holding an IDataLogger reach the Protected Friend
    ''' Initialize.
    ''' </summary>
    Private Sub IDataLogger_Initialize() Implements IDataLogger.Initialize
        Me.Initialize()
    End Sub

End Class
