''' <summary>
''' Stores information about the ZGraph's settings.
''' </summary>
''' <remarks></remarks>
Public Class ZGraphInfo

    ''' <summary>
    ''' Plain public fields with no validation, so nothing keeps Ymin at or below YMax.
    ''' </summary>
    Public Ymin As Single
    Public YMax As Single
    Public Xmin As Single
    Public XMax As Single
    Public XZoom As Single
    Public YAxisLabel As String
    Public XAxisLabel As String
    Public Title As String
End Class
