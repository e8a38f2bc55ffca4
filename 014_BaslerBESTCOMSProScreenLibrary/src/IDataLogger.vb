Imports Basler.BESTCOMSPro.Utilities
Imports System.Windows.Forms

Interface IDataLogger

    Sub Initialize()
    Sub Close()
    Sub ShowInfo(owner As IWin32Window) ' sorta breaks the "don't specify UI" interface, but can't have a form on main thread

    ''' <summary>
    ''' SampleRate, AutoGenColors and PreTriggerSampleCount share names with GphChannelUCOptionEnum
    ''' codes 5, 7 and 20.
    ''' </summary>
    Function GetSampleRate() As TimeSpan

    Function GetLineCount() As Integer
    Function GetLineData(lineId As Integer) As List(Of ZGphPoint)
    Function AutoGenColors() As Boolean
    Function GetLineColor(lineid As Integer) As Drawing.Color
    Function GetLineName(lineid As Integer) As String
    Function GetPointCount() As Integer
    Function GetPreTriggerSampleCount() As Integer

    Sub LogEvent(ex As Exception)
    Sub LogEvent(msg As String)

End Interface
