' Plain data holders: one ties a parameter id and filter value to a ZedGraph control, the other
' keeps axis ranges, zoom and labels.
Imports ZedGraph

Public Class RTMUCGraphInfo
    Public ParamId As Integer
    Public Filter As Double
    Public Gph As ZedGraphControl
End Class

Public Class RTMZGraphInfo
    Public Ymin As Single
    Public YMax As Single
    Public Xmin As Single
    Public XMax As Single
    Public XZoom As Single
    Public YAxisLabel As String
    Public XAxisLabel As String
    Public Title As String
End Class
