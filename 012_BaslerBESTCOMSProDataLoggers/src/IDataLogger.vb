' Declares what a data logger source must supply for graphing: setup and close calls, an info
' dialog, each line's point list, color and name, the sample spacing, point count and pre-trigger
' count.
Imports Basler.BESTCOMSPro.Utilities
Imports System.Collections.Generic
Imports System.Drawing

Interface IDataLogger
   Sub Initialize()
   Sub Close()
   Sub ShowInfo(ByVal owner As System.Windows.Forms.IWin32Window)
   Function GetSampleRate() As TimeSpan ' Returns the time between samples
   Function GetLineCount() As Integer
   Function GetLineData(ByVal lineId As Integer) As List(Of ZGphPoint)
   Function AutoGenColors() As Boolean
   Function GetLineColor(ByVal lineID As Integer) As Color
   Function GetLineName(ByVal lineID As Integer) As String
   Function GetPointCount() As Integer
   Function GetPreTriggerSampleCount() As Integer

End Interface
