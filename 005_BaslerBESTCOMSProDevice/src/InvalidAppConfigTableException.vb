''' <summary>
''' Provides the ability (to a device driver) to indicate that a Application
'''   Configuration Table is invalid.
''' </summary>
Public Class InvalidAppConfigTableException
    Inherits Exception
    ' Methods
    Public Sub New()
    End Sub

    ''' <summary>
    ''' AppConfigEntry.IsValid throws with this overload, with the table name filled into the
    ''' message.
    ''' </summary>
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
