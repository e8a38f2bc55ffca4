''' <summary>
''' Thrown when a device read returns fewer bytes than requested while uploading the table of
''' tables, DL CFG, validation records or user area.
''' </summary>
Public Class UploadTableOfTablesException
    Inherits Exception
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
End Class
